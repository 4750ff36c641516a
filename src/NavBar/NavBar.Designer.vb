Partial Public Class NavBar
   Inherits System.Windows.Forms.UserControl

   Friend WithEvents gotoEnd As System.Windows.Forms.Button
   Friend WithEvents gotoNext As System.Windows.Forms.Button
   Friend WithEvents gotoFirst As System.Windows.Forms.Button
   Friend WithEvents gotoPrev As System.Windows.Forms.Button
   Friend WithEvents lblCaption As System.Windows.Forms.Label

   'UserControl overrides dispose to clean up the component list.
   Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing Then
         If Not (components Is Nothing) Then
            components.Dispose()
         End If
      End If
      MyBase.Dispose(disposing)
   End Sub

   'Required by the Windows Form Designer
   Private components As System.ComponentModel.IContainer

   'NOTE: The following procedure is required by the Windows Form Designer
   'It can be modified using the Windows Form Designer.  
   'Do not modify it using the code editor.
   <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
      Me.lblCaption = New System.Windows.Forms.Label
      Me.gotoPrev = New System.Windows.Forms.Button
      Me.gotoFirst = New System.Windows.Forms.Button
      Me.gotoNext = New System.Windows.Forms.Button
      Me.gotoEnd = New System.Windows.Forms.Button
      Me.SuspendLayout()
      '
      'lblCaption
      '
      Me.lblCaption.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.lblCaption.Dock = System.Windows.Forms.DockStyle.Fill
      Me.lblCaption.FlatStyle = System.Windows.Forms.FlatStyle.Flat
      Me.lblCaption.Location = New System.Drawing.Point(64, 0)
      Me.lblCaption.Name = "lblCaption"
      Me.lblCaption.Size = New System.Drawing.Size(424, 32)
      Me.lblCaption.TabIndex = 9
      Me.lblCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
      '
      'gotoPrev
      '
      Me.gotoPrev.Dock = System.Windows.Forms.DockStyle.Left
      Me.gotoPrev.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.gotoPrev.Location = New System.Drawing.Point(32, 0)
      Me.gotoPrev.Name = "gotoPrev"
      Me.gotoPrev.Size = New System.Drawing.Size(32, 32)
      Me.gotoPrev.TabIndex = 8
      Me.gotoPrev.Text = "<"
      '
      'gotoFirst
      '
      Me.gotoFirst.Dock = System.Windows.Forms.DockStyle.Left
      Me.gotoFirst.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.gotoFirst.Name = "gotoFirst"
      Me.gotoFirst.Size = New System.Drawing.Size(32, 32)
      Me.gotoFirst.TabIndex = 7
      Me.gotoFirst.Text = "<<"
      '
      'gotoNext
      '
      Me.gotoNext.Dock = System.Windows.Forms.DockStyle.Right
      Me.gotoNext.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.gotoNext.Location = New System.Drawing.Point(488, 0)
      Me.gotoNext.Name = "gotoNext"
      Me.gotoNext.Size = New System.Drawing.Size(32, 32)
      Me.gotoNext.TabIndex = 6
      Me.gotoNext.Text = ">"
      '
      'gotoEnd
      '
      Me.gotoEnd.Dock = System.Windows.Forms.DockStyle.Right
      Me.gotoEnd.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.gotoEnd.Location = New System.Drawing.Point(520, 0)
      Me.gotoEnd.Name = "gotoEnd"
      Me.gotoEnd.Size = New System.Drawing.Size(32, 32)
      Me.gotoEnd.TabIndex = 5
      Me.gotoEnd.Text = ">>"
      '
      'NavBar
      '
      Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblCaption, Me.gotoPrev, Me.gotoFirst, Me.gotoNext, Me.gotoEnd})
      Me.Name = "NavBar"
      Me.Size = New System.Drawing.Size(552, 32)
      Me.ResumeLayout(False)

   End Sub

End Class
