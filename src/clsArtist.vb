''' <summary>
''' Artist class
''' </summary>
Public Class clsArtist

    ''' <summary>
    ''' All fields are initialised, so a new artist reads ID 0 and empty strings rather than
    ''' Nothing.
    ''' </summary>
    Private intID As Integer = 0
    Private strName As String = ""
    Private strSortname As String = ""
    Private intFK_TypeID As Integer = 0
    Private intFK_CountryID As Integer = 0
    Private strPictureDirectory As String = ""
    Private strPictureFileName As String = ""
    Private strNotes As String = ""
    Private strWebsite As String = ""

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
    ''' Sortname is stored separately from Name. Setting Name never updates it, so the two can
    ''' differ or one can be left empty.
    ''' </summary>
    Public Property Sortname() As String
        Get
            Return strSortname
        End Get
        Set(ByVal value As String)
            strSortname = value
        End Set
    End Property

    ''' <summary>
    ''' Both foreign-key values are plain integers defaulting to 0, and nothing here validates them.
    ''' </summary>
    Public Property FK_TypeID() As Integer
        Get
            Return intFK_TypeID
        End Get
        Set(ByVal value As Integer)
            intFK_TypeID = value
        End Set
    End Property

    Public Property FK_CountryID() As Integer
        Get
            Return intFK_CountryID
        End Get
        Set(ByVal value As Integer)
            intFK_CountryID = value
        End Set
    End Property

    ''' <summary>
    ''' The directory and file name are kept apart, as in clsAlbum, so callers must combine them to
    ''' get a full path.
    ''' </summary>
    Public Property PictureDirectory() As String
        Get
            Return strPictureDirectory
        End Get
        Set(ByVal value As String)
            strPictureDirectory = value
        End Set
    End Property

    Public Property PictureFileName() As String
        Get
            Return strPictureFileName
        End Get
        Set(ByVal value As String)
            strPictureFileName = value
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

    ''' <summary>
    ''' The website is stored as any string, with no format check.
    ''' </summary>
    Public Property Website() As String
        Get
            Return strWebsite
        End Get
        Set(ByVal value As String)
            strWebsite = value
        End Set
    End Property

End Class
