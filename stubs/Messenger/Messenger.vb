''' <summary>
''' Stand-in for Messenger's COM type library (the Messenger host program is not here). It is
''' always signed in, keeps the friendly name for the life of the process, and writes each new
''' name to standard output.
''' </summary>
Public Enum MSTATE
    MSTATE_UNKNOWN
    MSTATE_OFFLINE
    MSTATE_ONLINE
End Enum

Public Interface IMsgrService
    Property FriendlyName() As String
End Interface

Public Class MsgrObject

    Private Shared ReadOnly m_Services As New MsgrServices

    Public ReadOnly Property LocalState() As MSTATE
        Get
            Return MSTATE.MSTATE_ONLINE
        End Get
    End Property

    Public ReadOnly Property Services() As MsgrServices
        Get
            Return m_Services
        End Get
    End Property

End Class

Public Class MsgrServices

    Private ReadOnly m_PrimaryService As IMsgrService = New MsgrService

    Public ReadOnly Property PrimaryService() As IMsgrService
        Get
            Return m_PrimaryService
        End Get
    End Property

End Class

Public Class MsgrService
    Implements IMsgrService

    Private m_FriendlyName As String = ""

    Public Property FriendlyName() As String Implements IMsgrService.FriendlyName
        Get
            Return m_FriendlyName
        End Get
        Set(ByVal Value As String)
            m_FriendlyName = Value
            Console.WriteLine("Messenger friendly name: " & Value)
        End Set
    End Property

End Class
