Imports Microsoft.Win32

''' <summary>
''' Stand-in for Windows Media Player, which publishes the playing track under
''' HKCU\Software\Microsoft\MediaPlayer\CurrentMetadata.
'''   play ALBUM AUTHOR TITLE DURATION   writes the four values
'''   stop                               removes them and leaves the key
''' </summary>
Module Player

    Function Main(ByVal args() As String) As Integer
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\MediaPlayer\CurrentMetadata")
        If args.Length = 5 AndAlso args(0) = "play" Then
            key.SetValue("Album", args(1))
            key.SetValue("Author", args(2))
            key.SetValue("Title", args(3))
            key.SetValue("durationString", args(4))
        ElseIf args.Length = 1 AndAlso args(0) = "stop" Then
            For Each name As String In key.GetValueNames()
                key.DeleteValue(name)
            Next
        Else
            Console.Error.WriteLine("usage: MediaPlayer.exe play ALBUM AUTHOR TITLE DURATION | stop")
            Return 1
        End If
        key.Close()
        Return 0
    End Function

End Module
