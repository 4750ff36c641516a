' Gives a record navigator bound to a CurrencyManager, with first, previous, next and last buttons
' and a caption, plus a ComboBox subclass that can be made read-only. Assigning BindingManager and
' each CurrentChanged, PositionChanged or ItemChanged event from the manager run UpdateUI.
' UpdateUI enables the buttons from the current position and count, optionally writes an "Item n
' of m" caption, and then raises UIUpdateNotification. The button clicks move the manager's
' Position, which raises PositionChanged and so refreshes the buttons.
Partial Public Class NavBar

   Event UIUpdateNotification As EventHandler

   ''' <summary>
   ''' Because the field is WithEvents, the Handles clauses below follow whichever manager is
   ''' assigned, including a reassigned one.
   ''' </summary>
   Private WithEvents currManager As CurrencyManager

   Public Sub New()
      MyBase.New()

      'This call is required by the Windows Form Designer.
      InitializeComponent()
   End Sub

   Public Property BindingManager() As CurrencyManager
      Get
         Return currManager
      End Get
      Set(ByVal Manager As CurrencyManager)
         ' Refreshes at once, so assigning Nothing disables every button.
         currManager = Manager
         UpdateUI()
      End Set
   End Property

   Private m_AutoText As Boolean = False
   <ComponentModel.Category("Behavior")> Public Property AutoText() As Boolean
      Get
         Return m_AutoText
      End Get
      Set(ByVal value As Boolean)
         ' Turning AutoText on blanks the caption until the next UpdateUI fills it, and turning it
         ' off restores the stored Text.
         If value <> m_AutoText Then
            m_AutoText = value
            If value Then
               lblCaption.Text = ""
            Else
               lblCaption.Text = m_CaptionText
            End If

         End If
      End Set
   End Property

   <ComponentModel.Category("Appearance")> Public Property BorderStyle() As BorderStyle
      Get
         Return lblCaption.BorderStyle
      End Get
      Set(ByVal Style As BorderStyle)
         lblCaption.BorderStyle = Style
      End Set
   End Property


   Private m_CaptionText As String = ""
   <ComponentModel.Browsable(True)> Public Overrides Property Text() As String
      Get
         Return m_CaptionText
      End Get
      Set(ByVal Text As String)
         ' The text is stored even while AutoText is on, so switching AutoText off can restore it.
         m_CaptionText = Text
         If Not (m_AutoText) Then
            lblCaption.Text = Text
         End If
      End Set

   End Property

   Private Sub currManager_CurrentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles currManager.CurrentChanged
      UpdateUI()
   End Sub

   Private Sub currManager_PositionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles currManager.PositionChanged
      UpdateUI()
   End Sub


   ''' <summary>
   ''' Pos is one-based, so Position 2 with Count 5 gives Pos 3, enables all four buttons and shows
   ''' "Item 3 of 5". At Position 4, Pos 5 is not less than 5, which disables End and Next.
   ''' </summary>
   Private Sub UpdateUI()
      Dim Pos As Integer
      Dim Limit As Integer

      If currManager Is Nothing Then
         Limit = 0
      Else
         Pos = currManager.Position + 1
         Limit = currManager.Count
      End If

      ' A Limit of zero covers both a missing manager and an empty list.
      If Limit = 0 Then
         gotoEnd.Enabled = False
         gotoNext.Enabled = False
         gotoFirst.Enabled = False
         gotoPrev.Enabled = False
         If m_AutoText Then
            lblCaption.Text = "No Records"
         End If
      Else

         If (Pos >= Limit) Then
            gotoEnd.Enabled = False
            gotoNext.Enabled = False
         Else
            gotoEnd.Enabled = True
            gotoNext.Enabled = True
         End If

         If (Pos <= 1) Then
            gotoFirst.Enabled = False
            gotoPrev.Enabled = False
         Else
            gotoFirst.Enabled = True
            gotoPrev.Enabled = True
         End If

         If m_AutoText Then lblCaption.Text = String.Format("Item {0} of {1}", Pos, Limit)
      End If

      'Notification...
      RaiseEvent UIUpdateNotification(Me, New EventArgs)
   End Sub

   ''' <summary>
   ''' A single handler serves all four buttons and chooses the move by the control's Name, so these
   ''' strings must match the designer names.
   ''' </summary>
   Private Sub button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles gotoPrev.Click, gotoNext.Click, gotoFirst.Click, gotoEnd.Click
      Dim Pos As Integer
      If currManager Is Nothing OrElse currManager.Count = 0 Then Exit Sub

      If Not (TypeOf sender Is Button) Then Exit Sub

      Dim Btn As Button
      Btn = sender

      Pos = currManager.Position

      Select Case Btn.Name
         Case "gotoEnd" : Pos = currManager.Count - 1
         Case "gotoFirst" : Pos = 0
         Case "gotoNext" : Pos = currManager.Position + 1
         Case "gotoPrev" : Pos = currManager.Position - 1
      End Select

      If Pos < 0 Then Pos = 0
      If Pos >= currManager.Count Then Pos = currManager.Count

      ' Pending edits are committed before moving. A click that leaves Position unchanged, such as
      ' Prev on the first record, does nothing.
      If (Pos <> currManager.Position) Then
         currManager.EndCurrentEdit()
         currManager.Position = Pos
      End If

   End Sub
   Private Sub currManager_ItemChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemChangedEventArgs) Handles currManager.ItemChanged
      UpdateUI()
   End Sub
End Class

''' <summary>
''' A ComboBox whose ReadOnly flag blocks drop-down and key handling.
''' </summary>
Public Class myDropDown
   Inherits ComboBox

   Private m_ReadOnly As Boolean = False
   Public Property [ReadOnly]() As Boolean
      Get
         Return m_ReadOnly
      End Get
      Set(ByVal val As Boolean)
         m_ReadOnly = val
      End Set
   End Property

   ''' <summary>
   ''' While ReadOnly, skipping the base call means the DropDown event is not raised to handlers.
   ''' </summary>
   Protected Overrides Sub OnDropDown(ByVal e As System.EventArgs)

      If Not (m_ReadOnly) Then
         MyBase.OnDropDown(e)
      End If

   End Sub

   ''' <summary>
   ''' While ReadOnly, presses of the left button (WM_LBUTTONDOWN, WM_LBUTTONDBLCLK) and keys are
   ''' not handled, so the list does not open and the value does not change.
   ''' </summary>
   Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
      If m_ReadOnly AndAlso (m.Msg = &H201 OrElse m.Msg = &H203) Then Return
      MyBase.WndProc(m)
   End Sub

   Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
      ' While ReadOnly, the key is marked handled and the base method, which raises KeyDown to
      ' handlers, is not called.
      If m_ReadOnly Then e.Handled = True Else MyBase.OnKeyDown(e)
   End Sub

   Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
      If m_ReadOnly Then e.Handled = True Else MyBase.OnKeyPress(e)
   End Sub

End Class
