Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

Public Class NavBarTests

    ''' <summary>
    ''' Builds a NavBar with AutoText on, adds it to the form, binds it to the CurrencyManager that
    ''' the form's BindingContext gives for the items array, and only then shows the form, so the
    ''' caption and buttons already reflect position 0 when a test starts.
    ''' </summary>
    Private Shared Function BarOver(ByVal form As Form, ByVal ParamArray items() As String) As NavBar.NavBar
        Dim bar As New NavBar.NavBar
        bar.AutoText = True
        form.Controls.Add(bar)
        bar.BindingManager = CType(form.BindingContext(items), CurrencyManager)
        form.Show()
        Return bar
    End Function

    ''' <summary>
    ''' With three items, End moves to position 2 while the caption counts from one ("Item 3 of 3"),
    ''' leaving Next and End disabled and Previous enabled; First then mirrors this at position 0.
    ''' </summary>
    <Fact>
    Public Sub FirstAndLastStopAtTheEnds()
        Using form As New Form
            Dim bar As NavBar.NavBar = BarOver(form, "a", "b", "c")
            bar.gotoEnd.PerformClick()
            Assert.Equal(2, bar.BindingManager.Position)
            Assert.Equal("Item 3 of 3", bar.lblCaption.Text)
            Assert.False(bar.gotoNext.Enabled)
            Assert.False(bar.gotoEnd.Enabled)
            Assert.True(bar.gotoPrev.Enabled)

            bar.gotoFirst.PerformClick()
            Assert.Equal(0, bar.BindingManager.Position)
            Assert.False(bar.gotoPrev.Enabled)
            Assert.False(bar.gotoFirst.Enabled)
            Assert.True(bar.gotoNext.Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' Setting Text while AutoText is on must not touch the caption; with AutoText off the caption
    ''' shows Text and keeps it through a move, and after AutoText is turned back on the next move
    ''' shows the position again.
    ''' </summary>
    <Fact>
    Public Sub AutoTextShowsThePositionAndOffShowsTheText()
        Using form As New Form
            Dim bar As NavBar.NavBar = BarOver(form, "a", "b")
            bar.Text = "Signatures"
            Assert.Equal("Item 1 of 2", bar.lblCaption.Text)

            bar.AutoText = False
            Assert.Equal("Signatures", bar.lblCaption.Text)
            bar.gotoNext.PerformClick()
            Assert.Equal("Signatures", bar.lblCaption.Text)

            bar.AutoText = True
            bar.gotoPrev.PerformClick()
            Assert.Equal("Item 1 of 2", bar.lblCaption.Text)
        End Using
    End Sub

    ''' <summary>
    ''' A frmOptions that was never given settings has no manager behind its signature bar, and the
    ''' test expects both ends of the bar and the form's new-signature and browse buttons to be
    ''' disabled.
    ''' </summary>
    <Fact>
    Public Sub WithoutAManagerEveryButtonIsOffAndTheFormIsTold()
        Using frm As New ListeningTo.frmOptions
            Assert.False(frm.navigateSignatures.gotoFirst.Enabled)
            Assert.False(frm.navigateSignatures.gotoEnd.Enabled)
            Assert.False(frm.newSignature.Enabled)
            Assert.False(frm.getFileName.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ReadOnlyDropDownRaisesNoDropDown()
        Dim box As New NavBar.myDropDown
        Dim opened As Integer = 0
        AddHandler box.DropDown, Sub() opened += 1
        ' OnDropDown is protected on ComboBox, so reflection calls it directly; the handler counts
        ' how many times DropDown was actually raised.
        Dim onDropDown As MethodInfo = GetType(ComboBox).GetMethod("OnDropDown", BindingFlags.NonPublic Or BindingFlags.Instance)

        box.ReadOnly = True
        onDropDown.Invoke(box, {EventArgs.Empty})
        Assert.Equal(0, opened)

        ' Turning ReadOnly off must restore normal behaviour, so the same call now raises the
        ' event exactly once.
        box.ReadOnly = False
        onDropDown.Invoke(box, {EventArgs.Empty})
        Assert.Equal(1, opened)
    End Sub

    <Fact>
    Public Sub ReadOnlyDropDownNeitherOpensNorChangesOnAClickOrAKey()
        Using form As New Form
            ' A drop-down list with the first item selected, so any change made by a click or a
            ' key would show up in SelectedIndex.
            Dim box As New NavBar.myDropDown With {.DropDownStyle = ComboBoxStyle.DropDownList, .ReadOnly = True}
            box.Items.AddRange({"one", "two"})
            box.SelectedIndex = 0
            form.Controls.Add(box)
            form.Show()
            Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
            ' WM_LBUTTONDOWN with the left button held, at the box's top left corner.
            GetType(Control).GetMethod("WndProc", flags).Invoke(box, {Message.Create(box.Handle, &H201, New IntPtr(1), IntPtr.Zero)})
            Assert.False(box.DroppedDown)
            ' The key handlers are protected as well and are called through reflection; neither a
            ' Down arrow nor a typed "t" may move the selection away from index 0.
            GetType(Control).GetMethod("OnKeyDown", flags).Invoke(box, {New KeyEventArgs(Keys.Down)})
            GetType(Control).GetMethod("OnKeyPress", flags).Invoke(box, {New KeyPressEventArgs("t"c)})
            Assert.Equal(0, box.SelectedIndex)
        End Using
    End Sub

End Class
