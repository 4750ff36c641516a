''' <summary>
''' Carries the album, author, title and duration of a media change as event data, where each value
''' is a plain string held in its own field and readable and writable through a matching property.
''' </summary>
Public Class MediaChangedEventArgs
    Inherits EventArgs

    Private m_Album As String
    Private m_Author As String
    Private m_Title As String
    Private m_Duration As String

    Public Property Album() As String
        Get
            Return m_Album
        End Get
        Set(ByVal Value As String)
            m_Album = Value
        End Set
    End Property

    Public Property Author() As String
        Get
            Return m_Author
        End Get
        Set(ByVal Value As String)
            m_Author = Value
        End Set
    End Property

    Public Property Title() As String
        Get
            Return m_Title
        End Get
        Set(ByVal Value As String)
            m_Title = Value
        End Set
    End Property

    Public Property Duration() As String
        Get
            Return m_Duration
        End Get
        Set(ByVal Value As String)
            m_Duration = Value
        End Set
    End Property

    ''' <summary>
    ''' All four fields stay Nothing until the setters are called.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Each argument goes through its property setter and is stored as given, Nothing included,
    ''' with no checks.
    ''' </summary>
    Public Sub New(ByVal newAlbum As String, ByVal newAuthor As String, ByVal newTitle As String, ByVal newDuration As String)
        Album = newAlbum
        Author = newAuthor
        Title = newTitle
        Duration = newDuration
    End Sub

End Class
