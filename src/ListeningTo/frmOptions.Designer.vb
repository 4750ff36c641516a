<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
   Inherits System.Windows.Forms.Form

   'Form overrides dispose to clean up the component list.
   Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing Then
         If Not (components Is Nothing) Then
            components.Dispose()
         End If
      End If
      musicInfo.Dispose()
      MyBase.Dispose(disposing)
   End Sub
   Friend WithEvents hotKeyboardCode As System.Windows.Forms.TextBox
   Friend WithEvents SHIFTKey As System.Windows.Forms.CheckBox
   Friend WithEvents previewFormat As System.Windows.Forms.Label
   Friend WithEvents hotkeyFormatPreview As System.Windows.Forms.Label
   Friend WithEvents sigPreview As System.Windows.Forms.TextBox
   Friend WithEvents windowsKey As System.Windows.Forms.CheckBox
   Friend WithEvents ALTKey As System.Windows.Forms.CheckBox
   Friend WithEvents btnOK As System.Windows.Forms.Button
   Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
   Friend WithEvents messengerOptions As System.Windows.Forms.TabPage
   Friend WithEvents signatureOptions As System.Windows.Forms.TabPage
   Friend WithEvents CTRLKey As System.Windows.Forms.CheckBox
   Friend WithEvents hotkeyOptions As System.Windows.Forms.TabPage
   Friend WithEvents Label1 As System.Windows.Forms.Label
   Friend WithEvents Label2 As System.Windows.Forms.Label
   Friend WithEvents Label3 As System.Windows.Forms.Label
   Friend WithEvents sigNoMusic As System.Windows.Forms.TextBox
   Friend WithEvents Label4 As System.Windows.Forms.Label
   Friend WithEvents Label5 As System.Windows.Forms.Label
   Friend WithEvents Label7 As System.Windows.Forms.Label
   Friend WithEvents sigFormat As System.Windows.Forms.TextBox
   Friend WithEvents Label8 As System.Windows.Forms.Label
   Friend WithEvents Label9 As System.Windows.Forms.Label
   Friend WithEvents Label6 As System.Windows.Forms.Label
   Friend WithEvents Label10 As System.Windows.Forms.Label
   Friend WithEvents navigateSignatures As NavBar.NavBar
   Friend WithEvents Label11 As System.Windows.Forms.Label
   Friend WithEvents Label13 As System.Windows.Forms.Label
   Friend WithEvents Label14 As System.Windows.Forms.Label
   Friend WithEvents hotKey As System.Windows.Forms.TextBox
   Friend WithEvents Label15 As System.Windows.Forms.Label
   Friend WithEvents Label16 As System.Windows.Forms.Label
   Friend WithEvents getFileName As System.Windows.Forms.Button
   Friend WithEvents openFile As System.Windows.Forms.OpenFileDialog
   Friend WithEvents hotkeyFormat As System.Windows.Forms.TextBox
   Friend WithEvents delSignature As System.Windows.Forms.Button
   Friend WithEvents newSignature As System.Windows.Forms.Button
   Friend WithEvents fileName As System.Windows.Forms.TextBox
   Friend WithEvents noMusicName As System.Windows.Forms.TextBox
   Friend WithEvents messengerFormat As System.Windows.Forms.TextBox

   'Required by the Windows Form Designer
   Private components As System.ComponentModel.IContainer

   'NOTE: The following procedure is required by the Windows Form Designer
   'It can be modified using the Windows Form Designer.  
   'Do not modify it using the code editor.
   <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
      Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmOptions))
      Me.btnOK = New System.Windows.Forms.Button
      Me.TabControl1 = New System.Windows.Forms.TabControl
      Me.messengerOptions = New System.Windows.Forms.TabPage
      Me.Label4 = New System.Windows.Forms.Label
      Me.noMusicName = New System.Windows.Forms.TextBox
      Me.previewFormat = New System.Windows.Forms.Label
      Me.Label3 = New System.Windows.Forms.Label
      Me.Label2 = New System.Windows.Forms.Label
      Me.Label1 = New System.Windows.Forms.Label
      Me.messengerFormat = New System.Windows.Forms.TextBox
      Me.signatureOptions = New System.Windows.Forms.TabPage
      Me.sigPreview = New System.Windows.Forms.TextBox
      Me.getFileName = New System.Windows.Forms.Button
      Me.Label16 = New System.Windows.Forms.Label
      Me.fileName = New System.Windows.Forms.TextBox
      Me.Label15 = New System.Windows.Forms.Label
      Me.Label11 = New System.Windows.Forms.Label
      Me.sigNoMusic = New System.Windows.Forms.TextBox
      Me.Label13 = New System.Windows.Forms.Label
      Me.Label14 = New System.Windows.Forms.Label
      Me.sigFormat = New System.Windows.Forms.TextBox
      Me.delSignature = New System.Windows.Forms.Button
      Me.newSignature = New System.Windows.Forms.Button
      Me.navigateSignatures = New NavBar.NavBar
      Me.hotkeyOptions = New System.Windows.Forms.TabPage
      Me.SHIFTKey = New System.Windows.Forms.CheckBox
      Me.Label10 = New System.Windows.Forms.Label
      Me.hotKeyboardCode = New System.Windows.Forms.TextBox
      Me.Label6 = New System.Windows.Forms.Label
      Me.windowsKey = New System.Windows.Forms.CheckBox
      Me.ALTKey = New System.Windows.Forms.CheckBox
      Me.CTRLKey = New System.Windows.Forms.CheckBox
      Me.Label5 = New System.Windows.Forms.Label
      Me.hotKey = New System.Windows.Forms.TextBox
      Me.hotkeyFormatPreview = New System.Windows.Forms.Label
      Me.Label7 = New System.Windows.Forms.Label
      Me.Label8 = New System.Windows.Forms.Label
      Me.Label9 = New System.Windows.Forms.Label
      Me.hotkeyFormat = New System.Windows.Forms.TextBox
      Me.openFile = New System.Windows.Forms.OpenFileDialog
      Me.TabControl1.SuspendLayout()
      Me.messengerOptions.SuspendLayout()
      Me.signatureOptions.SuspendLayout()
      Me.hotkeyOptions.SuspendLayout()
      Me.SuspendLayout()
      '
      'btnOK
      '
      Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
      Me.btnOK.Location = New System.Drawing.Point(304, 328)
      Me.btnOK.Name = "btnOK"
      Me.btnOK.Size = New System.Drawing.Size(64, 23)
      Me.btnOK.TabIndex = 0
      Me.btnOK.Text = "OK"
      '
      'TabControl1
      '
      Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                  Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
      Me.TabControl1.Controls.AddRange(New System.Windows.Forms.Control() {Me.messengerOptions, Me.signatureOptions, Me.hotkeyOptions})
      Me.TabControl1.Location = New System.Drawing.Point(8, 8)
      Me.TabControl1.Name = "TabControl1"
      Me.TabControl1.SelectedIndex = 0
      Me.TabControl1.Size = New System.Drawing.Size(368, 320)
      Me.TabControl1.TabIndex = 2
      '
      'messengerOptions
      '
      Me.messengerOptions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.messengerOptions.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label4, Me.noMusicName, Me.previewFormat, Me.Label3, Me.Label2, Me.Label1, Me.messengerFormat})
      Me.messengerOptions.Location = New System.Drawing.Point(4, 25)
      Me.messengerOptions.Name = "messengerOptions"
      Me.messengerOptions.Size = New System.Drawing.Size(360, 291)
      Me.messengerOptions.TabIndex = 0
      Me.messengerOptions.Text = "Messenger"
      '
      'Label4
      '
      Me.Label4.AutoSize = True
      Me.Label4.Location = New System.Drawing.Point(8, 200)
      Me.Label4.Name = "Label4"
      Me.Label4.Size = New System.Drawing.Size(88, 13)
      Me.Label4.TabIndex = 6
      Me.Label4.Text = "No Music Name:"
      '
      'noMusicName
      '
      Me.noMusicName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.noMusicName.Location = New System.Drawing.Point(104, 196)
      Me.noMusicName.Name = "noMusicName"
      Me.noMusicName.Size = New System.Drawing.Size(246, 20)
      Me.noMusicName.TabIndex = 5
      Me.noMusicName.Text = ""
      '
      'previewFormat
      '
      Me.previewFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.previewFormat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.previewFormat.Location = New System.Drawing.Point(8, 120)
      Me.previewFormat.Name = "previewFormat"
      Me.previewFormat.Size = New System.Drawing.Size(342, 56)
      Me.previewFormat.TabIndex = 4
      '
      'Label3
      '
      Me.Label3.AutoSize = True
      Me.Label3.Location = New System.Drawing.Point(8, 104)
      Me.Label3.Name = "Label3"
      Me.Label3.Size = New System.Drawing.Size(48, 13)
      Me.Label3.TabIndex = 3
      Me.Label3.Text = "Preview:"
      '
      'Label2
      '
      Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.Label2.Location = New System.Drawing.Point(8, 40)
      Me.Label2.Name = "Label2"
      Me.Label2.Size = New System.Drawing.Size(342, 48)
      Me.Label2.TabIndex = 2
      Me.Label2.Text = "Use the special tags {Author}, {Album}, {Title}, and {Duration} to construct you" & _
          "r desired format for your Messenger Name."
      '
      'Label1
      '
      Me.Label1.AutoSize = True
      Me.Label1.Location = New System.Drawing.Point(8, 12)
      Me.Label1.Name = "Label1"
      Me.Label1.Size = New System.Drawing.Size(76, 13)
      Me.Label1.TabIndex = 1
      Me.Label1.Text = "Name Format:"
      '
      'messengerFormat
      '
      Me.messengerFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.messengerFormat.Location = New System.Drawing.Point(88, 8)
      Me.messengerFormat.Name = "messengerFormat"
      Me.messengerFormat.Size = New System.Drawing.Size(262, 20)
      Me.messengerFormat.TabIndex = 0
      Me.messengerFormat.Text = ""
      '
      'signatureOptions
      '
      Me.signatureOptions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.signatureOptions.Controls.AddRange(New System.Windows.Forms.Control() {Me.sigPreview, Me.getFileName, Me.Label16, Me.fileName, Me.Label15, Me.Label11, Me.sigNoMusic, Me.Label13, Me.Label14, Me.sigFormat, Me.delSignature, Me.newSignature, Me.navigateSignatures})
      Me.signatureOptions.Location = New System.Drawing.Point(4, 25)
      Me.signatureOptions.Name = "signatureOptions"
      Me.signatureOptions.Size = New System.Drawing.Size(360, 291)
      Me.signatureOptions.TabIndex = 1
      Me.signatureOptions.Text = "Signatures"
      '
      'sigPreview
      '
      Me.sigPreview.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.sigPreview.Location = New System.Drawing.Point(8, 144)
      Me.sigPreview.Multiline = True
      Me.sigPreview.Name = "sigPreview"
      Me.sigPreview.ReadOnly = True
      Me.sigPreview.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
      Me.sigPreview.Size = New System.Drawing.Size(344, 56)
      Me.sigPreview.TabIndex = 26
      Me.sigPreview.Text = ""
      '
      'getFileName
      '
      Me.getFileName.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.getFileName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.getFileName.Location = New System.Drawing.Point(326, 10)
      Me.getFileName.Name = "getFileName"
      Me.getFileName.Size = New System.Drawing.Size(24, 16)
      Me.getFileName.TabIndex = 25
      Me.getFileName.Text = "..."
      '
      'Label16
      '
      Me.Label16.AutoSize = True
      Me.Label16.Location = New System.Drawing.Point(8, 12)
      Me.Label16.Name = "Label16"
      Me.Label16.Size = New System.Drawing.Size(77, 13)
      Me.Label16.TabIndex = 24
      Me.Label16.Text = "Signature File:"
      '
      'fileName
      '
      Me.fileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.fileName.Location = New System.Drawing.Point(88, 8)
      Me.fileName.Name = "fileName"
      Me.fileName.Size = New System.Drawing.Size(232, 20)
      Me.fileName.TabIndex = 23
      Me.fileName.Text = ""
      '
      'Label15
      '
      Me.Label15.AutoSize = True
      Me.Label15.Location = New System.Drawing.Point(8, 128)
      Me.Label15.Name = "Label15"
      Me.Label15.Size = New System.Drawing.Size(48, 13)
      Me.Label15.TabIndex = 22
      Me.Label15.Text = "Preview:"
      '
      'Label11
      '
      Me.Label11.Location = New System.Drawing.Point(8, 208)
      Me.Label11.Name = "Label11"
      Me.Label11.Size = New System.Drawing.Size(56, 32)
      Me.Label11.TabIndex = 21
      Me.Label11.Text = "No Music Signature:"
      '
      'sigNoMusic
      '
      Me.sigNoMusic.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.sigNoMusic.AutoSize = False
      Me.sigNoMusic.Location = New System.Drawing.Point(64, 208)
      Me.sigNoMusic.Multiline = True
      Me.sigNoMusic.Name = "sigNoMusic"
      Me.sigNoMusic.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
      Me.sigNoMusic.Size = New System.Drawing.Size(288, 40)
      Me.sigNoMusic.TabIndex = 20
      Me.sigNoMusic.Text = ""
      '
      'Label13
      '
      Me.Label13.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.Label13.Location = New System.Drawing.Point(8, 96)
      Me.Label13.Name = "Label13"
      Me.Label13.Size = New System.Drawing.Size(342, 32)
      Me.Label13.TabIndex = 18
      Me.Label13.Text = "Use the special tags {Author}, {Album}, {Title}, and {Duration} to construct your" & _
          " desired format for your Messenger Name."
      '
      'Label14
      '
      Me.Label14.AutoSize = True
      Me.Label14.Location = New System.Drawing.Point(8, 32)
      Me.Label14.Name = "Label14"
      Me.Label14.Size = New System.Drawing.Size(76, 13)
      Me.Label14.TabIndex = 17
      Me.Label14.Text = "Name Format:"
      '
      'sigFormat
      '
      Me.sigFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.sigFormat.Location = New System.Drawing.Point(88, 32)
      Me.sigFormat.Multiline = True
      Me.sigFormat.Name = "sigFormat"
      Me.sigFormat.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
      Me.sigFormat.Size = New System.Drawing.Size(262, 56)
      Me.sigFormat.TabIndex = 16
      Me.sigFormat.Text = ""
      '
      'delSignature
      '
      Me.delSignature.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.delSignature.Location = New System.Drawing.Point(240, 256)
      Me.delSignature.Name = "delSignature"
      Me.delSignature.Size = New System.Drawing.Size(52, 24)
      Me.delSignature.TabIndex = 14
      Me.delSignature.Text = "&Delete"
      '
      'newSignature
      '
      Me.newSignature.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.newSignature.Location = New System.Drawing.Point(296, 256)
      Me.newSignature.Name = "newSignature"
      Me.newSignature.Size = New System.Drawing.Size(52, 24)
      Me.newSignature.TabIndex = 15
      Me.newSignature.Text = "&Add"
      '
      'navigateSignatures
      '
      Me.navigateSignatures.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.navigateSignatures.AutoText = True
      Me.navigateSignatures.BindingManager = Nothing
      Me.navigateSignatures.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.navigateSignatures.Location = New System.Drawing.Point(8, 256)
      Me.navigateSignatures.Name = "navigateSignatures"
      Me.navigateSignatures.Size = New System.Drawing.Size(224, 24)
      Me.navigateSignatures.TabIndex = 13
      '
      'hotkeyOptions
      '
      Me.hotkeyOptions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.hotkeyOptions.Controls.AddRange(New System.Windows.Forms.Control() {Me.SHIFTKey, Me.Label10, Me.hotKeyboardCode, Me.Label6, Me.windowsKey, Me.ALTKey, Me.CTRLKey, Me.Label5, Me.hotKey, Me.hotkeyFormatPreview, Me.Label7, Me.Label8, Me.Label9, Me.hotkeyFormat})
      Me.hotkeyOptions.Location = New System.Drawing.Point(4, 25)
      Me.hotkeyOptions.Name = "hotkeyOptions"
      Me.hotkeyOptions.Size = New System.Drawing.Size(360, 291)
      Me.hotkeyOptions.TabIndex = 2
      Me.hotkeyOptions.Text = "Hotkey"
      '
      'SHIFTKey
      '
      Me.SHIFTKey.Location = New System.Drawing.Point(80, 192)
      Me.SHIFTKey.Name = "SHIFTKey"
      Me.SHIFTKey.Size = New System.Drawing.Size(56, 24)
      Me.SHIFTKey.TabIndex = 20
      Me.SHIFTKey.Text = "SHIFT"
      '
      'Label10
      '
      Me.Label10.AutoSize = True
      Me.Label10.Location = New System.Drawing.Point(168, 222)
      Me.Label10.Name = "Label10"
      Me.Label10.Size = New System.Drawing.Size(57, 13)
      Me.Label10.TabIndex = 19
      Me.Label10.Text = "Key Code:"
      Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      '
      'hotKeyboardCode
      '
      Me.hotKeyboardCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.hotKeyboardCode.Location = New System.Drawing.Point(240, 218)
      Me.hotKeyboardCode.Name = "hotKeyboardCode"
      Me.hotKeyboardCode.ReadOnly = True
      Me.hotKeyboardCode.TabIndex = 18
      Me.hotKeyboardCode.Text = ""
      '
      'Label6
      '
      Me.Label6.AutoSize = True
      Me.Label6.Location = New System.Drawing.Point(200, 198)
      Me.Label6.Name = "Label6"
      Me.Label6.Size = New System.Drawing.Size(27, 13)
      Me.Label6.TabIndex = 17
      Me.Label6.Text = "Key:"
      Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      '
      'windowsKey
      '
      Me.windowsKey.Location = New System.Drawing.Point(80, 216)
      Me.windowsKey.Name = "windowsKey"
      Me.windowsKey.Size = New System.Drawing.Size(80, 24)
      Me.windowsKey.TabIndex = 16
      Me.windowsKey.Text = "WINDOWS"
      '
      'ALTKey
      '
      Me.ALTKey.Location = New System.Drawing.Point(16, 216)
      Me.ALTKey.Name = "ALTKey"
      Me.ALTKey.Size = New System.Drawing.Size(56, 24)
      Me.ALTKey.TabIndex = 15
      Me.ALTKey.Text = "ALT"
      '
      'CTRLKey
      '
      Me.CTRLKey.Location = New System.Drawing.Point(16, 192)
      Me.CTRLKey.Name = "CTRLKey"
      Me.CTRLKey.Size = New System.Drawing.Size(56, 24)
      Me.CTRLKey.TabIndex = 14
      Me.CTRLKey.Text = "CTRL"
      '
      'Label5
      '
      Me.Label5.AutoSize = True
      Me.Label5.Location = New System.Drawing.Point(8, 168)
      Me.Label5.Name = "Label5"
      Me.Label5.Size = New System.Drawing.Size(167, 13)
      Me.Label5.TabIndex = 13
      Me.Label5.Text = "Music Info To Clipboard HotKey:"
      '
      'hotKey
      '
      Me.hotKey.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.hotKey.Location = New System.Drawing.Point(240, 194)
      Me.hotKey.Name = "hotKey"
      Me.hotKey.TabIndex = 12
      Me.hotKey.Text = ""
      '
      'hotkeyFormatPreview
      '
      Me.hotkeyFormatPreview.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.hotkeyFormatPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.hotkeyFormatPreview.Location = New System.Drawing.Point(8, 104)
      Me.hotkeyFormatPreview.Name = "hotkeyFormatPreview"
      Me.hotkeyFormatPreview.Size = New System.Drawing.Size(342, 56)
      Me.hotkeyFormatPreview.TabIndex = 11
      '
      'Label7
      '
      Me.Label7.AutoSize = True
      Me.Label7.Location = New System.Drawing.Point(8, 88)
      Me.Label7.Name = "Label7"
      Me.Label7.Size = New System.Drawing.Size(48, 13)
      Me.Label7.TabIndex = 10
      Me.Label7.Text = "Preview:"
      '
      'Label8
      '
      Me.Label8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.Label8.Location = New System.Drawing.Point(8, 39)
      Me.Label8.Name = "Label8"
      Me.Label8.Size = New System.Drawing.Size(342, 48)
      Me.Label8.TabIndex = 9
      Me.Label8.Text = "Use the special tags {Author}, {Album}, {Title}, and {Duration} to construct your" & _
          " desired format to be placed on the Clipboard when the hotkey is pressed."
      '
      'Label9
      '
      Me.Label9.AutoSize = True
      Me.Label9.Location = New System.Drawing.Point(8, 11)
      Me.Label9.Name = "Label9"
      Me.Label9.Size = New System.Drawing.Size(83, 13)
      Me.Label9.TabIndex = 8
      Me.Label9.Text = "HotKey Format:"
      '
      'hotkeyFormat
      '
      Me.hotkeyFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.hotkeyFormat.Location = New System.Drawing.Point(96, 7)
      Me.hotkeyFormat.Name = "hotkeyFormat"
      Me.hotkeyFormat.Size = New System.Drawing.Size(250, 20)
      Me.hotkeyFormat.TabIndex = 7
      Me.hotkeyFormat.Text = ""
      '
      'frmOptions
      '
      Me.AcceptButton = Me.btnOK
      Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
      Me.ClientSize = New System.Drawing.Size(384, 360)
      Me.ControlBox = False
      Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabControl1, Me.btnOK})
      Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
      Me.MinimumSize = New System.Drawing.Size(344, 368)
      Me.Name = "frmOptions"
      Me.ShowInTaskbar = False
      Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
      Me.Text = "Options"
      Me.TabControl1.ResumeLayout(False)
      Me.messengerOptions.ResumeLayout(False)
      Me.signatureOptions.ResumeLayout(False)
      Me.hotkeyOptions.ResumeLayout(False)
      Me.ResumeLayout(False)

   End Sub
End Class
