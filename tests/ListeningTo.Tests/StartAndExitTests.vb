Imports System.IO
Imports System.Reflection
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The assembly attribute above runs the test classes one after another, because they replace
''' Main's shared settings and write the same registry key.
''' </summary>
Public Class StartAndExitTests

    ''' <summary>
    ''' Main's private shared settings field, which the tests replace to give Persist, Reload and
    ''' UpdateSignatureFilesBack their input.
    ''' </summary>
    Private Shared ReadOnly appSettingsField As FieldInfo = GetType(ListeningTo.Main).GetField("appSettings", BindingFlags.NonPublic Or BindingFlags.Static)

    <Fact>
    Public Sub StartReadsBackWhatPersistSaved()
        Dim saved As New ListeningTo.Settings
        saved.NoMusicName = "Nothing playing"
        saved.HotKeyCode = 116
        Dim sig As New ListeningTo.SignatureFile
        sig.FileName = "sig.htm"
        sig.NameFormat = "{Title}"
        sig.NoMusicName = "quiet"
        saved.sigFiles.Add(sig)
        appSettingsField.SetValue(Nothing, saved)
        ListeningTo.Main.Persist()

        ' Clearing the field before Reload makes sure the values checked afterwards come from what
        ' Persist wrote, not from the object still held in memory.
        appSettingsField.SetValue(Nothing, Nothing)
        ListeningTo.Main.Reload()

        Dim loaded As ListeningTo.Settings = CType(appSettingsField.GetValue(Nothing), ListeningTo.Settings)
        Assert.Equal("Nothing playing", loaded.NoMusicName)
        Assert.Equal(116, loaded.HotKeyCode)
        Assert.Equal(1, loaded.sigFiles.Count)
        Assert.Equal("sig.htm", loaded.sigFiles(0).FileName)
        Assert.Equal("{Title}", loaded.sigFiles(0).NameFormat)
        Assert.Equal("quiet", loaded.sigFiles(0).NoMusicName)
    End Sub

    <Fact>
    Public Sub ExitWritesEachSignatureFileItsOwnNoMusicText()
        Dim current As New ListeningTo.Settings
        Dim paths() As String = {Path.GetTempFileName(), Path.GetTempFileName()}
        For i As Integer = 0 To 1
            Dim sig As New ListeningTo.SignatureFile
            sig.FileName = paths(i)
            sig.NoMusicName = "quiet " & i
            current.sigFiles.Add(sig)
        Next
        appSettingsField.SetValue(Nothing, current)

        ' Each file must hold exactly its own NoMusicName ("quiet 0", "quiet 1") as its whole
        ' content, since ReadAllText is compared for equality.
        ListeningTo.Main.UpdateSignatureFilesBack()

        Assert.Equal("quiet 0", File.ReadAllText(paths(0)))
        Assert.Equal("quiet 1", File.ReadAllText(paths(1)))
    End Sub

End Class
