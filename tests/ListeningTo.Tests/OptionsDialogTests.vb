Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports ListeningTo
Imports Xunit

''' <summary>
''' The tests share the current user's MediaPlayer key with the program, so each one starts from a
''' known player state.
''' </summary>
Public Class OptionsDialogTests

    ''' <summary>The previews read the player's key, which the player creates before the program starts.</summary>
    Public Sub New()
        ' xUnit creates a new instance for each test, so every test starts with the key present
        ' but empty, which RefreshMetaData reads as no metadata.
        Player.Stop()
    End Sub

    ''' <summary>
    ''' The settings are loaded and the tab page is selected before Show, so the page the test needs
    ''' is already active when the form first appears.
    ''' </summary>
    Private Shared Function NewDialog(ByVal current As Settings, Optional ByVal page As Integer = 0) As frmOptions
        Dim frm As New frmOptions
        frm.DataExchangeIn(current)
        frm.TabControl1.SelectedIndex = page
        frm.Show()
        Return frm
    End Function

    <Fact>
    Public Sub MessengerPreviewFollowsTheFormatAndTheTrack()
        Player.Play("Album A", "Author B", "Title C", "1:23")
        Using frm As frmOptions = NewDialog(New Settings)
            ' Only the format text changes here; the preview is expected to fill it in from the
            ' track written before the dialog was built.
            frm.messengerFormat.Text = "{Title} by {Author} on {Album} [{Duration}]"
            Assert.Equal("Title C by Author B on Album A [1:23]", frm.previewFormat.Text)
        End Using
    End Sub

    ''' <summary>
    ''' The refresh runs off the UI thread while the form has no window handle; the preview must
    ''' still update without creating a handle, and after Dispose a second refresh must not throw.
    ''' </summary>
    <Fact>
    Public Sub TrackChangeWithNoWindowOrAfterDisposeCreatesNoWindowAndDoesNotThrow()
        Dim frm As New frmOptions
        frm.DataExchangeIn(New Settings)
        frm.messengerFormat.Text = "{Title}"
        Dim failure As Exception = Nothing
        ' Writes the track, refreshes on a background thread and waits up to five seconds for it;
        ' an exception on that thread would not fail the test by itself, so it is stored in
        ' failure and checked at the end.
        Dim change As Action(Of String) = Sub(title)
                                              Player.Play("Album A", "Author B", title, "1:23")
                                              Dim watcher As New Threading.Thread(Sub()
                                                                                      Try
                                                                                          frm.musicInfo.RefreshMetaData()
                                                                                      Catch ex As Exception
                                                                                          failure = ex
                                                                                      End Try
                                                                                  End Sub) With {.IsBackground = True}
                                              watcher.Start()
                                              Assert.True(watcher.Join(5000))
                                          End Sub
        change("Title D")
        ' The preview text must already be set, yet the refresh must not have made the form create
        ' its window.
        Assert.False(frm.IsHandleCreated)
        Assert.Equal("Title D", frm.previewFormat.Text)

        ' The same path runs again after Dispose, and only the absence of an exception is checked.
        frm.Dispose()
        change("Title E")
        Assert.Null(failure)
    End Sub

    <Fact>
    Public Sub KeyPressedInTheKeyBoxShowsItsCodeAndClearsTheBox()
        Using frm As frmOptions = NewDialog(New Settings)
            frm.hotKey.Text = "x"
            ' OnKeyDown is protected, so reflection calls it on the key box; F5 must put its key
            ' code, 116, into the code box and clear the "x" typed earlier.
            GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm.hotKey, {New KeyEventArgs(Keys.F5)})
            Assert.Equal("116", frm.hotKeyboardCode.Text)
            Assert.Equal("", frm.hotKey.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Page 1 holds the signature controls. With no records, only New is enabled and the caption
    ''' reads "No Records"; every later step checks the caption and the buttons against the number
    ''' of records.
    ''' </summary>
    <Fact>
    Public Sub AddDeleteAndNavigateMoveTheSignatureNavBar()
        Player.Play("Album A", "Author B", "Title C", "1:23")
        Dim current As New Settings
        Using frm As frmOptions = NewDialog(current, 1)
            Dim bar As NavBar.NavBar = frm.navigateSignatures
            Assert.Equal("No Records", bar.lblCaption.Text)
            Assert.True(frm.newSignature.Enabled)
            Assert.False(frm.delSignature.Enabled)
            Assert.False(frm.sigFormat.Enabled)

            frm.newSignature.PerformClick()
            Assert.Equal("Item 1 of 1", bar.lblCaption.Text)
            Assert.Equal("default.htm", frm.fileName.Text)
            Assert.True(frm.delSignature.Enabled)
            frm.sigFormat.Text = "{Title}!"
            ' WriteValue pushes the text into the bound record immediately instead of waiting for
            ' validation, so the preview can be checked right away.
            frm.sigFormat.DataBindings("Text").WriteValue()
            Assert.Equal("Title C!", frm.sigPreview.Text)

            ' The second New adds a record after the first while the bar stays on item 1, which is
            ' why Previous is off and Next is on.
            frm.newSignature.PerformClick()
            Assert.Equal("Item 1 of 2", bar.lblCaption.Text)
            Assert.False(bar.gotoPrev.Enabled)
            Assert.True(bar.gotoNext.Enabled)
            bar.gotoNext.PerformClick()
            Assert.Equal("Item 2 of 2", bar.lblCaption.Text)
            ' The record reached with Next shows the format that a new signature is expected to
            ' get by default.
            Assert.Equal("{Author} {Title} {Album}", frm.sigFormat.Text)
            Assert.Equal("Author B Title C Album A", frm.sigPreview.Text)

            ' Deleting the current (second) record must leave only the edited one in
            ' current.sigFiles, so the dialog is expected to edit the very list it was given.
            frm.delSignature.PerformClick()
            Assert.Equal("Item 1 of 1", bar.lblCaption.Text)
            Assert.Equal(1, current.sigFiles.Count)
            Assert.Equal("{Title}!", current.sigFiles(0).NameFormat)
            frm.delSignature.PerformClick()
            Assert.Equal("No Records", bar.lblCaption.Text)
            Assert.False(frm.delSignature.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub BrowseButtonPutsTheChosenFileIntoTheCurrentSignature()
        ' A real temporary file, so the file dialog has an existing file to accept.
        Dim chosen As String = Path.GetTempFileName()
        Dim current As New Settings
        Using frm As frmOptions = NewDialog(current, 1)
            frm.newSignature.PerformClick()
            frm.openFile.InitialDirectory = Path.GetTempPath()
            ' The file dialog is modal, so a one-second timer, run by the dialog's own message
            ' loop, does the answering: it takes the last of Application.OpenForms as the dialog,
            ' types the path into its active control and clicks the button labelled Open.
            Dim answer As New Timer With {.Interval = 1000}
            AddHandler answer.Tick, Sub()
                                        answer.Stop()
                                        Dim dialog As Form = Application.OpenForms(Application.OpenForms.Count - 1)
                                        dialog.ActiveControl.Text = chosen
                                        For Each button As Control In dialog.Controls
                                            If button.Text = "Open" Then CType(button, Button).PerformClick()
                                        Next
                                    End Sub
            answer.Start()
            frm.getFileName.PerformClick()
            ' The chosen path must appear in the text box and also in the first signature record
            ' of the Settings that were passed in.
            Assert.Equal(chosen, frm.fileName.Text)
            Assert.Equal(chosen, current.sigFiles(0).FileName)
        End Using
    End Sub

    <Fact>
    Public Sub OkCopiesTheEditsBackRegistersTheHotkeyAndSaves()
        ' Main keeps its settings and its options form in private shared fields, which are set
        ' here by reflection so that ViewOptionsForm works on this form and these settings.
        Dim main As Type = GetType(ListeningTo.Main)
        Dim current As New Settings
        main.GetField("appSettings", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, current)
        Dim frm As New frmOptions
        frm.DataExchangeIn(current)
        main.GetField("myFrm", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, frm)
        ' The edits and the OK click come from a timer tick that fires while ViewOptionsForm has
        ' the form up; the asserts after the call expect the form hidden, the edits copied into
        ' current, a hotkey handler stored, and the format saved in settings.xml in the local app
        ' data folder.
        Dim ok As New Timer With {.Interval = 500}
        AddHandler ok.Tick, Sub()
                                ok.Stop()
                                frm.messengerFormat.Text = "Now: {Title}"
                                frm.CTRLKey.Checked = True
                                frm.hotKeyboardCode.Text = "120"
                                frm.btnOK.PerformClick()
                            End Sub
        ok.Start()

        ListeningTo.Main.ViewOptionsForm(Nothing, EventArgs.Empty)

        Assert.False(frm.Visible)
        Assert.Equal("Now: {Title}", current.MessengerNameFormat)
        Assert.True(current.HotKeyCTRL)
        Assert.Equal(120, current.HotKeyCode)
        Assert.NotNull(main.GetField("_hotKeyHandler", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing))
        Assert.Contains("Now: {Title}", File.ReadAllText(Path.Combine(Application.LocalUserAppDataPath, "settings.xml")))
        frm.Dispose()
    End Sub

End Class
