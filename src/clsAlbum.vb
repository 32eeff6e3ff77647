''' <summary>
''' Album class
''' </summary>
Public Class clsAlbum

    ''' <summary>
    ''' Its text is exactly the name of the CurrentValue property below. Nothing in this class reads
    ''' the constant, so it only gives callers a shared spelling of that name in place of a repeated
    ''' literal.
    ''' </summary>
    Public Const FIELD_CURRENT_VALUE As String = "CurrentValue"

#Region "Properties"

    ''' <summary>
    ''' Every field has an initializer, so a new album reads ID 0, empty strings, False flags and
    ''' the -1 values below until callers assign them.
    ''' </summary>
    Private intID As Integer = 0
    Private strName As String = ""
    ''' <summary>
    ''' The FK_ identifiers are plain integers that default to 0, and nothing here checks them
    ''' against any other data. An unset link and an explicit 0 therefore look the same.
    ''' </summary>
    Private intFK_CountryID As Integer = 0
    Private intFK_GenreID As Integer = 0
    Private intFK_MerchantID As Integer = 0
    Private intFK_MediaID As Integer = 0
    Private intFK_PackagingID As Integer = 0
    Private intFK_RecordLabelID As Integer = 0
    ''' <summary>
    ''' Years are held as free text rather than numbers, so any string is accepted, including an
    ''' empty one. A caller needing a numeric year must parse it and handle the empty default.
    ''' </summary>
    Private strReleaseYear As String = ""
    Private strRereleaseYear As String = ""
    ''' <summary>
    ''' The catalogue number and barcode are also strings, so leading zeros and non-digit characters
    ''' are kept exactly as given.
    ''' </summary>
    Private strCatalogueNumber As String = ""
    Private strBarcode As String = ""
    Private strNotes As String = ""
    ''' <summary>
    ''' The thumbnail and the full picture each keep a directory and a file name as separate
    ''' strings. Nothing here joins them into a path, so a caller must combine each pair itself.
    ''' </summary>
    Private strPictureThumbnailDirectory As String = ""
    Private strPictureThumbnailFileName As String = ""
    Private strPictureDirectory As String = ""
    Private strPictureFileName As String = ""
    ''' <summary>
    ''' Both money fields start at -1 rather than 0, so a price never assigned reads -1 while a
    ''' genuine price of 0 stays 0. Sums or averages over albums must skip the -1 values.
    ''' </summary>
    Private dblPurchasePrice As Double = -1
    Private dblCurrentValue As Double = -1
    ''' <summary>
    ''' The purchase date is stored as unparsed text with an empty default, so no date format is
    ''' enforced here.
    ''' </summary>
    Private strPurchaseDate As String = ""
    ''' <summary>
    ''' All eight flags are independent Booleans defaulting to False, and no combination of them is
    ''' rejected.
    ''' </summary>
    Private blnLive As Boolean = False
    Private blnExpanded As Boolean = False
    Private blnRemastered As Boolean = False
    Private blnBootleg As Boolean = False
    Private blnMono As Boolean = False
    Private blnCompilation As Boolean = False
    Private blnSoundtrack As Boolean = False
    Private blnEnhanced As Boolean = False
    ''' <summary>
    ''' The rating defaults to -1, matching the -1 that clsDiscography's constructor gives its own
    ''' rating, so -1 reads the same in both classes.
    ''' </summary>
    Private intRating As Integer = -1
    ''' <summary>
    ''' A VB array declared with (0) has upper bound 0, so this holds one element, a 0, and is never
    ''' empty at creation. Code looping over it sees that single 0 before the array is replaced or
    ''' resized.
    ''' </summary>
    Public arrArtistID(0) As Integer
    ''' <summary>
    ''' This is a public field like arrArtistID, and nothing in the class keeps the two arrays the
    ''' same length. Any caller that pairs them by index must keep their sizes in step itself.
    ''' </summary>
    Public arrArtistRoleID(0) As Integer

    ''' <summary>
    ''' This and every property after it is a plain pass-through to its private field, with no
    ''' validation, events or change tracking, so any value is stored as given.
    ''' </summary>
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

    Public Property FK_CountryID() As Integer
        Get
            Return intFK_CountryID
        End Get
        Set(ByVal value As Integer)
            intFK_CountryID = value
        End Set
    End Property

    Public Property FK_GenreID() As Integer
        Get
            Return intFK_GenreID
        End Get
        Set(ByVal value As Integer)
            intFK_GenreID = value
        End Set
    End Property

    Public Property FK_MerchantID() As Integer
        Get
            Return intFK_MerchantID
        End Get
        Set(ByVal value As Integer)
            intFK_MerchantID = value
        End Set
    End Property

    Public Property FK_MediaID() As Integer
        Get
            Return intFK_MediaID
        End Get
        Set(ByVal value As Integer)
            intFK_MediaID = value
        End Set
    End Property

    Public Property FK_PackagingID() As Integer
        Get
            Return intFK_PackagingID
        End Get
        Set(ByVal value As Integer)
            intFK_PackagingID = value
        End Set
    End Property

    Public Property FK_RecordLabelID() As Integer
        Get
            Return intFK_RecordLabelID
        End Get
        Set(ByVal value As Integer)
            intFK_RecordLabelID = value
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

    Public Property RereleaseYear() As String
        Get
            Return strRereleaseYear
        End Get
        Set(ByVal value As String)
            strRereleaseYear = value
        End Set
    End Property

    Public Property CatalogueNumber() As String
        Get
            Return strCatalogueNumber
        End Get
        Set(ByVal value As String)
            strCatalogueNumber = value
        End Set
    End Property

    Public Property Barcode() As String
        Get
            Return strBarcode
        End Get
        Set(ByVal value As String)
            strBarcode = value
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

    Public Property PictureThumbnailDirectory() As String
        Get
            Return strPictureThumbnailDirectory
        End Get
        Set(ByVal value As String)
            strPictureThumbnailDirectory = value
        End Set
    End Property

    Public Property PictureThumbnailFileName() As String
        Get
            Return strPictureThumbnailFileName
        End Get
        Set(ByVal value As String)
            strPictureThumbnailFileName = value
        End Set
    End Property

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

    ''' <summary>
    ''' The setter accepts negative values, including the -1 default, and a Double can hold
    ''' fractional amounts with binary rounding.
    ''' </summary>
    Public Property PurchasePrice() As Double
        Get
            Return dblPurchasePrice
        End Get
        Set(ByVal value As Double)
            dblPurchasePrice = value
        End Set
    End Property

    ''' <summary>
    ''' The FIELD_CURRENT_VALUE constant above spells this property's name. If one is renamed, the
    ''' other has to change with it to stay equal.
    ''' </summary>
    Public Property CurrentValue() As Double
        Get
            Return dblCurrentValue
        End Get
        Set(ByVal value As Double)
            dblCurrentValue = value
        End Set
    End Property

    Public Property PurchaseDate() As String
        Get
            Return strPurchaseDate
        End Get
        Set(ByVal value As String)
            strPurchaseDate = value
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

    Public Property Expanded() As Boolean
        Get
            Return blnExpanded
        End Get
        Set(ByVal value As Boolean)
            blnExpanded = value
        End Set
    End Property

    Public Property Remastered() As Boolean
        Get
            Return blnRemastered
        End Get
        Set(ByVal value As Boolean)
            blnRemastered = value
        End Set
    End Property

    Public Property Bootleg() As Boolean
        Get
            Return blnBootleg
        End Get
        Set(ByVal value As Boolean)
            blnBootleg = value
        End Set
    End Property

    Public Property Mono() As Boolean
        Get
            Return blnMono
        End Get
        Set(ByVal value As Boolean)
            blnMono = value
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

    Public Property Soundtrack() As Boolean
        Get
            Return blnSoundtrack
        End Get
        Set(ByVal value As Boolean)
            blnSoundtrack = value
        End Set
    End Property

    Public Property Enhanced() As Boolean
        Get
            Return blnEnhanced
        End Get
        Set(ByVal value As Boolean)
            blnEnhanced = value
        End Set
    End Property

    ''' <summary>
    ''' There is no range check, so any integer is stored, and -1 remains the value when no rating
    ''' is set.
    ''' </summary>
    Public Property Rating() As Integer
        Get
            Return intRating
        End Get
        Set(ByVal value As Integer)
            intRating = value
        End Set
    End Property
#End Region

End Class
