''' <summary>
''' Holds one wishlist entry as plain properties, each backed by a private field that the setter
''' overwrites without checks. Integer IDs start at 0, strings start empty and flags start False, so
''' a new instance is blank until a caller fills it. The two FK_ values are plain integers: nothing
''' here loads or verifies the records they point to.
''' </summary>
Public Class clsWishlist

    ''' <summary>
    ''' Starts at 0. The class never assigns an ID itself.
    ''' </summary>
    Private intID As Integer = 0
    Public Property ID() As Integer
        Get
            Return intID
        End Get
        Set(value As Integer)
            intID = value
        End Set
    End Property

    Private strArtistName As String = ""
    Public Property ArtistName() As String
        Get
            Return strArtistName
        End Get
        Set(value As String)
            strArtistName = value
        End Set
    End Property

    Private strAlbumName As String = ""
    Public Property AlbumName() As String
        Get
            Return strAlbumName
        End Get
        Set(value As String)
            strAlbumName = value
        End Set
    End Property

    ''' <summary>
    ''' Year kept as text. The empty default is distinct from any year, and no numeric form or range
    ''' is checked.
    ''' </summary>
    Private strReleaseYear As String = ""
    Public Property ReleaseYear() As String
        Get
            Return strReleaseYear
        End Get
        Set(value As String)
            strReleaseYear = value
        End Set
    End Property

    ''' <summary>
    ''' Starts at 0 and is stored unchecked. The class does not confirm that it matches any format
    ''' record.
    ''' </summary>
    Private intFK_FormatID As Integer = 0
    Public Property FK_FormatID() As Integer
        Get
            Return intFK_FormatID
        End Get
        Set(value As Integer)
            intFK_FormatID = value
        End Set
    End Property

    ''' <summary>
    ''' Live and Compilation are separate flags. Setting one never changes the other, so both can be
    ''' True.
    ''' </summary>
    Private blnLive As Boolean = False
    Public Property Live() As Boolean
        Get
            Return blnLive
        End Get
        Set(value As Boolean)
            blnLive = value
        End Set
    End Property

    Private blnCompilation As Boolean = False
    Public Property Compilation() As Boolean
        Get
            Return blnCompilation
        End Get
        Set(value As Boolean)
            blnCompilation = value
        End Set
    End Property

    Private strNotes As String = ""
    Public Property Notes() As String
        Get
            Return strNotes
        End Get
        Set(value As String)
            strNotes = value
        End Set
    End Property

    ''' <summary>
    ''' Starts at 0 like FK_FormatID. Linking the entry to a discography record is left entirely to
    ''' callers.
    ''' </summary>
    Private intFK_DiscographyID As Integer = 0
    Public Property FK_DiscographyID() As Integer
        Get
            Return intFK_DiscographyID
        End Get
        Set(value As Integer)
            intFK_DiscographyID = value
        End Set
    End Property
End Class
