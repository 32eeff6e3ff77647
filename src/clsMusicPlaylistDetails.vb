''' <summary>
''' Holds three strings for a playlist entry: track details, album details and a source URL. Each
''' starts empty and is stored as given, with no format or URL check.
''' </summary>
Public Class clsMusicPlaylistDetails

    Private strTrackDetails As String = ""
    Private strAlbumDetails As String = ""
    Private strSourceURL As String = ""

    Public Property TrackDetails() As String
        Get
            Return strTrackDetails
        End Get
        Set(ByVal Value As String)
            strTrackDetails = Value
        End Set
    End Property
    Public Property AlbumDetails() As String
        Get
            Return strAlbumDetails
        End Get
        Set(ByVal Value As String)
            strAlbumDetails = Value
        End Set
    End Property
    Public Property SourceURL() As String
        Get
            Return strSourceURL
        End Get
        Set(ByVal Value As String)
            strSourceURL = Value
        End Set
    End Property

End Class
