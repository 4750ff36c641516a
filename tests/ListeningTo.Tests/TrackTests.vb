Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports WMPBlogger
Imports Xunit

Public Class TrackTests

    ''' <summary>
    ''' Runs the whole track path through Main: after a new track, the signature file must hold that
    ''' file's own format filled in and the Messenger name must follow the Messenger format; after a
    ''' stop, each must show its own no-music text.
    ''' </summary>
    <Fact>
    Public Sub TrackChangeSetsTheMessengerNameAndEachSignatureFile()
        Dim main As Type = GetType(ListeningTo.Main)
        Dim sigPath As String = Path.GetTempFileName()
        Dim current As New ListeningTo.Settings
        current.MessengerNameFormat = "Listening to {Title}"
        current.NoMusicName = "Quiet"
        Dim sig As New ListeningTo.SignatureFile
        sig.FileName = sigPath
        sig.NameFormat = "{Author} - {Title} ({Album}, {Duration})"
        sig.NoMusicName = "No music"
        current.sigFiles.Add(sig)
        main.GetField("appSettings", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, current)
        Player.Play("Album 1", "Author 1", "Title 1", "1:11")
        Dim info As New WMPBloggerInfo
        ' musicInfo is a private shared property of Main, set by reflection so that Main reacts to
        ' this instance's events.
        main.GetProperty("musicInfo", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, info)
        Try
            ' The pause gives the watcher thread started in WMPBloggerInfo's constructor time to
            ' start before the track changes.
            Thread.Sleep(500)
            Player.Play("Album 2", "Author 2", "Title 2", "2:22")
            ' WaitFor pumps messages and polls for up to ten seconds, which covers the one-second
            ' sleep in mk_KeyChanged before the read.
            Assert.True(Player.WaitFor(Function() File.ReadAllText(sigPath) = "Author 2 - Title 2 (Album 2, 2:22)"))
            ' A new MsgrObject reads the same name because the Messenger stub keeps its services
            ' object in a shared field.
            Assert.Equal("Listening to Title 2", New Messenger.MsgrObject().Services.PrimaryService.FriendlyName)

            Player.Stop()
            Assert.True(Player.WaitFor(Function() File.ReadAllText(sigPath) = "No music"))
            Assert.Equal("Quiet", New Messenger.MsgrObject().Services.PrimaryService.FriendlyName)
        Finally
            ' Dispose aborts the watcher thread, so it does not keep running after the test.
            info.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub PressingTheHotkeyRaisesHotKeyPressed()
        Dim pressed As Boolean = False
        ' The arguments are control and shift only, so the handler registers Ctrl+Shift+F9 on its
        ' own window handle; Using unregisters it at the end.
        Using handler As New HotKeyUtils.HotKeyHandler(Keys.F9, False, True, True, False)
            AddHandler handler.HotKeyPressed, Sub() pressed = True
            ' xdotool sends that chord as a real key press, and WaitFor pumps messages so the
            ' hotkey message can reach WndProc.
            Process.Start("xdotool", "key ctrl+shift+F9")
            Assert.True(Player.WaitFor(Function() pressed))
        End Using
    End Sub

    ''' <summary>
    ''' Follows RefreshMetaData's change check: the first read is a change because the stored fields
    ''' start as Nothing, an identical read is not, a new duration alone is, and a stop flips
    ''' availability once and stores the placeholders.
    ''' </summary>
    <Fact>
    Public Sub RefreshRaisesMediaChangeOnlyWhenAValueOrTheAvailabilityChanged()
        Player.Play("A", "B", "C", "1:00")
        Dim info As New WMPBloggerInfo
        Try
            Dim changes As Integer = 0
            AddHandler info.MediaChange, Sub() changes += 1

            info.RefreshMetaData()
            info.RefreshMetaData()
            Assert.Equal(1, changes)
            Assert.True(info.MetadataAvailable)

            Player.Play("A", "B", "C", "1:01")
            info.RefreshMetaData()
            Assert.Equal(2, changes)

            Player.Stop()
            info.RefreshMetaData()
            info.RefreshMetaData()
            Assert.Equal(3, changes)
            Assert.False(info.MetadataAvailable)
            Assert.Equal("No Title", info.Title)

            ' A missing key (the player has never run) reads the same as one with no values.
            SyncLock Registry.CurrentUser
                Registry.CurrentUser.DeleteSubKey("Software\Microsoft\MediaPlayer\CurrentMetadata")
            End SyncLock
            ' ToString refreshes first; with the key gone, the read still yields the placeholders
            ' and availability False, the same as the stored state, so no event is raised and the
            ' count stays at 3.
            Assert.Equal("No Title (No Album)", info.ToString("{Title} ({Album})"))
            Assert.Equal(3, changes)
        Finally
            info.Dispose()
            ' CreateSubKey inside Stop recreates the key deleted above, leaving it empty for later
            ' tests.
            Player.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub ToStringFillsTheFourPlaceholdersAndLeavesOtherBraces()
        Player.Play("Al", "Au", "Ti", "3:33")
        Using info As New WMPBloggerInfo
            ' Only the four exact-case placeholders are replaced; {title} differs in case and
            ' {Year} is not one of them, so both stay as written.
            Assert.Equal("Ti|Al|Au|3:33|{title}|{Year}", info.ToString("{Title}|{Album}|{Author}|{Duration}|{title}|{Year}"))
        End Using
    End Sub

    ''' <summary>
    ''' One watcher on an existing test key must raise KeyChanged when a child subkey gets a value;
    ''' a second watcher on a subkey that does not exist must still be alive after that change and
    ''' must not have thrown.
    ''' </summary>
    <Fact>
    Public Sub MonitorKeyRaisesKeyChangedOnAChangeUnderItsSubkey()
        Registry.CurrentUser.CreateSubKey("Software\ListeningToTests").Close()
        Dim watched As New MonitorRegistry.MonitorKey("Software\ListeningToTests", Registry.CurrentUser)
        Dim changed As Boolean = False
        AddHandler watched.KeyChanged, Sub() changed = True
        Dim watcher As New Thread(AddressOf watched.StartLoop)
        watcher.Start()
        ' A watcher of a subkey that does not exist keeps running through the same change.
        Dim missing As New MonitorRegistry.MonitorKey("Software\ListeningToTests\Missing", Registry.CurrentUser)
        Dim failure As Exception = Nothing
        Dim missingWatcher As New Thread(Sub()
                                             Try
                                                 missing.StartLoop()
                                             Catch ex As Exception When Not TypeOf ex Is ThreadAbortException
                                                 failure = ex
                                             End Try
                                         End Sub)
        missingWatcher.Start()
        Try
            Thread.Sleep(500)
            Dim child As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\ListeningToTests\Child")
            ' Ticks make each run write a value that differs from the one left by the previous
            ' run.
            child.SetValue("Value", Now.Ticks.ToString())
            child.Close()
            Assert.True(Player.WaitFor(Function() changed))
            Thread.Sleep(500)
            Assert.Null(failure)
            Assert.True(missingWatcher.IsAlive)
        Finally
            watcher.Abort()
            missingWatcher.Abort()
        End Try
    End Sub

End Class
