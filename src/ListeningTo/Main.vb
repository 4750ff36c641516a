' Runs a tray-only app that writes the current media player track to a display name and to a set
' of text files, and copies it to the clipboard on a global hotkey. Main loads settings, builds
' the tray icon, options form, media watcher and hotkey, then runs a message loop until Exit is
' chosen. Media changes flow through musicInfo_MediaChange into the name and file updates, which
' format text from the shared appSettings. Settings, SignatureFile and the typed collection are
' round-tripped through XmlSerializer as settings.xml in the user's local application data folder.
Imports System.Xml.Serialization
Imports System.IO
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports HansBlomme.Windows.Forms


Module Main

#Region " Member Variables "

    Private ni As NotifyIcon
    Private appSettings As Settings
    Private myFrm As frmOptions

    Private WithEvents hotKeyHandler As HotKeyUtils.HotKeyHandler
    Private WithEvents musicInfo As WMPBlogger.WMPBloggerInfo

#End Region

#Region " Main procedure "

    ''' <summary>
    ''' Entry point; the single-threaded apartment is needed by the WinForms tray icon, dialogs and
    ''' clipboard calls made from this thread.
    ''' </summary>
    <STAThread()> Public Sub Main()
        ' Must run before anything else, because the form, the hotkey and the event handlers all
        ' read appSettings.
        Reload()
        ' Initialize NotifyIcon object
        ni = New NotifyIcon
            With ni
                ' Loads the icon from an embedded resource named relative to the namespace of the
                ' Main type.
                .Icon = New Icon(GetType(Main), "music.ico")
                .Visible = True
                AddHandler .BalloonClick, AddressOf NotificationBalloonClicked
            End With

            'Create the context menu for the tray icon:
            Dim context As New ContextMenu()
            ' Menu handlers use the (sender, EventArgs) signature, which is why ViewOptionsForm
            ' and EndApplication take unused arguments.
            context.MenuItems.Add("View Options", AddressOf ViewOptionsForm)
            context.MenuItems.Add("Exit", AddressOf EndApplication)
            ni.ContextMenu = context


            ' Create form to show in options
            myFrm = New frmOptions
            ' The form stays out of the taskbar while hidden; ViewOptionsForm turns this on only
            ' while the dialog is open.
            myFrm.ShowInTaskbar = False

            ' Start watching the media player
            musicInfo = New WMPBlogger.WMPBloggerInfo
            myFrm.Hide()

            ' Load form with settings information
            myFrm.DataExchangeIn(appSettings)

            ' Set up our hotkey
            SetupHotkey()

            ' Run the application
            Application.Run()
            ' Reached only after Application.Exit ends the form-less message loop, so settings are
            ' saved once on shutdown, after the exit handler has restored names and files.
            ni.Visible = False
            Persist()
    End Sub

    Public Sub SetupHotkey()
        ' The old handler is disposed before being replaced, so re-running this after every
        ' options edit leaves only one hotkey handler in use; assigning the WithEvents field
        ' rewires HotKeyPressed to the new instance.
        If Not (hotKeyHandler Is Nothing) Then
            hotKeyHandler.Dispose()
        End If
        With appSettings
            hotKeyHandler = New HotKeyUtils.HotKeyHandler(.HotKeyCode, .HotKeyALT, .HotKeyCTRL, .HotKeySHIFT, .HotKeyWINDOWS)
        End With
    End Sub

#End Region


#Region " View Options Form "

    ' Callback for showing the options form
    Public Sub ViewOptionsForm(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The taskbar button exists only for the duration of the modal dialog; ShowDialog
            ' blocks until the user closes it.
            myFrm.ShowInTaskbar = True
            myFrm.ShowDialog()
            myFrm.ShowInTaskbar = False
            myFrm.Hide()
            ' Edited values are copied back only after the dialog closes, then the hotkey is
            ' rebuilt from them and saved. Any exception is written to debug output and shown to the
            ' user, since the changes were then not applied or not saved.
            myFrm.DataExchangeOut(appSettings)
            SetupHotkey()
            Persist()
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
            Debug.WriteLine(ex.StackTrace)
            MessageBox.Show(ex.Message, "ListeningTo", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub NotificationBalloonClicked(ByVal sender As Object)
        If TypeOf (sender) Is NotifyIcon Then
            Dim source As NotifyIcon = CType(sender, NotifyIcon)
        End If
    End Sub

#End Region

#Region " End Application procedures "

    ''' <summary>
    ''' Puts the display name and every signature file back to their no-music text before ending the
    ''' loop, so nothing is left showing the last track.
    ''' </summary>
    Public Sub EndApplication(ByVal sender As Object, ByVal e As System.EventArgs)
        ' dispose of our background player watcher
        musicInfo.Dispose()
        myFrm.Dispose()
        ChangeMessengerNameBack()
        UpdateSignatureFilesBack()
        Application.Exit()
    End Sub

#End Region

#Region " Persist Data "

    Public Sub Persist()
        Dim filePath As String

        ' LocalUserAppDataPath is per user; Reload builds the same path, so both must change
        ' together.
        filePath = Path.Combine(Application.LocalUserAppDataPath, "settings.xml")

        Dim oXMLSerialiser As XmlSerializer
        oXMLSerialiser = New XmlSerializer(GetType(Settings))

        Dim oStreamWriter As New StreamWriter(filePath)
        ' XmlSerializer writes the public read/write properties of Settings, including each
        ' SignatureFile in sigFiles, replacing any earlier file.
        oXMLSerialiser.Serialize(oStreamWriter, appSettings)
        oStreamWriter.Close()
    End Sub

    Public Sub Reload()
        Dim filePath As String
        filePath = Path.Combine(Application.LocalUserAppDataPath, "settings.xml")

        ' With no saved file, a fresh Settings supplies defaults such as the user's login name as
        ' NoMusicName and an empty signature file list.
        If File.Exists(filePath) Then
            Dim oStreamReader As New System.IO.StreamReader(filePath)
            Dim oXMLSerialiser As XmlSerializer
            oXMLSerialiser = New XmlSerializer(GetType(Settings))
            appSettings = CType(oXMLSerialiser.Deserialize(oStreamReader), Settings)
            oStreamReader.Close()
        Else
            appSettings = New Settings
        End If

    End Sub

#End Region

#Region " Update all signature files everytime the playing media changes "
    ''' <summary>
    ''' Raised by the watcher each time the playing media changes; both the name and all files are
    ''' rewritten from the current state.
    ''' </summary>
    Public Sub musicInfo_MediaChange(ByVal sender As Object, ByVal e As WMPBlogger.MediaChangedEventArgs) Handles musicInfo.MediaChange
        ChangeMessengerName()
        UpdateSignatureFiles()
    End Sub

    Public Sub UpdateSignatureFiles()
        Dim file As SignatureFile
        Dim musicInformation As String
        Dim enumerator As SignatureFileEnumerator = appSettings.sigFiles.GetEnumerator()
        While enumerator.MoveNext()
            file = enumerator.Current()
            ' Each file has its own format and fallback, so two files can show different text for
            ' the same track.
            If musicInfo.MetadataAvailable Then
                musicInformation = musicInfo.ToString(file.NameFormat)
            Else
                musicInformation = file.NoMusicName
            End If
            ' No exception is caught here, so one failing file write stops the remaining files
            ' from being updated on that change.
            file.UpdateFile(musicInformation)
        End While
    End Sub

    Public Sub ChangeMessengerName()
        Try
            Dim musicInformation As String
            If musicInfo.MetadataAvailable Then
                ' The format string holds brace placeholders such as {Title} and {Duration}, which
                ' musicInfo.ToString fills in from the current track.
                musicInformation = musicInfo.ToString(appSettings.MessengerNameFormat)
            Else
                musicInformation = appSettings.NoMusicName
            End If
            ' Failures are only written to debug output, so a failed name change does not stop the
            ' signature files from being updated afterward.
            MessengerUtils.NameChanger.ChangeName(musicInformation)
        Catch ex As Exception
            Debug.WriteLine(ex.Message)
        End Try
    End Sub

    Public Sub UpdateSignatureFilesBack()
        Dim file As SignatureFile
        Dim musicInformation As String
        Dim enumerator As SignatureFileEnumerator = appSettings.sigFiles.GetEnumerator()
        While enumerator.MoveNext()
            file = enumerator.Current()
            ' Ignores the current track and writes each file's own NoMusicName.
            musicInformation = file.NoMusicName
            file.UpdateFile(musicInformation)
        End While
    End Sub

    Public Sub ChangeMessengerNameBack()
        Try
            Dim musicInformation As String
            musicInformation = appSettings.NoMusicName
            MessengerUtils.NameChanger.ChangeName(musicInformation)
        Catch ex As Exception
            Debug.WriteLine(ex.Message)
        End Try
    End Sub

#End Region


    Public Sub hotKeyHandler_HotKeyPressed(ByVal sender As Object, ByVal e As System.EventArgs) Handles hotKeyHandler.HotKeyPressed
        ' Copies the track text in the hotkey's own format; the guard skips the copy if no watcher
        ' exists.
        If Not (musicInfo Is Nothing) Then
            Clipboard.SetDataObject(musicInfo.ToString(appSettings.HotKeyFormat))
        End If
    End Sub

End Module

''' <summary>
''' Settings class to hold all configuration data.  
''' </summary>
<Serializable()> _
Public Class Settings
    ''' <summary>
    ''' Defaults are computed when the object is built; XmlSerializer first constructs the object
    ''' and then overwrites only the elements present in the file, so these apply only for settings
    ''' missing from it.
    ''' </summary>
    Private m_MessengerNameFormat As String = Environment.UserName & " (Listening To: {Title} ({Album},{Author}) [{Duration}])"
    Private m_NoMusicName As String = Environment.UserName

    ''' <summary>
    ''' Never Nothing on a new instance, which lets the update loops enumerate it without a null
    ''' check.
    ''' </summary>
    Private m_sigFiles As New SignatureFileCollection

    Private m_HotKeyFormat As String = Environment.UserName & " (Listening To: {Title} ({Album},{Author}) [{Duration}])"

    ''' <summary>
    ''' The modifier flags default to False; together with HotKeyCode they are passed to the hotkey
    ''' handler in the order code, ALT, CTRL, SHIFT, WINDOWS.
    ''' </summary>
    Private m_HotKeyCTRL As Boolean
    Private m_HotKeyALT As Boolean
    Private m_HotKeyWINDOWS As Boolean
    Private m_HotKeySHIFT As Boolean
    Private m_HotKeyKey As String
    Private m_HotKeyCode As Integer

    Public Property HotKeyCTRL() As Boolean
        Get
            Return Me.m_HotKeyCTRL
        End Get
        Set(ByVal Value As Boolean)
            Me.m_HotKeyCTRL = Value
        End Set
    End Property

    Public Property HotKeyALT() As Boolean
        Get
            Return Me.m_HotKeyALT
        End Get
        Set(ByVal Value As Boolean)
            Me.m_HotKeyALT = Value
        End Set
    End Property

    Public Property HotKeyWINDOWS() As Boolean
        Get
            Return Me.m_HotKeyWINDOWS
        End Get
        Set(ByVal Value As Boolean)
            Me.m_HotKeyWINDOWS = Value
        End Set
    End Property

    Public Property HotKeySHIFT() As Boolean
        Get
            Return Me.m_HotKeySHIFT
        End Get
        Set(ByVal Value As Boolean)
            Me.m_HotKeySHIFT = Value
        End Set
    End Property

    Public Property HotKeyKey() As String
        Get
            Return Me.m_HotKeyKey
        End Get
        Set(ByVal Value As String)
            Me.m_HotKeyKey = Value
        End Set
    End Property

    Public Property HotKeyCode() As Integer
        Get
            Return Me.m_HotKeyCode
        End Get
        Set(ByVal Value As Integer)
            Me.m_HotKeyCode = Value
        End Set
    End Property

    Public Property sigFiles() As SignatureFileCollection
        Get
            Return Me.m_sigFiles
        End Get
        Set(ByVal Value As SignatureFileCollection)
            Me.m_sigFiles = Value
        End Set
    End Property

    Public Property NoMusicName() As String
        Get
            Return Me.m_NoMusicName
        End Get
        Set(ByVal Value As String)
            Me.m_NoMusicName = Value
        End Set
    End Property

    Public Property MessengerNameFormat() As String
        Get
            Return Me.m_MessengerNameFormat
        End Get
        Set(ByVal Value As String)
            Me.m_MessengerNameFormat = Value
        End Set
    End Property

    Public Property HotKeyFormat() As String
        Get
            Return Me.m_HotKeyFormat
        End Get
        Set(ByVal Value As String)
            Me.m_HotKeyFormat = Value
        End Set
    End Property


End Class

<Serializable()> _
Public Class SignatureFile

    Private m_FileName As String
    Private m_NameFormat As String
    Private m_NoMusicName As String

    Public Property FileName() As String
        Get
            Return Me.m_FileName
        End Get
        Set(ByVal Value As String)
            Me.m_FileName = Value
        End Set
    End Property

    Public Property NameFormat() As String
        Get
            Return Me.m_NameFormat
        End Get
        Set(ByVal Value As String)
            Me.m_NameFormat = Value
        End Set
    End Property

    Public Property NoMusicName() As String
        Get
            Return Me.m_NoMusicName
        End Get
        Set(ByVal Value As String)
            Me.m_NoMusicName = Value
        End Set
    End Property

    ''' <summary>
    ''' Writes the given text as the entire file content, creating the file if needed and discarding
    ''' what was there, since append is False.
    ''' </summary>
    Public Sub UpdateFile(ByVal musicInfo As String)
        Dim sw As New StreamWriter(FileName, False)
        sw.Write(musicInfo)
        sw.Close()
    End Sub

End Class

''' <summary>
''' Strongly typed list over CollectionBase; the typed Add and Item members are what XmlSerializer
''' uses to read and write SignatureFile elements.
''' </summary>
<Serializable()> _
Public Class SignatureFileCollection : Inherits CollectionBase
    Public Sub New()
    End Sub

    Public Sub New(ByVal value As SignatureFileCollection)
        AddRange(value)
    End Sub

    Public Sub New(ByVal value() As SignatureFile)
        AddRange(value)
    End Sub

    ''' <summary>
    ''' The getter casts, so the list holds only SignatureFile items as long as they are added
    ''' through these typed members.
    ''' </summary>
    Default Public Property Item(ByVal index As Integer) As SignatureFile
        Get
            Return CType(List(index), SignatureFile)
        End Get
        Set(ByVal Value As SignatureFile)
            List(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the zero-based index at which the item was stored.
    ''' </summary>
    Public Function Add(ByVal value As SignatureFile) As Integer
        Return (List.Add(value))
    End Function

    Public Sub AddRange(ByVal value() As SignatureFile)
        Dim i As Integer
        For i = 0 To value.Length - 1
            Me.Add(value(i))
        Next i
    End Sub

    Public Sub AddRange(ByVal value As SignatureFileCollection)
        Dim i As Integer
        For i = 0 To value.Count - 1
            Me.Add(value.Item(i))
        Next i
    End Sub

    Public Function Contains(ByVal value As SignatureFile) As Boolean
        Return (List.Contains(value))
    End Function

    Public Sub CopyTo(ByVal array() As SignatureFile, ByVal index As Integer)
        CType(List, ICollection).CopyTo(array, index)
    End Sub

    Public Function IndexOf(ByVal value As SignatureFile) As Integer
        Return (List.IndexOf(value))
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As SignatureFile)
        List.Insert(index, value)
    End Sub

    ''' <summary>
    ''' Shadows the untyped CollectionBase enumerator so callers such as UpdateSignatureFiles get
    ''' Current typed as SignatureFile without casting.
    ''' </summary>
    Public Shadows Function GetEnumerator() As SignatureFileEnumerator
        Return New SignatureFileEnumerator(Me)
    End Function

    Public Sub Remove(ByVal value As SignatureFile)
        List.Remove(value)
    End Sub

End Class

''' <summary>
''' Thin wrapper over the collection's own enumerator; adding or removing items while enumerating
''' makes the underlying enumerator throw on the next move.
''' </summary>
Public Class SignatureFileEnumerator : Implements IEnumerator

    ''' <summary>
    ''' Every move and reset, public or interface, goes through this one enumerator, so calling both
    ''' MoveNext and IEnumerator_MoveNext advances twice.
    ''' </summary>
    Private baseEnumerator As IEnumerator
    Private temp As IEnumerable

    Public Sub New(ByVal mappings As SignatureFileCollection)
        Me.temp = CType(mappings, IEnumerable)
        Me.baseEnumerator = temp.GetEnumerator
    End Sub

    Public ReadOnly Property Current() As SignatureFile
        Get
            Return CType(Me.baseEnumerator.Current, SignatureFile)
        End Get
    End Property

    Private ReadOnly Property IEnumerator_Current() As Object Implements IEnumerator.Current
        Get
            Return Me.baseEnumerator.Current
        End Get
    End Property

    Public Function MoveNext() As Boolean
        Return Me.baseEnumerator.MoveNext
    End Function

    Public Function IEnumerator_MoveNext() As Boolean Implements IEnumerator.MoveNext
        Return Me.baseEnumerator.MoveNext
    End Function

    Public Sub Reset()
        Me.baseEnumerator.Reset()
    End Sub

    Public Sub IEnumerator_Reset() Implements IEnumerator.Reset
        Me.baseEnumerator.Reset()
    End Sub

End Class
