Imports WMPBlogger

Partial Public Class frmOptions
   Public Sub DataExchangeIn(ByRef appSettings As Settings)
      With appSettings
         messengerFormat.Text = .MessengerNameFormat
         noMusicName.Text = .NoMusicName
         hotkeyFormat.Text = .HotKeyFormat
         hotKey.Text = .HotKeyKey

         If .sigFiles Is Nothing Then .sigFiles = New SignatureFileCollection

         Me.m_SigFiles = .sigFiles

            ' The signature boxes below bind to the same list through the same BindingContext, so
            ' they follow this manager's Position as the nav bar moves.
            Me.navigateSignatures.BindingManager = CType(Me.BindingContext(m_SigFiles), CurrencyManager)

            Me.sigFormat.DataBindings.Add("Text", m_SigFiles, "NameFormat")
            Me.fileName.DataBindings.Add("Text", m_SigFiles, "FileName")
            Me.sigNoMusic.DataBindings.Add("Text", m_SigFiles, "NoMusicName")

         CTRLKey.Checked = .HotKeyCTRL
         ALTKey.Checked = .HotKeyALT
         windowsKey.Checked = .HotKeyWINDOWS
         SHIFTKey.Checked = .HotKeySHIFT
         hotKeyboardCode.Text = CStr(.HotKeyCode)

         DoPreview()
      End With
   End Sub

   Private Sub DoPreview()
      If Not musicInfo Is Nothing Then
         previewFormat.Text = musicInfo.ToString(messengerFormat.Text)
         hotkeyFormatPreview.Text = musicInfo.ToString(hotkeyFormat.Text)
         Me.sigPreview.Text = Me.musicInfo.ToString(Me.sigFormat.Text)
      End If
   End Sub

   Public Sub DataExchangeOut(ByRef appSettings As Settings)
      ' Commits edits still pending in the bound signature boxes to the current record, so the
      ' last values typed there are kept when the settings are saved.
      Me.navigateSignatures.BindingManager.EndCurrentEdit()
      With appSettings
         .MessengerNameFormat = messengerFormat.Text
         .NoMusicName = noMusicName.Text
         .HotKeyFormat = hotkeyFormat.Text
         .HotKeyKey = hotKey.Text
         .HotKeyCTRL = CTRLKey.Checked
         .HotKeyALT = ALTKey.Checked
         .HotKeyWINDOWS = windowsKey.Checked
         .HotKeySHIFT = SHIFTKey.Checked
         .HotKeyCode = CInt(hotKeyboardCode.Text)
         hotKeyboardCode.Text = CStr(.HotKeyCode)

         DoPreview()
      End With
   End Sub

   Public WithEvents musicInfo As New WMPBloggerInfo
   Private m_SigFiles As SignatureFileCollection

   Public Sub New()
      MyBase.New()

      'This call is required by the Windows Form Designer.
      InitializeComponent()

      'Add any initialization after the InitializeComponent() call
      ' Under Mono, scaling from AutoScaleBaseSize at load stretches the tab pages' anchored
      ' controls twice and pushes Add and Delete out of view, so the designed sizes are kept.
      Me.AutoScale = False

   End Sub

   Private Sub hotKey_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles hotKey.KeyDown
      hotKey.Text = ""
      ' The key is stored as its Keys number, e.g. F5 gives 116.
      hotKeyboardCode.Text = CStr(e.KeyCode)
   End Sub

   Private Delegate Sub DoPreviewDelegate()
   Private Sub musicInfo_MediaChange(ByVal sender As Object, ByVal e As MediaChangedEventArgs) Handles musicInfo.MediaChange
      If Me.IsHandleCreated Then
         ' Invoke runs DoPreview on the form's thread, because the media event may be raised from
         ' another thread.
         Me.Invoke(New DoPreviewDelegate(AddressOf Me.DoPreview))
      Else
         ' With no window yet (or none since Mono closed the dialog), reading Handle here would
         ' create one on this thread; the previews are set for the next showing instead.
         Me.DoPreview()
      End If
   End Sub

   ''' <summary>
   ''' Handles the three format boxes; the bound sigFormat box also changes as the nav bar moves.
   ''' </summary>
   Private Sub messengerFormat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles hotkeyFormat.TextChanged, messengerFormat.TextChanged, sigFormat.TextChanged
      Me.DoPreview()
   End Sub

   Private Sub getFileName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles getFileName.Click
      If Me.openFile.ShowDialog() = DialogResult.OK Then
         Me.fileName.Text = Me.openFile.FileName
         Me.fileName.DataBindings("Text").WriteValue()
      End If
   End Sub

   Private Sub delSignature_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles delSignature.Click
      Dim index As Integer = Me.navigateSignatures.BindingManager.Position
      ' Mono's CurrencyManager keeps a position past the end when the last row is removed, so the
      ' position moves off that row first.
      If index = Me.navigateSignatures.BindingManager.Count - 1 Then Me.navigateSignatures.BindingManager.Position = index - 1
      Me.navigateSignatures.BindingManager.RemoveAt(index)
      ' Refresh redraws the nav bar and bound boxes for the new position and count.
      Me.navigateSignatures.BindingManager.Refresh()
   End Sub

   Private Sub newSignature_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles newSignature.Click
      Dim sigFile As New SignatureFile
      With sigFile
         .FileName = "default.htm"
         .NameFormat = "{Author} {Title} {Album}"
         .NoMusicName = Environment.UserName
      End With
      Me.m_SigFiles.Add(sigFile)
      Me.navigateSignatures.BindingManager.Refresh()
   End Sub

   ''' <summary>
   ''' With no binding manager, all signature controls are disabled, including Add; with an empty
   ''' list, only Add is enabled.
   ''' </summary>
   Private Sub navigateSignatures_UIUpdateNotification(ByVal sender As Object, ByVal e As System.EventArgs) Handles navigateSignatures.UIUpdateNotification
      If Not Me.navigateSignatures.BindingManager Is Nothing Then
         If Me.navigateSignatures.BindingManager.Count = 0 Then
            Me.sigFormat.Enabled = False
            Me.sigNoMusic.Enabled = False
            Me.newSignature.Enabled = True
            Me.delSignature.Enabled = False
            Me.fileName.Enabled = False
            Me.getFileName.Enabled = False
         Else
            Me.sigFormat.Enabled = True
            Me.sigNoMusic.Enabled = True
            Me.newSignature.Enabled = True
            Me.delSignature.Enabled = True
            Me.fileName.Enabled = True
            Me.getFileName.Enabled = True
         End If
      Else
         Me.sigFormat.Enabled = False
         Me.sigNoMusic.Enabled = False
         Me.newSignature.Enabled = False
         Me.delSignature.Enabled = False
         Me.fileName.Enabled = False
         Me.getFileName.Enabled = False
      End If
   End Sub
End Class
