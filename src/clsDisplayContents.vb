' Turns a short tree-view code into a set of Boolean flags that say which kinds of data a view
' holds, such as artist, album, disc, track or song. The constructor stores the code in Type and
' then calls setContentVariables, which switches on that code and sets the matching flags to True.
' That method only ever sets flags to True and never clears them. So calling it again after
' changing Type adds to the earlier flags rather than replacing them. Every flag starts False, so
' a code that matches no Case, or one of the codes F to Q, leaves them all False.
Imports CrystalDecisions.CrystalReports.Engine
Public Class clsDisplayContents

    ''' <summary>
    ''' Backing fields for the Contains properties. Each starts False and changes only through its
    ''' property setter or setContentVariables.
    ''' </summary>
    Private blnContainsArtist As Boolean = False
    Private blnContainsAlbum As Boolean = False
    Private blnContainsDisc As Boolean = False
    Private blnContainsTrack As Boolean = False
    Private blnContainsSong As Boolean = False
    Private blnContainsMediaType As Boolean = False
    Private blnContainsComposer As Boolean = False
    Private blnContainsArtistType As Boolean = False
    Private blnContainsMedia As Boolean = False
    Private blnContainsRating As Boolean = False
    Private blnContainsMerchant As Boolean = False
    Private blnContainsPurchaseYear As Boolean = False
    Private blnContainsCountry As Boolean = False
    Private blnContainsRecordLabel As Boolean = False
    Private blnContainsPackaging As Boolean = False
    Private blnContainsReleaseYear As Boolean = False
    Private blnContainsGenre As Boolean = False
    Private blnContainsDiscographyGroup As Boolean = False
    Private blnContainsDiscography As Boolean = False
    Private blnContainsWishlist As Boolean = False
    Private blnContainsArtistRole As Boolean = False
    Private blnContainsComposerRole As Boolean = False
    Private blnContainsFormat As Boolean = False
    ''' <summary>
    ''' Holds the view code that setContentVariables switches on. Its empty default matches no Case.
    ''' </summary>
    Private strType As String = ""

    ''' <summary>
    ''' Each Contains property is a plain read/write wrapper with no checks. Setting one does not
    ''' change Type, and no flag depends on another.
    ''' </summary>
    Public Property ContainsArtist() As Boolean
        Get
            Return blnContainsArtist
        End Get
        Set(ByVal Value As Boolean)
            blnContainsArtist = Value
        End Set
    End Property
    Public Property ContainsAlbum() As Boolean
        Get
            Return blnContainsAlbum
        End Get
        Set(ByVal Value As Boolean)
            blnContainsAlbum = Value
        End Set
    End Property
    Public Property ContainsDisc() As Boolean
        Get
            Return blnContainsDisc
        End Get
        Set(ByVal Value As Boolean)
            blnContainsDisc = Value
        End Set
    End Property
    Public Property ContainsTrack() As Boolean
        Get
            Return blnContainsTrack
        End Get
        Set(ByVal Value As Boolean)
            blnContainsTrack = Value
        End Set
    End Property
    Public Property ContainsSong() As Boolean
        Get
            Return blnContainsSong
        End Get
        Set(ByVal Value As Boolean)
            blnContainsSong = Value
        End Set
    End Property
    Public Property ContainsMediaType() As Boolean
        Get
            Return blnContainsMediaType
        End Get
        Set(ByVal Value As Boolean)
            blnContainsMediaType = Value
        End Set
    End Property
    Public Property ContainsComposer() As Boolean
        Get
            Return blnContainsComposer
        End Get
        Set(ByVal Value As Boolean)
            blnContainsComposer = Value
        End Set
    End Property
    Public Property ContainsArtistType() As Boolean
        Get
            Return blnContainsArtistType
        End Get
        Set(ByVal Value As Boolean)
            blnContainsArtistType = Value
        End Set
    End Property
    Public Property ContainsMedia() As Boolean
        Get
            Return blnContainsMedia
        End Get
        Set(ByVal Value As Boolean)
            blnContainsMedia = Value
        End Set
    End Property
    Public Property ContainsRating() As Boolean
        Get
            Return blnContainsRating
        End Get
        Set(ByVal Value As Boolean)
            blnContainsRating = Value
        End Set
    End Property
    Public Property ContainsMerchant() As Boolean
        Get
            Return blnContainsMerchant
        End Get
        Set(ByVal Value As Boolean)
            blnContainsMerchant = Value
        End Set
    End Property
    Public Property ContainsPurchaseYear() As Boolean
        Get
            Return blnContainsPurchaseYear
        End Get
        Set(ByVal Value As Boolean)
            blnContainsPurchaseYear = Value
        End Set
    End Property
    Public Property ContainsCountry() As Boolean
        Get
            Return blnContainsCountry
        End Get
        Set(ByVal Value As Boolean)
            blnContainsCountry = Value
        End Set
    End Property
    Public Property ContainsRecordLabel() As Boolean
        Get
            Return blnContainsRecordLabel
        End Get
        Set(ByVal Value As Boolean)
            blnContainsRecordLabel = Value
        End Set
    End Property
    Public Property ContainsPackaging() As Boolean
        Get
            Return blnContainsPackaging
        End Get
        Set(ByVal Value As Boolean)
            blnContainsPackaging = Value
        End Set
    End Property
    Public Property ContainsReleaseYear() As Boolean
        Get
            Return blnContainsReleaseYear
        End Get
        Set(ByVal Value As Boolean)
            blnContainsReleaseYear = Value
        End Set
    End Property
    Public Property ContainsGenre() As Boolean
        Get
            Return blnContainsGenre
        End Get
        Set(ByVal Value As Boolean)
            blnContainsGenre = Value
        End Set
    End Property
    Public Property ContainsDiscographyGroup() As Boolean
        Get
            Return blnContainsDiscographyGroup
        End Get
        Set(ByVal Value As Boolean)
            blnContainsDiscographyGroup = Value
        End Set
    End Property
    Public Property ContainsDiscography() As Boolean
        Get
            Return blnContainsDiscography
        End Get
        Set(ByVal Value As Boolean)
            blnContainsDiscography = Value
        End Set
    End Property
    Public Property ContainsWishlist() As Boolean
        Get
            Return blnContainsWishlist
        End Get
        Set(ByVal Value As Boolean)
            blnContainsWishlist = Value
        End Set
    End Property
    Public Property ContainsArtistRole() As Boolean
        Get
            Return blnContainsArtistRole
        End Get
        Set(ByVal Value As Boolean)
            blnContainsArtistRole = Value
        End Set
    End Property
    Public Property ContainsComposerRole() As Boolean
        Get
            Return blnContainsComposerRole
        End Get
        Set(ByVal Value As Boolean)
            blnContainsComposerRole = Value
        End Set
    End Property
    Public Property ContainsFormat() As Boolean
        Get
            Return blnContainsFormat
        End Get
        Set(ByVal Value As Boolean)
            blnContainsFormat = Value
        End Set
    End Property
    ''' <summary>
    ''' Changing Type does not recompute the flags by itself. A caller must call setContentVariables
    ''' afterwards, and any flags already True stay True.
    ''' </summary>
    Public Property Type() As String
        Get
            Return strType
        End Get
        Set(ByVal Value As String)
            strType = Value
        End Set
    End Property

    ''' <summary>
    ''' Type must be assigned before setContentVariables runs, because the Select Case reads Type.
    ''' If these two steps were swapped, the empty default would match nothing and every flag would
    ''' stay False.
    ''' </summary>
    Public Sub New(ByVal treeviewType As String)
        Type = treeviewType
        setContentVariables()
    End Sub

    ''' <summary>
    ''' Only sets flags to True for the current Type. Flags that the matching Case does not name
    ''' keep their existing values, so on a fresh instance they stay False.
    ''' </summary>
    Public Sub setContentVariables()
        ' The match is on the whole text of the code. For example, "MERYA" sets exactly five flags
        ' (Merchant, PurchaseYear, Album, Disc and Track), while "MERA" sets four of them and
        ' leaves PurchaseYear False.
        Select Case Type
            ' Most of the album-based codes set Album, Disc and Track together, plus one grouping
            ' flag such as Genre, Rating or Country. AMA, ATA and CA each set two flags beyond
            ' those three.
            Case "AA"
                ContainsArtist = True : ContainsAlbum = True : ContainsDisc = True : ContainsTrack = True
            Case "AMA"
                ContainsArtist = True : ContainsAlbum = True : ContainsDisc = True : ContainsTrack = True : ContainsMediaType = True
            Case "AT"
                ContainsAlbum = True : ContainsDisc = True : ContainsTrack = True
            Case "CS"
                ContainsSong = True : ContainsComposer = True
            ' CSNL sets exactly the same flags as CS, just as ASNL matches AS below. Only Type
            ' itself tells these pairs apart.
            Case "CSNL"
                ContainsSong = True : ContainsComposer = True
            Case "SA"
                ContainsSong = True : ContainsAlbum = True
            Case "ATA"
                ContainsArtistType = True : ContainsArtist = True : ContainsAlbum = True : ContainsDisc = True : ContainsTrack = True
            Case "MA"
                ContainsMedia = True : ContainsAlbum = True : ContainsDisc = True : ContainsTrack = True
            Case "AS"
                ContainsSong = True : ContainsArtist = True
            Case "ASNL"
                ContainsSong = True : ContainsArtist = True
            Case "GA"
                ContainsGenre = True : ContainsAlbum = True : ContainsDisc = True : ContainsTrack = True
            Case "RA"
                ContainsRating = True : ContainsAlbum = True : ContainsDisc = True : ContainsTrack = True
            Case "MERA"
                ContainsMerchant = True : ContainsAlbum = True : ContainsDisc = True : ContainsTrack = True
            Case "MERYA"
                ContainsMerchant = True : ContainsPurchaseYear = True : ContainsAlbum = True : ContainsDisc = True : ContainsTrack = True
            Case "PYA"
                ContainsPurchaseYear = True : ContainsAlbum = True : ContainsDisc = True : ContainsTrack = True
            Case "CA"
                ContainsCountry = True : ContainsArtist = True : ContainsAlbum = True : ContainsDisc = True : ContainsTrack = True
            Case "RLA"
                ContainsRecordLabel = True : ContainsAlbum = True : ContainsDisc = True : ContainsTrack = True
            Case "PA"
                ContainsPackaging = True : ContainsAlbum = True : ContainsDisc = True : ContainsTrack = True
            Case "RYA"
                ContainsReleaseYear = True : ContainsAlbum = True : ContainsDisc = True : ContainsTrack = True
            ' ACT sets just Composer and Track, without Album or Disc.
            Case "ACT"
                ContainsComposer = True : ContainsTrack = True
            Case "DA"
                ContainsArtist = True : ContainsDiscography = True
            Case "WA"
                ContainsArtist = True : ContainsWishlist = True
            Case "A", "I"
                ContainsAlbum = True : ContainsArtist = True : ContainsArtistRole = True : ContainsCountry = True : ContainsDiscography = True : ContainsDiscographyGroup = True : ContainsGenre = True : ContainsMedia = True : ContainsMediaType = True : ContainsMerchant = True : ContainsPackaging = True : ContainsPurchaseYear = True : ContainsRating = True : ContainsRecordLabel = True : ContainsReleaseYear = True
            ' B and C also set fifteen flags. Compared with A and I, they add Disc and Track in
            ' place of Discography and DiscographyGroup.
            Case "B", "C"
                ContainsAlbum = True : ContainsArtist = True : ContainsArtistRole = True : ContainsCountry = True : ContainsDisc = True : ContainsGenre = True : ContainsMedia = True : ContainsMediaType = True : ContainsMerchant = True : ContainsPackaging = True : ContainsPurchaseYear = True : ContainsRating = True : ContainsRecordLabel = True : ContainsReleaseYear = True : ContainsTrack = True
            ' D and E are the only codes that set ComposerRole. Together with Song, Composer and
            ' Track, they give nine flags in total.
            Case "D", "E"
                ContainsAlbum = True : ContainsArtist = True : ContainsArtistRole = True : ContainsComposer = True : ContainsComposerRole = True : ContainsMedia = True : ContainsReleaseYear = True : ContainsSong = True : ContainsTrack = True
            ' Exit Sub leaves every flag unchanged, which has the same effect as a code that
            ' matches no Case.
            Case "F", "G", "H", "J", "K", "L", "M", "N", "O", "P", "Q"
                Exit Sub
            ' R is the only code that sets ContainsFormat.
            Case "R"
                ContainsAlbum = True : ContainsArtist = True : ContainsArtistRole = True : ContainsFormat = True : ContainsWishlist = True
        End Select
    End Sub

End Class
