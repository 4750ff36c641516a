Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Threading
Imports System.Text
Imports MonitorRegistry


''' <summary>
''' Keeps the last seen now-playing values and raises MediaChange only when one of them differs from
''' the registry.
''' </summary>
Public Class WMPBloggerInfo
    Implements IDisposable

    Public Event MediaChange(ByVal sender As Object, ByVal e As MediaChangedEventArgs)
    WithEvents mk As MonitorKey

    Protected Sub OnMediaChange(ByVal e As MediaChangedEventArgs)
        RaiseEvent MediaChange(Me, e)
    End Sub

    Private m_LastRefresh As Date
    Private m_Album As String
    Private m_Author As String
    Private m_durationString As String
    Private m_Title As String
    Private m_FormatString As String
    Private m_MetadataAvailable As Boolean
    Dim newThread As Thread

    Public Sub New()
        mk = New MonitorKey("Software\Microsoft\MediaPlayer\CurrentMetadata", Registry.CurrentUser)
        newThread = New Thread(AddressOf mk.StartLoop)
        newThread.Start()
    End Sub

    Public Property MetadataAvailable() As Boolean
        Get
            Return m_MetadataAvailable
        End Get
        Set(ByVal Value As Boolean)
            m_MetadataAvailable = Value
        End Set
    End Property

    Public ReadOnly Property LastRefresh() As Date
        Get
            Return m_LastRefresh
        End Get
    End Property

    Public ReadOnly Property Album() As String
        Get
            Return m_Album
        End Get
    End Property

    Public ReadOnly Property Author() As String
        Get
            Return m_Author
        End Get
    End Property

    Public ReadOnly Property durationString() As String
        Get
            Return m_durationString
        End Get
    End Property

    Public ReadOnly Property Title() As String
        Get
            Return m_Title
        End Get
    End Property

    Public Property FormatString() As String
        Get
            Return m_FormatString
        End Get
        Set(ByVal Value As String)
            m_FormatString = Value
        End Set
    End Property

    ''' <summary>
    ''' Updates state only when availability or one of the four values changed. On the first call
    ''' the stored fields are Nothing, so any non-empty reading counts as a change.
    ''' </summary>
    Public Sub RefreshMetaData()
        Dim strAlbum As String = "No Album"
        Dim strAuthor As String = "No Author"
        Dim strDurationString As String = "No Duration"
        Dim strTitle As String = "No Title"
        Dim blAvailable As Boolean

        ' Under Mono, closing a key drops every open handle to it in this process, so the reads
        ' and the close are done under the same lock as MonitorKey's.
        SyncLock Registry.CurrentUser
            Dim sKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\MediaPlayer\CurrentMetadata", False)

            ' A key with no values, or no key at all (the player has not run yet), means no metadata.
            ' The strings then keep the placeholder defaults, so the stored fields hold "No Album"
            ' and the like.
            If sKey Is Nothing OrElse sKey.GetValueNames().GetLength(0) = 0 Then
                'MetaData Not avaialable (wmp just closed, sending done blank cuz it better not be doing that)
                blAvailable = False

            Else
                'Meta Data 
                blAvailable = True

            End If
            If Not sKey Is Nothing Then
                With sKey
                    strAlbum = .GetValue("Album", strAlbum)
                    strAuthor = .GetValue("Author", strAuthor)
                    strDurationString = .GetValue("durationString", strDurationString)
                    strTitle = .GetValue("Title", strTitle)
                End With
                ' Closing the key lets the next read see the registry as it is then.
                sKey.Close()
            End If
        End SyncLock

        'MetaData has changed or is available
        'Check to see if its the same...

        If blAvailable <> m_MetadataAvailable Then
            '...no it isnt, so send notification
        ElseIf strAlbum <> Album Then
        ElseIf strAuthor <> Author Then
        ElseIf strTitle <> Title Then
        ElseIf strDurationString <> durationString Then

        Else
            'Its the same Data
            Exit Sub

        End If

        'Save Current Data
        m_MetadataAvailable = blAvailable
        m_Album = strAlbum
        m_Author = strAuthor
        m_Title = strTitle
        m_durationString = strDurationString
        ' LastRefresh marks the last change seen, not the last read, because an unchanged read
        ' exits before this line.
        m_LastRefresh = Now

        'Raise the event "MediaChange"
        Dim e As MediaChangedEventArgs = New MediaChangedEventArgs(Album, Author, Title, durationString)
        ' Strings are immutable, so handlers that set the event's properties leave this object
        ' unchanged.
        OnMediaChange(e)

    End Sub

    Public Overloads Function ToString(ByVal MusicFormat As String) As String
        Dim sb As StringBuilder
        ' Refreshing first can raise MediaChange before the text is returned. Placeholders are
        ' case-sensitive, and any other braces stay as written.
        RefreshMetaData()
        sb = New StringBuilder(MusicFormat)
        sb.Replace("{Title}", m_Title)
        sb.Replace("{Album}", m_Album)
        sb.Replace("{Author}", m_Author)
        sb.Replace("{Duration}", m_durationString)

        Return sb.ToString
    End Function

    Public Overloads Function ToString() As String
        Dim sb As StringBuilder
        RefreshMetaData()
        sb = New StringBuilder(m_FormatString)
        sb.Replace("{Title}", m_Title)
        sb.Replace("{Album}", m_Album)
        sb.Replace("{Author}", m_Author)
        sb.Replace("{Duration}", m_durationString)

        Return sb.ToString
    End Function

    Private Sub mk_KeyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mk.KeyChanged
        ' The read runs one second after the notification, so values written during that second
        ' are seen together.
        Thread.Sleep(1000)
        RefreshMetaData()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        newThread.Abort()
    End Sub
End Class
