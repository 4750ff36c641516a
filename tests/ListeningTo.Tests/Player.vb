Imports Microsoft.Win32

''' <summary>
''' Writes the track the way the player does, under the lock that the program's registry readers take.
''' </summary>
Friend Module Player

    Public Sub Play(ByVal album As String, ByVal author As String, ByVal title As String, ByVal duration As String)
        SyncLock Registry.CurrentUser
            Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\MediaPlayer\CurrentMetadata")
            key.SetValue("Album", album)
            key.SetValue("Author", author)
            key.SetValue("Title", title)
            key.SetValue("durationString", duration)
            key.Close()
        End SyncLock
    End Sub

    Public Sub [Stop]()
        SyncLock Registry.CurrentUser
            Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\MediaPlayer\CurrentMetadata")
            For Each name As String In key.GetValueNames()
                key.DeleteValue(name)
            Next
            key.Close()
        End SyncLock
    End Sub

    ''' <summary>Pumps window messages until the condition holds or ten seconds pass.</summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        Dim deadline As Date = Now.AddSeconds(10)
        While Not condition() AndAlso Now < deadline
            System.Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return condition()
    End Function

End Module
