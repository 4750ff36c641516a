''' <summary>
''' Stand-in for the outside HansBlomme.Windows.Forms library, which no registry serves: a tray
''' icon with only the members ListeningTo calls, handing on to System.Windows.Forms.NotifyIcon.
''' </summary>
Public Class NotifyIcon

    Private WithEvents trayIcon As New System.Windows.Forms.NotifyIcon

    Public Event BalloonClick(ByVal sender As Object)

    Public Property Icon() As System.Drawing.Icon
        Get
            Return trayIcon.Icon
        End Get
        Set(ByVal Value As System.Drawing.Icon)
            trayIcon.Icon = Value
        End Set
    End Property

    Public Property Visible() As Boolean
        Get
            Return trayIcon.Visible
        End Get
        Set(ByVal Value As Boolean)
            trayIcon.Visible = Value
        End Set
    End Property

    Public Property ContextMenu() As System.Windows.Forms.ContextMenu
        Get
            Return trayIcon.ContextMenu
        End Get
        Set(ByVal Value As System.Windows.Forms.ContextMenu)
            trayIcon.ContextMenu = Value
        End Set
    End Property

    Private Sub trayIcon_BalloonTipClicked(ByVal sender As Object, ByVal e As EventArgs) Handles trayIcon.BalloonTipClicked
        RaiseEvent BalloonClick(Me)
    End Sub

End Class
