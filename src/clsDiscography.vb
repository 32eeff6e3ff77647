''' <summary>
''' Discography class
''' </summary>
Public Class clsDiscography

    ''' <summary>
    ''' The constant's text is exactly the name of the FK_DiscographyGroupID property, giving
    ''' callers one shared spelling of that name. Nothing in this class reads it.
    ''' </summary>
    Public Const FIELD_FK_DICOGRAPHY_GROUP_ID As String = "FK_DiscographyGroupID"

    ''' <summary>
    ''' These fields have no initializers of their own and rely on the constructor below. Without
    ''' it, strName and strNotes would start as Nothing.
    ''' </summary>
    Private intID As Integer
    Private strName As String
    Private intRating As Integer
    Private intFK_FormatID As Integer
    Private intFK_DiscographyGroupID As Integer
    Private strReleaseYear As String
    Private blnLive As Boolean
    Private blnCompilation As Boolean
    Private strNotes As String
    Private intFK_AlbumID As Integer

    ''' <summary>
    ''' Sets every field explicitly, so a new discography entry reads ID 0, empty Name, ReleaseYear
    ''' and Notes, False flags, 0 for all foreign keys and -1 for Rating.
    ''' </summary>
    Public Sub New()
        intID = 0
        strName = ""
        ' Rating starts at -1 rather than 0, the same default clsAlbum uses for its own rating.
        intRating = -1
        intFK_FormatID = 0
        intFK_DiscographyGroupID = 0
        strReleaseYear = ""
        blnLive = False
        blnCompilation = False
        strNotes = ""
        intFK_AlbumID = 0
    End Sub

    Public Property ID() As Integer
        Get
            Return intID
        End Get
        Set(ByVal value As Integer)
            intID = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return strName
        End Get
        Set(ByVal value As String)
            strName = value
        End Set
    End Property

    ''' <summary>
    ''' The album link defaults to 0 and is not checked against any clsAlbum ID here.
    ''' </summary>
    Public Property FK_AlbumID() As Integer
        Get
            Return intFK_AlbumID
        End Get
        Set(ByVal value As Integer)
            intFK_AlbumID = value
        End Set
    End Property

    Public Property FK_FormatID() As Integer
        Get
            Return intFK_FormatID
        End Get
        Set(ByVal value As Integer)
            intFK_FormatID = value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores any integer, and 0 from the constructor is what an entry holds before a
    ''' group is assigned.
    ''' </summary>
    Public Property FK_DiscographyGroupID() As Integer
        Get
            Return intFK_DiscographyGroupID
        End Get
        Set(ByVal value As Integer)
            intFK_DiscographyGroupID = value
        End Set
    End Property

    Public Property ReleaseYear() As String
        Get
            Return strReleaseYear
        End Get
        Set(ByVal value As String)
            strReleaseYear = value
        End Set
    End Property

    ''' <summary>
    ''' No range check is applied, so any integer, including the -1 default, is stored.
    ''' </summary>
    Public Property Rating() As Integer
        Get
            Return intRating
        End Get
        Set(ByVal value As Integer)
            intRating = value
        End Set
    End Property

    Public Property Live() As Boolean
        Get
            Return blnLive
        End Get
        Set(ByVal value As Boolean)
            blnLive = value
        End Set
    End Property

    Public Property Compilation() As Boolean
        Get
            Return blnCompilation
        End Get
        Set(ByVal value As Boolean)
            blnCompilation = value
        End Set
    End Property

    Public Property Notes() As String
        Get
            Return strNotes
        End Get
        Set(ByVal value As String)
            strNotes = value
        End Set
    End Property

End Class
