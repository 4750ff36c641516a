' Sets the local Messenger user's friendly name through the primary service when the state is
' neither unknown nor offline; errors go only to debug output.
Imports Messenger

Public Class NameChanger

    Sub New()

    End Sub

    Public Shared Sub ChangeName(ByVal newName As String)
        Try
            Dim msgr As MsgrObject = New MsgrObject()
            If Not (msgr.LocalState = MSTATE.MSTATE_UNKNOWN Or _
                msgr.LocalState = MSTATE.MSTATE_OFFLINE) Then
                Dim serv As IMsgrService = msgr.Services.PrimaryService
                ' Skips the assignment when the name already matches.
                If serv.FriendlyName <> newName Then serv.FriendlyName = newName
            End If
        Catch ex As Exception
            Debug.WriteLine(ex.Message)
        End Try
    End Sub

End Class
