' Holds the application-wide state and helpers that the forms share: layout sizes, table and menu
' key strings, mode flags, selected-record structures and objects, database location settings, and
' start-up, error and formatting routines. Start-up runs through Main, which takes the catalogue
' location from saved settings or from the catalogue dialog, optionally creates the database, then
' opens it and loads the recordsets. The artist and composer formatting helpers set Filter and
' Sort on shared ADO recordsets such as rsTrack and rsArtist, read the matching rows, and reset
' each Filter to adFilterNone so later callers see every row. Unhandled errors go through
' ErrorProcess, which either offers to compact the database and restart or shows the error form
' and ends the process.
Imports System.IO

Module modMain

#Region "Constants"

#Region "App Constants"
    ''' <summary>
    ''' Smallest screen and main-form sizes in pixels; the widths match, while the form minimum is
    ''' 32 pixels shorter than the screen minimum.
    ''' </summary>
    Friend Const MINIMUM_SCREEN_WIDTH As Integer = 1024
    Friend Const MINIMUM_SCREEN_HEIGHT As Integer = 768

    Friend Const MINIMUM_MAIN_FORM_WIDTH As Integer = 1024
    Friend Const MINIMUM_MAIN_FORM_HEIGHT As Integer = 736

    Friend Const FORM_TOP_SPACE As Int16 = 3

    Friend Const STANDARD_BUTTON_WIDTH As Int16 = 57
    Friend Const BUTTON_WIDTH_ICON As Int16 = 24
    Friend Const BUTTON_HEIGHT_ICON As Int16 = 24
    Friend Const LARGE_BUTTON_WIDTH As Int16 = 85
    Friend Const STANDARD_BUTTON_HEIGHT As Int16 = 24
    Friend Const STANDARD_BUTTON_HORIZONTAL_SPACE As Int16 = 20

    Friend Const SPACE_BETWEEN_FRAMES As Int16 = 10

    ''' <summary>
    ''' Full pictures are 204 pixels square and thumbnails 82 pixels square; ResizeImage shrinks an
    ''' image to fit such a box while keeping its proportions.
    ''' </summary>
    Friend Const PICTURE_WIDTH As Int16 = 204
    Friend Const PICTURE_HEIGHT As Int16 = 204
    Friend Const PICTURE_THUMBNAIL_WIDTH As Int16 = 82
    Friend Const PICTURE_THUMBNAIL_HEIGHT As Int16 = 82

    Friend Const SMALL_FIELD_SPACE As Int16 = 7
    Friend Const SINGLE_LINE_FIELD_HEIGHT As Int16 = 21

    Friend Const FILTER_LABEL_WIDTH As Int16 = 100
    Friend Const FILTER_TEXTBOX_WIDTH As Int16 = 232

    Friend Const SELECT_ALBUM_FORM_WIDTH As Int16 = 770
    Friend Const SELECT_SONG_FORM_WIDTH As Int16 = 580
    Friend Const SELECT_GENERIC_SINGLE_COLUMN_WIDTH As Int16 = 328
    Friend Const MAINTAIN_GENERIC_SINGLE_FIELD_WIDTH As Int16 = 328
    Friend Const SELECT_FORM_FRAME_HEIGHT As Int16 = 300
    Friend Const FRAME_TOP_CONTROL_SPACE_NAMED As Int16 = 20
    Friend Const FRAME_TOP_CONTROL_SPACE_UNNAMED As Int16 = 15
    Friend Const GAP_BETWEEN_FRAME_TOP_AND_BORDER As Int16 = 6
    Friend Const MAX_COMBOBOX_DROP_ITEMS As Int16 = 8

    Friend Const STANDARD_LABEL_WIDTH As Int16 = 82
    Friend Const STANDARD_FIELD_WIDTH As Int16 = 184
    Friend Const SONG_TRACK_FIELD_WIDTH As Int16 = 290
    Friend Const SIZE_14_FONT_FIELD_HEIGHT As Int16 = 25
    Friend Const NOTES_RTB_WIDTH As Int16 = 380
    Friend Const NOTES_RTB_HEIGHT As Int16 = 320

    Friend Const SINGLE_COlUMN_DATA_GRID_WIDTH As Int16 = 264
    Friend Const FIVE_ITEM_DATA_GRID_HEIGHT As Int16 = 110

    Friend Const COMBOBOX_ITEM_HEIGHT As Int16 = 14
    Friend Const ROLE_COMBO_ITEM_HEIGHT As Int16 = 12
    Friend Const ROLE_COMBO_WIDTH As Int16 = 100

    ''' <summary>
    ''' Maximum character counts for entry fields; the two-character track number fits
    ''' CalculateTrackNumber, which blanks any number above 99.
    ''' </summary>
    Friend Const BARCODE_MAX_FIELD_LENGTH As Int16 = 16
    Friend Const PURCHASE_PRICE_MAX_LENGTH As Int16 = 6
    Friend Const TRACK_NUMBER_MAX_LENGTH As Int16 = 2
    Friend Const TRACK_SUB_NUMBER_MAX_LENGTH As Int16 = 4
    Friend Const TRACK_LENGTH_MAX_LENGTH As Int16 = 4

    ''' <summary>
    ''' Names of the three data-grid row height modes; the text and image modes have the fixed
    ''' heights of 17 and 50 pixels below, while the variable mode has no fixed value here.
    ''' </summary>
    Friend Const DATAGRID_NORMAL_ROW_HEIGHT As String = "NormalHeight"
    Friend Const DATAGRID_IMAGE_ROW_HEIGHT As String = "ImageHeight"
    Friend Const DATAGRID_VARIABLE_ROW_HEIGHT As String = "VariableHeight"
    Friend Const DATAGRID_TEXTROW_HEIGHT As Int16 = 17
    Friend Const DATAGRID_IMAGEROW_HEIGHT As Int16 = 50

    Friend Const CHECKBOX_WIDTH As Int16 = 90

#End Region

#Region "Table Constants"

    ''' <summary>
    ''' Table names; the lookup names below use underscores, which ReplaceUnderscore turns into
    ''' spaces, e.g. Record_Label becomes Record Label.
    ''' </summary>
    Friend Const DATA_ARTIST As String = "Artist"
    Friend Const DATA_ALBUM As String = "Album"
    Friend Const DATA_SONG As String = "Song"
    Friend Const DATA_WISHLIST As String = "Wishlist"

    Friend Const LOOKUP_DATA_ARTIST_ROLE As String = "Artist_Role"
    Friend Const LOOKUP_DATA_ARTIST_TYPE As String = "Artist_Type"
    Friend Const LOOKUP_DATA_COMPOSER As String = "Composer"
    Friend Const LOOKUP_DATA_COMPOSER_ROLE As String = "Composer_Role"
    Friend Const LOOKUP_DATA_COUNTRY As String = "Country"
    Friend Const LOOKUP_DATA_FORMAT As String = "Format"
    Friend Const LOOKUP_DATA_MEDIA As String = "Media"
    Friend Const LOOKUP_DATA_MEDIA_TYPE As String = "Media_Type"
    Friend Const LOOKUP_DATA_MERCHANT As String = "Merchant"
    Friend Const LOOKUP_DATA_PACKAGING As String = "Packaging"
    Friend Const LOOKUP_DATA_RECORD_LABEL As String = "Record_Label"
    Friend Const LOOKUP_DATA_GENRE As String = "Genre"
    Friend Const LOOKUP_DATA_COLOUR_SCHEME As String = "Colour_Scheme"
    Friend Const LOOKUP_DATA_DISCOGRAPHY_GROUP As String = "Discography_Group"


#End Region

#Region "Treeview Constants"

    ''' <summary>
    ''' One-letter codes from A to R, all distinct, one for each kind of treeview node; the split
    ''' character below lies outside that range.
    ''' </summary>
    Friend Const TVW_ARTIST As String = "A"
    Friend Const TVW_ALBUM As String = "B"
    Friend Const TVW_DISC As String = "C"
    Friend Const TVW_TRACK As String = "D"
    Friend Const TVW_SONG As String = "E"
    Friend Const TVW_MEDIA As String = "F"
    Friend Const TVW_ARTISTTYPE As String = "G"
    Friend Const TVW_COMPOSER As String = "H"
    Friend Const TVW_MEDIA_TYPE As String = "I"
    Friend Const TVW_GENRE As String = "J"
    Friend Const TVW_RATING As String = "K"
    Friend Const TVW_MERCHANT As String = "L"
    Friend Const TVW_PURCHASE_YEAR As String = "M"
    Friend Const TVW_COUNTRY As String = "N"
    Friend Const TVW_RECORD_LABEL As String = "O"
    Friend Const TVW_PACKAGING As String = "P"
    Friend Const TVW_RELEASEYEAR As String = "Q"
    Friend Const TVW_WISHLIST As String = "R"


    Friend Const TVW_SPLITCHAR As String = "~"
    Friend Const TVW_DUMMY As String = "DUMMY NODE"
    Friend Const TVW_NO_SELECTION As String = "No Selection"


    ' BROWSE MODES
    ' ARTISTS
    Friend Const TVW_ARTIST_ALBUM As String = "AA"
    Friend Const TVW_ARTIST_MEDIA_ALBUM As String = "AMA"
    ' ALBUMS
    Friend Const TVW_ALBUM_TRACK As String = "AT"
    ' COMPOSERS
    Friend Const TVW_COMPOSER_SONG As String = "CS"
    Friend Const TVW_COMPOSER_SONG_NO_LYRICS As String = "CSNL"
    ' SONGS
    Friend Const TVW_SONG_ALBUM As String = "SA"
    ' ARTIST TYPE
    Friend Const TVW_ARTIST_TYPE_ARTIST As String = "ATA"
    ' MEDIA
    Friend Const TVW_MEDIA_ALBUM As String = "MA"
    ' ARTIST SEARCH
    Friend Const TVW_ARTIST_SONG As String = "AS"
    Friend Const TVW_ARTIST_SONG_NO_LYRICS As String = "ASNL"
    ' RATING
    Friend Const TVW_RATING_ALBUM As String = "RA"
    ' GENRE
    Friend Const TVW_GENRE_ALBUM As String = "GA"
    ' MERCHANT
    Friend Const TVW_MERCHANT_ALBUM As String = "MERA"
    Friend Const TVW_MERCHANT_YEAR_ALBUM As String = "MERYA"
    Friend Const TVW_PURCHASEYEAR_ALBUM As String = "PYA"
    ' COUNTRY
    Friend Const TVW_COUNTRY_ARTIST As String = "CA"
    ' RECORD LABEL
    Friend Const TVW_RECORD_LABEL_ALBUM As String = "RLA"
    ' PACKAGING
    Friend Const TVW_PACKAGING_ALBUM As String = "PA"
    ' RELEASE YEAR
    Friend Const TVW_RELEASEYEAR_ALBUM As String = "RYA"
    ' ADDITIONAL COMPOSER INFORMATION
    Friend Const TVW_ADDITIONAL_COMPOSER_TRACK As String = "ACT"
    ' DISCOGRAPHY
    Friend Const TVW_DISCOGRAPHY_ARTIST As String = "DA"
    ' WISHLIST
    Friend Const TVW_WISHLIST_ARTIST As String = "WA"

    Friend Const TVW_MAINTAIN_ALBUM As String = "tvwMA"
#End Region

#Region "Command Menu Strip Menu Constants"

    ''' <summary>
    ''' Names for context-menu entries; the report entries near the end carry exactly the same text
    ''' as the matching RPT_ constants further down, so a value from one set compares equal to its
    ''' partner in the other.
    ''' </summary>
    Friend Const CMS_SEPERATOR As String = "Seperator"

    Friend Const CMS_ARTIST_ADD As String = "ArtistAdd"
    Friend Const CMS_ARTIST_MAINTAIN As String = "ArtistMaintain"
    Friend Const CMS_ARTIST_DELETE As String = "ArtistDelete"
    Friend Const CMS_ARTIST_VIEW_PICTURE As String = "ArtistViewPicture"

    Friend Const CMS_ALBUM_ADD As String = "AlbumAdd"
    Friend Const CMS_ALBUM_MAINTAIN As String = "AlbumMaintain"
    Friend Const CMS_ALBUM_DELETE As String = "AlbumDelete"
    Friend Const CMS_ALBUM_SUMMARY As String = "AlbumSummary"
    Friend Const CMS_ALBUM_VIEW_ART As String = "AlbumViewArt"

    Friend Const CMS_DISC_MAINTAIN As String = "DiscMaintain"

    Friend Const CMS_DISCOGRAPHY_ADD As String = "DiscographyAdd"
    Friend Const CMS_DISCOGRAPHY_MAINTAIN As String = "DiscographyMaintain"
    Friend Const CMS_DISCOGRPAHY_DELETE As String = "DiscographyDelete"
    Friend Const CMS_DISCOGRAPHY_ASSOCIATE_ALBUM As String = "DiscographyAssociateAlbum"

    Friend Const CMS_WISHLIST_ADD As String = "WishlistAdd"
    Friend Const CMS_WISHLIST_MAINTAIN As String = "WishlistMaintain"
    Friend Const CMS_WISHLIST_DELETE As String = "WishlistDelete"
    Friend Const CMS_WISHLIST_ADD_TO As String = "WishlsitAddTo"

    Friend Const CMS_TRACK_MAINTAIN As String = "TrackMaintain"
    Friend Const CMS_TRACK_DELETE As String = "TrackDelete"

    Friend Const CMS_SONG_ADD As String = "SongAdd"
    Friend Const CMS_SONG_MAINTAIN As String = "SongMaintain"
    Friend Const CMS_SONG_CHANGE As String = "SongChange"
    Friend Const CMS_SONG_DELETE As String = "SongDelete"

    Friend Const CMS_LYRICS_MAINTAIN As String = "LyricsMaintain"
    Friend Const CMS_LYRICS_IMPORT As String = "LyricsImport"
    Friend Const CMS_LYRICS_IMPORT_ARTIST As String = "LyricsImportArtist"
    Friend Const CMS_LYRICS_IMPORT_ALBUM As String = "LyricsImportAlbum"

    Friend Const CMS_MUSIC_PLAY As String = "MusicPlay"
    Friend Const CMS_MUSIC_PLAY_FILE As String = "MusicPlayFile"
    Friend Const CMS_MUSIC_PLAY_ALBUM As String = "MusicPlayAlbum"
    Friend Const CMS_MUSIC_PLAY_DISC As String = "MusicPlayDisc"
    Friend Const CMS_MUSIC_PLAY_ARTIST As String = "MusicPlayArtist"
    Friend Const CMS_MUSIC_PLAY_ARTIST_IMAGEKEY As String = "MusicPlayArtistImageKey"
    Friend Const CMS_MUSIC_STOP As String = "MusicStop"

    Friend Const CMS_MUSIC_IMPORT As String = "MusicImport"
    Friend Const CMS_MUSIC_IMPORT_FILE As String = "MusicImportFile"
    Friend Const CMS_MUSIC_IMPORT_ALBUM As String = "MusicImportAlbum"
    Friend Const CMS_MUSIC_IMPORT_DISC As String = "MusicImportDisc"
    Friend Const CMS_MUSIC_IMPORT_ARTIST As String = "MusicImportArtist"
    Friend Const CMS_MUSIC_REMOVE As String = "MusicRemove"
    Friend Const CMS_MUSIC_REMOVE_DISC As String = "MusicRemoveDisc"
    Friend Const CMS_MUSIC_REMOVE_ALBUM As String = "MusicRemoveAlbum"

    Friend Const CMS_LOOKUP_DATA_ADD As String = "LookupDataAdd"
    Friend Const CMS_LOOKUP_DATA_MAINTAIN As String = "LookupDataMaintain"
    Friend Const CMS_LOOKUP_DATA_DELETE As String = "LookupDataDelete"

    Friend Const CMS_ARTIST_TYPE_ADD As String = "ArtistTypeAdd"
    Friend Const CMS_ARTIST_TYPE_DELETE As String = "ArtistTypeDelete"
    Friend Const CMS_ARTIST_TYPE_MAINTAIN As String = "ArtistTypeMaintain"

    Friend Const CMS_COMPOSER_ADD As String = "ComposerAdd"
    Friend Const CMS_COMPOSER_DELETE As String = "ComposerDelete"
    Friend Const CMS_COMPOSER_MAINTAIN As String = "ComposerMaintain"

    Friend Const CMS_COUNTRY_ADD As String = "CountryAdd"
    Friend Const CMS_COUNTRY_DELETE As String = "CountryDelete"
    Friend Const CMS_COUNTRY_MAINTAIN As String = "CountryMaintain"

    Friend Const CMS_GENRE_ADD As String = "GenreAdd"
    Friend Const CMS_GENRE_MAINTAIN As String = "GenreMaintain"
    Friend Const CMS_GENRE_DELETE As String = "GenreDelete"

    Friend Const CMS_MEDIA_ADD As String = "MediaAdd"
    Friend Const CMS_MEDIA_DELETE As String = "MediaDelete"
    Friend Const CMS_MEDIA_MAINTAIN As String = "MediaMaintain"

    Friend Const CMS_MEDIA_TYPE_ADD As String = "MediaTypeAdd"
    Friend Const CMS_MEDIA_TYPE_DELETE As String = "MediaTypeDelete"
    Friend Const CMS_MEDIA_TYPE_MAINTAIN As String = "MediaTypeMaintain"

    Friend Const CMS_MERCHANT_ADD As String = "MerchantAdd"
    Friend Const CMS_MERCHANT_DELETE As String = "MerchantDelete"
    Friend Const CMS_MERCHANT_MAINTAIN As String = "MerchantMaintain"

    Friend Const CMS_PACKAGING_ADD As String = "PackagingAdd"
    Friend Const CMS_PACKAGING_DELETE As String = "PackagingDelete"
    Friend Const CMS_PACKAGING_MAINTAIN As String = "PackagingMaintain"

    Friend Const CMS_RECORD_LABEL_MAINTAIN As String = "RecordLabelMaintain"

    Friend Const CMS_COLOUR_SCHEME_MAINTAIN As String = "ColourSchemeMaintain"
    Friend Const CMS_COLOUR_SCHEME_ADD As String = "ColourSchemeAdd"
    Friend Const CMS_COLOUR_SCHEME_DELETE As String = "ColourSchemeDelete"

    Friend Const CMS_RESET_DEFAULTS As String = "Reset Defaults"

    Friend Const CMS_REPORT_ALBUM_BY_ARTIST As String = "Album by Artist"
    Friend Const CMS_REPORT_ALBUM_BY_ARTIST_DETAILED As String = "Album by Artist Detailed"
    Friend Const CMS_REPORT_ALBUM_COVER As String = "Album Cover"
    Friend Const CMS_REPORT_SONG_BY_COMPOSER As String = "Song by Composer"
    Friend Const CMS_REPORT_ARTIST_BY_ARTIST_TYPE As String = "Artist by Artist Type"
    Friend Const CMS_REPORT_PURCHASES_BY_MERCHANT As String = "Purchases by Merchant"
    Friend Const CMS_REPORT_PURCHASES_BY_YEAR As String = "Purchases by Year"
    Friend Const CMS_REPORT_DISCOGRAPHY As String = "Discography"

    Friend Const CMS_MAINTIAN_PICTURE_INSERT_BEFORE As String = "PictureInsertBefore"
    Friend Const CMS_MAINTIAN_PICTURE_INSERT_AFTER As String = "PictureInsertAfter"
    Friend Const CMS_MAINTIAN_PICTURE_DELETE As String = "PictureDelete"
    Friend Const CMS_MAINTIAN_PICTURE_CAPTION As String = "PictureDetailsMaintain"
    Friend Const CMS_MAINTIAN_PICTURE_SET_DEFAULT As String = "PictureDefault"

    Friend Const CMS_FONT As String = "Font"
    Friend Const CMS_FONT_BOLD As String = "FontBold"
    Friend Const CMS_FONT_ITALIC As String = "FontItalic"
    Friend Const CMS_FONT_UNDERLINE As String = "FontUnderline"
    Friend Const CMS_EDIT_CUT As String = "EditCut"
    Friend Const CMS_EDIT_COPY As String = "EditCopy"
    Friend Const CMS_EDIT_PASTE As String = "EditPaste"
    Friend Const CMS_EDIT_PASTE_UNFORMATTED As String = "EditPasteUnformatted"
    Friend Const CMS_EDIT_DELETE As String = "EditDelete"

#End Region

#Region "Unsorted Groups"

    ''' <summary>
    ''' ALPHABET holds 26 letters, the same count as the 26 entries PopulateRomanNumberals writes
    ''' into arrRomanNumerals.
    ''' </summary>
    Friend Const ALPHABET As String = "abcdefghijklmnopqrstuvwxyz"
    Friend Const ROMAN_NUMERALS As String = "RomanNumerals"
    Friend Const ALPHABETIC As String = "Alphabetic"
    Friend Const NUMERIC As String = "Numeric"
    Friend Const UNSUPPORTED As String = "Unsupported"

    Friend Const MODE_ADD As String = "Add"
    Friend Const MODE_MAINTAIN As String = "Maintain"
    Friend Const MODE_MAINTAIN_FROM_OTHER_SOURCE As String = "Maintain Main Form"
    Friend Const MODE_ITUNES As String = "iTunes Music Library"
    Friend Const MODE_MP3_WMA As String = "MP3 / WMA"

    Friend Const RPT_ALBUM_BY_ARTIST As String = "Album by Artist"
    Friend Const RPT_ALBUM_WITH_MISSING_ARTWORK As String = "Album with Missing Artwork"
    Friend Const RPT_ALBUM_BY_ARTIST_DETAILED As String = "Album by Artist Detailed"
    Friend Const RPT_ALBUM_BY_ARTIST_THUMBNAIL As String = "Album by Artist Thumbnail"
    Friend Const RPT_ALBUM_COVER As String = "Album Cover"
    Friend Const RPT_ALBUM_VALUE As String = "Album Value"
    Friend Const RPT_ARTIST_BY_ARTIST_TYPE As String = "Artist by Artist Type"
    Friend Const RPT_DISCOGRPAHY As String = "Discography"
    Friend Const RPT_PURCHASES_BY_MERCHANT As String = "Purchases by Merchant"
    Friend Const RPT_PURCHASES_BY_YEAR As String = "Purchases by Year"
    Friend Const RPT_SONG_BY_COMPOSER As String = "Song by Composer"
    Friend Const RPT_STATISTICS As String = "Catalogue Statistics"
    Friend Const RPT_REDUNDANT_DATA As String = "Redundant Data"
    Friend Const RPT_WISHLIST As String = "Wishlist"
    Friend Const RPT_ARTIST_MEDIA_SUMMARY As String = "Artist Media Summary"
    Friend Const RPT_MERCHANT_MEDIA_SUMMARY As String = "Merchant Media Summary"

    ''' <summary>
    ''' Each pseudo-choice pairs a display string with a negative ID, so &lt;All&gt; goes with -1
    ''' and &lt;Top 8&gt; with -2.
    ''' </summary>
    Friend Const SELECTION_ALL As String = "<All>"
    Friend Const SELECTION_TOP_8 As String = "<Top 8>"
    Friend Const SELECTION_ALL_ID As Integer = -1
    Friend Const SELECTION_TOP_8_ID As Integer = -2

    Friend Const RPT_NO_DATA As String = "No_Report_Data"

    Friend Const PICTURE_MODE_DISC As String = "Disc"
    Friend Const PICTURE_MODE_ARTIST As String = "Artist"
    Friend Const PICTURE_MODE_ALBUM As String = "Album"
    Friend Const PICTURE_MODE_ALBUM_THUMBNAIL As String = "AlbumThumbnail"

    Friend Const NUMBER_LABEL_WIDTH As Int32 = 20
    Friend Const NUMBER_LABEL_HEIGHT As Int32 = 15

    Friend Const VIEW_PICTURE_RETURN As Int32 = 0
    Friend Const VIEW_PICTURE_NEXT As Int32 = 1
    Friend Const VIEW_PICTURE_PREVIOUS As Int32 = -1
    Friend Const SONG_TRACK_MAX_FIELD_LENGTH As Int16 = 255
    Friend Const MAINTAIN_GENERIC_SINGLE_FIELD_MAX_LENGTH As Int16 = 50
    Friend Const ALBUM_MAX_FIELD_LENGTH As Int16 = 100
#End Region

#End Region
    'imgTreeview Imagelist
    Friend imgTreeviewOriginal As ImageList = frmMain.imgTreeview
    ''' <summary>
    ''' Both lists are rebuilt as new ImageLists by LoadMediaTypesIntoImageList:
    ''' imgMediaTypesOriginal copies frmMain.imgMediaTypes at 16 by 16 before database images are
    ''' merged in, imgMediaTypesComboBox copies it at 12 by 12 afterwards. imgTreeviewOriginal above
    ''' refers to the same ImageList object as frmMain.imgTreeview, so images later added to that
    ''' list are also seen through it.
    ''' </summary>
    Friend imgMediaTypesOriginal As ImageList
    Friend imgMediaTypesComboBox As ImageList

    Friend arrItunesAlbumID() As Integer
    Friend strReportSelected As String

    'VARIABLES
    Friend blnDatabaseUpdateProcess As Boolean

    Friend intImportMusicDiscID As Integer
    Friend intImportMusicAlbumID As Integer
    Friend intImportMusicArtistID As Integer

    Friend Const PROGRESS_MODE_CATALOGUE_ALBUMS As String = "CatalogueAlbums"
    Friend Const PROGRESS_MODE_EXPORT_ALBUMS As String = "ExportAlbums"
    Friend Const PROGRESS_MODE_CREATE_REPORT As String = "CreateReport"

    Friend Const PROGRESS_MODE_BACKUP_DATABASE As String = "BackupCatalogue"
    Friend Const PROGRESS_MODE_COMPACT_DATABASE As String = "CompactCatalogue"
    Friend Const PROGRESS_MODE_LOAD_MP3_FOLDER As String = "LoadMP3Folder"
    Friend Const PROGRESS_MODE_LOAD_ITUNES_LIBRARY As String = "LoadiTunesLibrary"
    Friend Const PROGRESS_MODE_UPDATE As String = "Update"
    Friend Const PROGRESS_MODE_UPDATE_FROM_FILE As String = "Update From File"
    Friend Const PROGRESS_MODE_INSTALL_CRYSTAL_REPORTS As String = "Install Crystal Reports"

    ''' <summary>
    ''' Separator used when InitialDirectoryControl builds strUpdateDirectory.
    ''' </summary>
    Friend Const DIR_SPLIT_CHAR As String = "\"

    ''' <summary>
    ''' Column names used in recordset lookups here: FIELD_NAME by ShowTrackArtists and the media
    ''' type loader, FIELD_SORT_NAME by CreateArtistDirectories.
    ''' </summary>
    Friend Const FIELD_NAME As String = "Name"
    Friend Const FIELD_SORT_NAME As String = "SortName"
    Friend Const FIELD_DISPLAY_NAME As String = "DisplayName"

    Friend arrChosenID() As Integer

    ' Font used for application
    Friend fntNormalSize As Font = modFonts.TahomaFontSize8
    Friend fntMediumSize As Font = modFonts.TahomaFontSize10
    Friend fntLargeSize As Font = modFonts.TahomaFontSize14
    Friend fntDataGridTick As Font = modFonts.MarlettFontSize9
    Friend fntTextTick As Font = modFonts.MarlettFontSize10

    ''' <summary>
    ''' Filled by LoadColourScheme from the selected scheme row; until it runs, or when no row
    ''' matches, these keep the default Color value.
    ''' </summary>
    Friend clrHighlight As Color
    Friend clrFormBackground As Color
    Friend clrSplitter As Color
    Friend clrAlternateRow As Color
    Friend clrRow As Color
    Friend clrText As Color
    Friend clrFrameText As Color
    Friend clrControlBack As Color
    Friend clrControlBorder As Color
    ''' <summary>
    ''' The splash colour is fixed here and is not read from a colour scheme.
    ''' </summary>
    Friend clrSplashForm As Color = Color.FromArgb(250, 250, 250)

    '-----------------
    'DATA VIEWER FORM
    '-----------------
    Friend blnDataGridClear As Boolean = False
    Friend blnDataGridFormatting As Boolean = False
    Friend blnDataGridReset As Boolean = False
    Friend strSortedField As String = ""

    '------------------------------
    'MODIFY EXISTING SONG FORM
    '------------------------------
    Friend strMaintainSongMode As String = ""

    '------------------------------
    'MODIFY EXISTING ARTIST FORM
    '------------------------------
    Friend strMaintainArtistMode As String = ""

    '------------------------------
    'MODIFY EXISTING ALBUM FORM
    '------------------------------
    Friend strMaintainAlbumMode As String = ""

    Friend strMaintainDiscographyAlbumMode As String = ""

    '------------------------------
    'MODIFY EXISTING Wishlist FORM
    '------------------------------
    Friend strMaintainWishlistAlbumMode As String = ""

    '----------------------------
    'MODIFY EXISTING TRACK FORM
    '----------------------------
    Friend strMaintainTrackMode As String = ""


    '----------------------
    ' SELECT LOOKUP DATA FORM
    '----------------------
    Friend strComposers As String = ""
    Friend blnTrackTextButton As Boolean = False
    Friend blnSelectArtistOkButton As Boolean = False
    Friend blnSelectLookupDataOkButton As Boolean = False
    Friend blnSelectSongOkButton As Boolean = False
    Friend blnTrackAdded As Boolean = False
    Friend blnAddTrackForSongProcess As Boolean = False
    Friend blnMaintainAlbumSelectArtist As Boolean = False
    Friend blnAddComposerToSong As Boolean = False

    Friend blnMaintainDiscSource As Boolean = False

    '---------------
    ' JET DATABASE
    '---------------
    Friend mCN As New ADODB.Connection
    ''' <summary>
    ''' Main sets strProvider to the Jet 4.0 OLE DB provider and builds strDataSource by joining
    ''' strDataBaseDirectory and strDatabaseName with nothing in between, so the directory value
    ''' must end with a path separator.
    ''' </summary>
    Friend strProvider As String = ""
    Friend strDataSource As String = ""

    Friend strSQl As String = ""
    Friend strDataEnvironmentConnection As String = ""

    Friend strDataBaseDirectory As String = ""
    Friend strDatabaseName As String = ""

    '---------------------------
    ' Applicaton Directories
    '---------------------------
    Friend strDefaultDir As String = ""             ' Application directory
    Friend strUpdateDirectory As String = ""    ' JB Update directory.
    Friend strUpdateFileFromDirectoy As String = ""     ' Directory to update database from


    Friend arrRomanNumerals(25) As String


    '---------------------------
    '   MAINTAIN GENERIC ITEMS
    '---------------------------
    Friend strSelectGenericMode As String = ""

    '---------------------------
    '   MAINTAIN SONG
    '---------------------------
    Friend strMaintainSongLyricsMode As String = ""

    '---------------------------
    '   MAINTAIN ALBUM
    '---------------------------
    Friend strCatalogueAlbumMode As String = ""
    Friend blnCatalgoueAlbumChanged As Boolean = False

    '---------------------------
    '   Main Screen Display
    '---------------------------
    Friend blnMainScreenDisplay As Boolean = True

    '---------------------------
    '   MAINTAIN PICTURE
    '---------------------------
    Friend strMaintainPictureMode As String = ""

    '---------------------------
    '   MAINTAIN PICTURE CAPTION
    '---------------------------
    Friend strMaintainPictureCaptionMode As String = ""
    Friend blnDefaultPictureChanged As Boolean = False

    '-------------
    ' Configure Update FORM
    '------------
    Friend blnUpdateSuccesful As Boolean = False

    '-------------------------
    ' Music Playlist Details
    '--------------------------
    Friend arrMusicPlaylistDetails As New ArrayList

    '-------------------------
    ' PROGRESS BAR
    '--------------------------
    Friend strProgressMode As String = ""
    Friend blnProgressCancelled As Boolean = False

    '-----------------------
    ' EXPORT ALBUMS
    '-----------------------
    Friend strCatalogueAlbumsFileLocation As String = ""

    Friend arrExportAlbumID As New ArrayList


    '---------------
    ' SELECT ALBUM
    '----------------
    Friend BorderSize As Integer = 0

    '----------------
    ' Populate Maintain Album from Subform
    '----------------
    Friend strSelectAlbumInitialFilter As String = ""
    Friend strSelectAlbumInitialArtistFilter As String = ""

    Friend blnProgramClosing As Boolean = False

    Friend strErrorDetails As String = ""

    'VARIABLES FROM OTHER FORMS
    Friend strCatalogueMode As String = ""   ' From Splash Form
    ''' <summary>
    ''' Compared against strCatalogueMode in NoCatalogueFound; any other value, including the
    ''' initial empty string, makes it return without doing anything.
    ''' </summary>
    Friend CATALOGUE_OPEN As String = "CatalogueOpen"
    Friend CATALOGUE_NEW As String = "CatalogueNew"
    Friend CATALOGUE_EXIT As String = "CatalogueExit"

    '-----------------
    ' CLASS VARIABLES
    '-----------------
    Friend clsSelectedDisc As New clsDisc
    ''' <summary>
    ''' Shared selected-record objects, created when the module is first used; FormatAlbumArtist
    ''' writes artist and role IDs into clsSelectedAlbum, and clsReferenceData supplies the colour
    ''' scheme name and image directory read here.
    ''' </summary>
    Friend clsSelectedDiscography As New clsDiscography
    Friend clsReferenceData As New clsReference
    Friend clsSelectedWishlist As New clsWishlist
    Friend clsSelectedSong As New clsSong
    Friend clsSelectedArtist As New clsArtist
    Friend clsSelectedAlbum As New clsAlbum


#Region "VARIABLES"

    ''' <summary>
    ''' Set by Main when it has just created the database and passed to OpenDatabaseAndPopulateRS,
    ''' whose parameter of the same name hides this field inside that function.
    ''' </summary>
    Private blnDataBaseCreated As Boolean = False

    Friend intCtrlSelectedRow As Integer = 0
    Friend strDatabaseResult As String = ""

    Friend updateDetails As New clsUpdateDetails
    Friend updateAlbumDetails As New clsUpdateDetails
    Friend updateSongDetails As New clsUpdateDetails

    Friend Const ENCRYPTION_ASCII_START_CHAR As Int16 = 65
    Friend Const ENCRYPTION_ASCII_NO_CHARS_USED As Int16 = 26

    Friend arrCDDrives As New ArrayList
    Friend intSelectedCDDrive As Integer = 0

    Friend strImportType As String = ""
    Friend strImportDirectory As String = ""
    Friend strImportMusicFormat As String = ""

    Friend strMergeGenericType As String
    Friend strSelectGenericType As String
    '
    ' Selected Item from Select Generic Item Form Variables
    '
    Friend intSelectedItemID As Integer
    Friend strSelectedItemName As String
    Friend Const NO_DATA_ENTERED_NUMERIC As Integer = -1
    Friend intImportImageNoDigits As Integer = 0
#End Region

#Region "Structures"

    ''' <summary>
    ''' Working copy of one track record; TrackNo is text, and CalculateTrackNumber sets it blank
    ''' when the next number would exceed 99. Being a structure, it is copied field by field on
    ''' assignment, but the two ID arrays inside stay shared between the copies.
    ''' </summary>
    Friend Structure TrackType
        ''' <summary>
        ''' Track ID
        ''' </summary>
        ''' <remarks></remarks>
        Friend ID As Integer
        Friend Name As String
        ''' <summary>
        ''' Album that track belongs to
        ''' </summary>
        ''' <remarks></remarks>
        Friend FK_AlbumID As Integer
        ''' <summary>
        ''' Disc that track belongs to
        ''' </summary>
        ''' <remarks></remarks>
        Friend FK_DiscID As Integer
        ''' <summary>
        ''' Song that track is associated with
        ''' </summary>
        ''' <remarks></remarks>
        Friend FK_SongID As Integer
        ''' <summary>
        ''' TrackNo and TrackSubNo together number the track, e.g. 3 and B; Sequence orders
        ''' top-level tracks on a disc and MultiTrackSequence numbers the parts within one Sequence,
        ''' with 0 as the first part.
        ''' </summary>
        Friend TrackNo As String
        Friend TrackSubNo As String
        Friend Sequence As Int16
        Friend MultiTrackSequence As Int16
        Friend Length As Double
        Friend Notes As String
        Friend Live As Boolean
        Friend Remastered As Boolean
        Friend Mono As Boolean
        Friend BonusTrack As Boolean
        Friend Hidden As Boolean
        Friend Instrumental As Boolean
        Friend Extended As Boolean
        Friend Remix As Boolean
        Friend SingleTrack As Boolean
        Friend Acoustic As Boolean
        Friend Demo As Boolean
        Friend Video As Boolean
        Friend arrArtistID() As Integer
        Friend arrArtistRoleID() As Integer
        Friend MediaDirectory As String
        Friend MediaFilename As String
    End Structure

    ''' <summary>
    ''' The one track being worked on; CalculateTrackNumber, CalculateMultiTrackSequence and
    ''' FormatTrackArtist write into it, and ShowTrackArtists reads its ID and FK_AlbumID.
    ''' </summary>
    Friend SelectedTrack As TrackType

    ''' <summary>
    ''' NodeType: Friend structure holding the the Database IDs and variables of the selected node
    ''' </summary>
    ''' <remarks>Structure based on strNodetype_Information
    ''' </remarks>
    Friend Structure NodeType
        Friend ArtistID As Integer
        Friend AlbumID As Integer
        Friend DiscID As Integer
        Friend TrackID As Integer
        Friend SongID As Integer
        Friend MediaID As Integer
        Friend ArtistTypeID As Integer
        Friend ComposerID As Integer
        Friend MediaTypeID As Integer
        Friend Selected As String
        Friend Key As String
        Friend PrevAlbumID As Integer
        Friend Rating As Integer
        Friend GenreID As Integer
        Friend MerchantID As Integer
        Friend PurchaseYear As String
        Friend CountryID As Integer
        Friend RecordLabelID As Integer
        Friend PackagingID As Integer
        Friend ReleaseYear As String
        Friend WishlistArtistSortName As String
    End Structure


    Friend SelectedNode As NodeType

    Friend Structure SelectedPictureType
        Friend Caption As String
        Friend Notes As String
    End Structure

    Friend SelectedPicture As SelectedPictureType
    Friend FullSizePicture As String

    Friend Structure ReferencesToLoadType
        Friend RebuildViewMenu As Boolean
        Friend PopulateTreeview As Boolean
        Friend MainScreenDisplay As Boolean
        Friend RestartRequired As Boolean
        Friend SetThumbnailPanelsScrollbarStatus As Boolean
        Friend LoadImageDirectory As Boolean
        Friend LoadMusicDirectory As Boolean
        Friend DisplayToolbars As Boolean
        Friend PictureThumbnailSuffix As Integer
        Friend LoadSongSettings As Boolean
        Friend LoadTrackSettings As Boolean
        Friend LoadReportSettings As Boolean
        Friend LoadImportImageSettings As Boolean
        Friend ReloadColourScheme As Boolean
        Friend PopulateTreeviewMenu As Boolean
        Friend LoadImageSettings As Boolean
        Friend LoadImportMusicSettings As Boolean
        Friend LoadMusicPlayerSettings As Boolean
        Friend LoadMergeComposer As Boolean
        Friend LoadExportSettings As Boolean
        Friend LoadItunes As Boolean
        Friend LoadDatabaseSettings As Boolean
        Friend LoadImportLogSettings As Boolean
    End Structure

    Friend ReferencesToLoad As ReferencesToLoadType


#End Region

    Friend Const DATABASE_RESULT_OPENED As String = "DatabaseOpened"
    Friend Const DATABASE_RESULT_RELOAD As String = "DatabaseReload"
    Friend Const DATABASE_RESULT_DO_NOTHING As String = "DatabaseDoNothing"

    Friend arrImportImageKey() As String

    Friend Const LYRICS_IMPORT_SONG_ALL As String = "Import Lyrics For All Songs"
    Friend Const LYRICS_IMPORT_SONG As String = "Import Lyrics For Song"
    Friend Const LYRICS_IMPORT_ALBUM As String = "Import Lyrics For Album"
    Friend Const LYRICS_IMPORT_ARTIST As String = "Import Lyrics For Artist"

    Friend Const MUSIC_IMPORT As String = "Import Music"
    Friend Const MUSIC_IMPORT_DISC As String = "Import Music For Disc"
    Friend Const MUSIC_IMPORT_ALBUM As String = "Import Music For Album"
    Friend Const MUSIC_IMPORT_ARTIST As String = "Import Music For Artist"

    Friend Const IMAGES_IMPORT As String = "Import Images"

    ''' <summary>
    ''' Chooses between recovery and shutdown by the Err.Number that VB sets when a Catch block
    ''' takes the exception: one specific code leads to the repair-and-restart prompt, and every
    ''' other code, including 0, goes straight to FatalError. The Catch blocks throughout this
    ''' module call it.
    ''' </summary>
    Friend Sub ErrorProcess(ByVal ex As Exception)

        Select Case Err.Number
            Case -2147467259

                RecoverFromFatalError(ex)

            Case Else

                FatalError(ex)

        End Select

    End Sub

    ''' <summary>
    ''' Asks whether to repair and restart. On Yes it closes the recordsets and the database,
    ''' ignoring any failure there so the compact still runs, then calls CompactJetDatabase on the
    ''' current catalogue and restarts the application; on No it falls through to FatalError, which
    ''' ends the process.
    ''' </summary>
    Private Sub RecoverFromFatalError(ByVal ex As Exception)
        Dim strResult As String = ""
        strResult = DisplayMessagebox("Fatal Error", "A Fatal error has occured." & vbCrLf & _
                                       "Attempt to repair and restart JB Music Catalgoue?", _
                                        MsgBoxStyle.YesNo)

        ' DisplayMessagebox returns the button as text, and VB converts it when comparing it with
        ' MsgBoxResult.Yes.
        If strResult = MsgBoxResult.Yes Then
            Try
                CloseAllRecordSet()
                CloseDatabase()
            Catch
            End Try
            CompactJetDatabase(strDataBaseDirectory, strDatabaseName, True)
            Application.Restart()

        Else
            FatalError(ex)

        End If

    End Sub

    ''' <summary>
    ''' Builds strErrorDetails from the exception's message, source and stack trace and opens
    ''' frmError, but only while blnProgramClosing is False, so no error window appears during
    ''' shutdown. In both cases the End statement then stops the process at once, so code after a
    ''' call to FatalError never runs.
    ''' </summary>
    Private Sub FatalError(ByVal ex As Exception)

        If Not blnProgramClosing Then

            strErrorDetails = "Message : " + ex.Message + vbCrLf & _
                              "Source  : " + ex.Source + vbCrLf & _
                              "Trace   : " + ex.StackTrace

            OpenForm(frmError)

        End If

        End

    End Sub

    ''' <summary>
    ''' Sets the application and update directories and makes sure the Catalogue, Export, Images,
    ''' Music and Logs folders exist under the application folder. CreateDir reports its own
    ''' failures with a message box rather than throwing, so one failed folder does not stop the
    ''' remaining ones from being tried.
    ''' </summary>
    Friend Sub InitialDirectoryControl()

        Try

            strDefaultDir = Trim(My.Application.Info.DirectoryPath)
            ' The update folder sits under the user's temporary directory; it is only named here,
            ' not created.
            strUpdateDirectory = Trim(My.Computer.FileSystem.SpecialDirectories.Temp & DIR_SPLIT_CHAR & "JBUpdate")

#Region "DIRECTORY CONSTANTS LOADED"
            CreateDir(strDefaultDir & "\Catalogue\")
            CreateDir(strDefaultDir & "\Export\")
            CreateDir(strDefaultDir & "\Images\")
            CreateDir(strDefaultDir & "\Music\")
            CreateDir(strDefaultDir & "\Logs\")
#End Region

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Locates, optionally creates, and opens the catalogue and loads its recordsets, returning
    ''' True only when the database opened and CheckVersion accepted it. With
    ''' blnAlreadyKnowDatabaseLocation False the location comes from saved settings; with True the
    ''' caller must already have set strDataBaseDirectory and strDatabaseName. Failures hand over to
    ''' NoCatalogueFound, which shows the catalogue dialog, and Main then returns False.
    ''' </summary>
    Friend Function Main(ByVal blnAlreadyKnowDatabaseLocation As Boolean, ByVal blnCreateDatabase As Boolean) As Boolean

        Try
            ' Reset on every call so a database created by an earlier call is not treated as new.
            blnDataBaseCreated = False
            Dim blnResult As Boolean

            strProvider = "Microsoft.JET.OLEDB.4.0"

            If blnAlreadyKnowDatabaseLocation = False Then

                ' If Database folder is not stored in settings, or the directory or the database is not found
                If Len(My.Settings.DatabaseDirectory) = 0 _
                Or Not System.IO.Directory.Exists(My.Settings.DatabaseDirectory) _
                Or Len(My.Settings.DatabaseName) = 0 _
                Or Not System.IO.File.Exists(My.Settings.DatabaseDirectory & My.Settings.DatabaseName) Then

                    ' if no database is found in the search directory, go to the Maintain Catalogue form

                    NoCatalogueFound()

                    ' After NoCatalogueFound returns, whatever location it left in the module
                    ' fields is saved to settings for the next start, and Main exits returning
                    ' False without opening anything itself.
                    My.Settings.DatabaseDirectory = strDataBaseDirectory
                    My.Settings.DatabaseName = strDatabaseName
                    Exit Function

                Else

                    ' The saved location passed every check above, so it becomes the working
                    ' location.
                    strDataBaseDirectory = My.Settings.DatabaseDirectory
                    strDatabaseName = My.Settings.DatabaseName

                End If

            End If

            ' Joined directly, e.g. C:\Catalogue\ plus Music.mdb gives C:\Catalogue\Music.mdb,
            ' which matches the way the settings check above joins the two values.
            strDataSource = strDataBaseDirectory & strDatabaseName


            ' CreateDatabase in modMaintainDatabaseVersion builds the file first, and
            ' blnDataBaseCreated then tells the version check that the database is new.
            If blnCreateDatabase Then
                modMaintainDatabaseVersion.CreateDatabase(strProvider, strDataBaseDirectory, strDataSource)
                blnDataBaseCreated = True
            End If

            blnResult = OpenDatabaseAndPopulateRS(blnDataBaseCreated)

            If Not blnResult Then
                NoCatalogueFound()
                Return False
            End If

            Return True


        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function

    ''' <summary>
    ''' Opens the database, asks CheckVersion whether it is usable, passing whether it was just
    ''' created, and only then loads the recordsets with populateRS. The CheckVersion result is
    ''' returned, so Main can tell a rejected catalogue from an opened one.
    ''' </summary>
    Private Function OpenDatabaseAndPopulateRS(ByVal blnDataBaseCreated As Boolean) As Boolean

        Try

            Dim blnResult As Boolean = False

            OpenDatabase(True)
            blnResult = CheckVersion(blnDataBaseCreated)

            If blnResult Then
                populateRS()
            End If

            Return blnResult

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function
    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a quoted filter or SQL literal, e.g.
    ''' Rock 'n' Roll becomes Rock ''n'' Roll; LoadColourScheme uses it for the scheme name. The
    ''' argument is passed by reference but left unchanged.
    ''' </summary>
    Friend Function FormatApostrophe(ByRef Name As String) As String
        FormatApostrophe = Replace(Name, "'", "''")
    End Function

    ''' <summary>
    ''' e.g. Artist_Type becomes Artist Type.
    ''' </summary>
    Friend Function ReplaceUnderscore(ByVal Field As String) As String
        ' Underscore (_) character breaks up the text.
        ReplaceUnderscore = Replace(Field, "_", " ")
    End Function
    ''' <summary>
    ''' Works out Sequence, TrackNo and TrackSubNo for a track added to the end of the given disc
    ''' and stores them in SelectedTrack. Only first parts of tracks (MultiTrackSequence 0) are
    ''' considered; the new Sequence is one past the last, and the number continues from the last
    ''' numbered track, stepping a sub number A, a or i to B, b or ii instead of moving to the next
    ''' number. An empty disc gets Sequence 1 and track 1.
    ''' </summary>
    Friend Sub CalculateTrackNumber(ByVal DiscID As Integer)

        Try

            rsTrack.Filter = "FK_DiscID = " & CStr(DiscID) & _
                             " and MultiTrackSequence = 0"
            ' Sorting by Sequence lets MoveLast land on the highest top-level track.
            rsTrack.Sort = "Sequence, MultiTrackSequence"

            If rsTrack.RecordCount > 0 Then
                rsTrack.MoveLast()
                SelectedTrack.Sequence = rsTrack.Fields("Sequence").Value + 1
                SelectedTrack.MultiTrackSequence = 0
                SelectedTrack.TrackNo = ""
                SelectedTrack.TrackSubNo = ""
                ' Walks backwards past tracks with no number; e.g. a last numbered track 7
                ' followed by two unnumbered tracks still gives TrackNo 8. If no track has a
                ' number the loop runs off the start and TrackNo stays 1.
                Do Until rsTrack.BOF
                    If rsTrack.Fields("TrackNo").Value > "" Then
                        ' A split track continues with its next sub number: 5A gives 5B, 5a gives
                        ' 5b and 5i gives 5ii; any other sub number, including B, moves to the
                        ' next whole number, so 5B gives 6.
                        If rsTrack.Fields("TrackSubNo").Value = "A" Then
                            SelectedTrack.TrackNo = rsTrack.Fields("TrackNo").Value
                            SelectedTrack.TrackSubNo = "B"
                        ElseIf rsTrack.Fields("TrackSubNo").Value = "a" Then
                            SelectedTrack.TrackNo = rsTrack.Fields("TrackNo").Value
                            SelectedTrack.TrackSubNo = "b"
                        ElseIf rsTrack.Fields("TrackSubNo").Value = "i" Then
                            SelectedTrack.TrackNo = rsTrack.Fields("TrackNo").Value
                            SelectedTrack.TrackSubNo = "ii"
                        Else
                            ' TrackNo is text, so VB converts it to a number for the addition,
                            ' e.g. 12 becomes 13.
                            SelectedTrack.TrackNo = rsTrack.Fields("TrackNo").Value + 1
                        End If
                        Exit Do
                    Else
                        SelectedTrack.TrackNo = 1
                        rsTrack.MovePrevious()
                    End If
                Loop
            Else
                SelectedTrack.Sequence = 1
                SelectedTrack.TrackNo = 1
            End If

            ' Numbers beyond 99 are blanked, in line with the two-character
            ' TRACK_NUMBER_MAX_LENGTH.
            If SelectedTrack.TrackNo > 99 Then
                SelectedTrack.TrackNo = ""
            End If
            ' Clearing the filter restores the full track set for other users of rsTrack; the Sort
            ' set above stays in place.
            rsTrack.Filter = ADODB.FilterGroupEnum.adFilterNone

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Gives SelectedTrack the next part number within one top-level Sequence of a disc: one past
    ''' the highest existing MultiTrackSequence, or 0 when that Sequence has no rows yet. E.g. parts
    ''' 0 and 1 at Sequence 4 give 2, so the new part follows them.
    ''' </summary>
    Friend Sub CalculateMultiTrackSequence(ByVal DiscId As Integer, ByVal Sequence As Integer)

        Try

            rsTrack.Filter = "FK_DiscID = " & CStr(DiscId) & " and Sequence = " & CStr(Sequence)
            rsTrack.Sort = "Sequence, MultiTrackSequence"

            If rsTrack.RecordCount > 0 Then  ' If Disc has at least 1 TRACK

                rsTrack.MoveLast()
                SelectedTrack.MultiTrackSequence = rsTrack.Fields("MultiTrackSequence").Value + 1

            Else

                SelectedTrack.MultiTrackSequence = 0

            End If
            rsTrack.Filter = ADODB.FilterGroupEnum.adFilterNone

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the album's artist credit from its rsAlbumArtist rows in Sequence order, reading
    ''' names from rsArtist in the OutputField column, and records each artist ID, plus the role ID
    ''' where a role is set, into clsSelectedAlbum by position. Role IDs stay 0 for artists without
    ''' a role because ReDim fills the new arrays with zeros. An album with no artists gives an
    ''' empty string and zero-length arrays.
    ''' </summary>
    Friend Function FormatAlbumArtist(ByVal AlbumID As Integer, ByVal OutputField As String) As String

        Try

            Dim strName As String = ""
            Dim intRecords As Integer = 0
            FormatAlbumArtist = ""

            rsAlbumArtist.Filter = "FK_Albumid = " & CStr(AlbumID)
            rsAlbumArtist.Sort = "Sequence"

            ReDim clsSelectedAlbum.arrArtistID(rsAlbumArtist.RecordCount - 1)
            ReDim clsSelectedAlbum.arrArtistRoleID(rsAlbumArtist.RecordCount - 1)

            Do Until rsAlbumArtist.EOF

                ' rsArtist is filtered down to the single matching row, so its fields read that
                ' artist without a search loop.
                rsArtist.Filter = "id = " & rsAlbumArtist.Fields("FK_ArtistID").Value


                clsSelectedAlbum.arrArtistID(intRecords) = rsArtist.Fields("ID").Value

                ' Role 0 means no role: the artist's name is taken alone and replaces the text
                ' built so far. With a role, the role's AlternateName goes before the name; when
                ' text already exists nothing is added before AlternateName, so its own spacing
                ' separates the names, e.g. A, then AlternateName " and" with B, gives "A and B".
                If rsAlbumArtist.Fields("FK_ArtistRoleID").Value = 0 Then

                    strName = rsArtist.Fields(OutputField).Value

                Else    ' check if album artist contains a role ("Performed"/"Conducted" etc.) If so, include the Alternate Name before the artist name

                    rsArtistRole.Filter = "Id = " & rsAlbumArtist.Fields("Fk_ArtistRoleID").Value
                    clsSelectedAlbum.arrArtistRoleID(intRecords) = rsArtistRole.Fields("ID").Value

                    If Len(Trim(strName)) > 0 Then

                        strName = strName & rsArtistRole.Fields("AlternateName").Value & " " & rsArtist.Fields(OutputField).Value

                    Else

                        strName = Trim(rsArtistRole.Fields("AlternateName").Value) & " " & rsArtist.Fields(OutputField).Value

                    End If

                End If
                rsAlbumArtist.MoveNext()
                intRecords = intRecords + 1
            Loop

            ' All three filters are cleared so rsArtist, rsArtistRole and rsAlbumArtist show every
            ' row to the next caller.
            rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsArtistRole.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsAlbumArtist.Filter = ADODB.FilterGroupEnum.adFilterNone


            Return strName

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function

    ''' <summary>
    ''' Applies the same credit-building rules as FormatAlbumArtist to the rsDiscographyArtist rows
    ''' of one discography entry, but stores no IDs; only the formatted text comes back.
    ''' </summary>
    Friend Function FormatDiscographyArtist(ByVal DiscographyID As Integer, ByVal OutputField As String) As String

        Try

            Dim strName As String = ""
            Dim intRecords As Integer = 0
            FormatDiscographyArtist = ""

            rsDiscographyArtist.Filter = "FK_DiscographyID = " & CStr(DiscographyID)
            rsDiscographyArtist.Sort = "Sequence"

            Do Until rsDiscographyArtist.EOF

                rsArtist.Filter = "id = " & rsDiscographyArtist.Fields("FK_ArtistID").Value

                If rsDiscographyArtist.Fields("FK_ArtistRoleID").Value = 0 Then
                    strName = rsArtist.Fields(OutputField).Value
                Else    ' check if album artist contains a role ("Performed"/"Conducted" etc.) If so, include the Alternate Name before the artist name
                    rsArtistRole.Filter = "Id = " & rsDiscographyArtist.Fields("Fk_ArtistRoleID").Value
                    If Len(Trim(strName)) > 0 Then
                        strName = strName & rsArtistRole.Fields("AlternateName").Value & " " & rsArtist.Fields(OutputField).Value
                    Else
                        strName = Trim(rsArtistRole.Fields("AlternateName").Value) & " " & rsArtist.Fields(OutputField).Value
                    End If

                End If
                rsDiscographyArtist.MoveNext()
                intRecords = intRecords + 1
            Loop

            rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsArtistRole.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsDiscographyArtist.Filter = ADODB.FilterGroupEnum.adFilterNone

            Return strName

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function
    ''' <summary>
    ''' Applies the same credit-building rules as FormatDiscographyArtist to the rsWishlistArtist
    ''' rows of one wishlist entry and returns only the text.
    ''' </summary>
    Friend Function FormatWishlistArtist(ByVal WishlistID As Integer, ByVal OutputField As String) As String

        Try

            Dim strName As String = ""
            Dim intRecords As Integer = 0
            FormatWishlistArtist = ""

            rsWishlistArtist.Filter = "FK_WishlistID = " & CStr(WishlistID)
            rsWishlistArtist.Sort = "Sequence"

            Do Until rsWishlistArtist.EOF

                rsArtist.Filter = "id = " & rsWishlistArtist.Fields("FK_ArtistID").Value

                If rsWishlistArtist.Fields("FK_ArtistRoleID").Value = 0 Then
                    strName = rsArtist.Fields(OutputField).Value
                Else    ' check if album artist contains a role ("Performed"/"Conducted" etc.) If so, include the Alternate Name before the artist name
                    rsArtistRole.Filter = "Id = " & rsWishlistArtist.Fields("Fk_ArtistRoleID").Value
                    If Len(Trim(strName)) > 0 Then
                        strName = strName & rsArtistRole.Fields("AlternateName").Value & " " & rsArtist.Fields(OutputField).Value
                    Else
                        strName = Trim(rsArtistRole.Fields("AlternateName").Value) & " " & rsArtist.Fields(OutputField).Value
                    End If

                End If
                rsWishlistArtist.MoveNext()
                intRecords = intRecords + 1
            Loop

            rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsArtistRole.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsWishlistArtist.Filter = ADODB.FilterGroupEnum.adFilterNone

            Return strName

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function

    ''' <summary>
    ''' Builds the artist credit for one track from rsTrackArtist in Sequence order and records
    ''' artist and role IDs into SelectedTrack by position. The first artist starts the text, with
    ''' its role's trimmed AlternateName in front when it has a role. A second artist whose role ID
    ''' is above 1 is either appended after the first (ShowLeadingArtist True) or replaces the text
    ''' so only it and its role remain (False); every other later artist is appended after its
    ''' role's AlternateName.
    ''' </summary>
    Friend Function FormatTrackArtist(ByVal TrackID As Integer, ByVal OutputField As String, ByVal ShowLeadingArtist As Boolean) As String

        Try

            Dim strResult As String = ""
            Dim intRecords As Integer = 0
            FormatTrackArtist = ""

            rsTrackArtist.Filter = "FK_TrackID = " & CStr(TrackID)
            rsTrackArtist.Sort = "Sequence"

            ' A track with no artists gives ReDim an upper bound of -1, which makes zero-length
            ' arrays rather than failing.
            ReDim SelectedTrack.arrArtistID(rsTrackArtist.RecordCount - 1)
            ReDim SelectedTrack.arrArtistRoleID(rsTrackArtist.RecordCount - 1)

            Do Until rsTrackArtist.EOF

                rsArtist.Filter = "id = " & rsTrackArtist.Fields("FK_ArtistID").Value
                SelectedTrack.arrArtistID(intRecords) = rsArtist.Fields("ID").Value

                ' An empty result means this is the first artist, or the artists so far had empty
                ' names.
                If strResult = "" Then
                    If rsTrackArtist.Fields("FK_ArtistRoleID").Value = 0 Then
                        strResult = rsArtist.Fields(OutputField).Value
                    Else
                        rsArtistRole.Filter = "ID = " & rsTrackArtist.Fields("FK_ArtistRoleID").Value
                        SelectedTrack.arrArtistRoleID(intRecords) = rsArtistRole.Fields("ID").Value
                        strResult = Trim(rsArtistRole.Fields("AlternateName").Value) & " " & rsArtist.Fields(OutputField).Value
                    End If
                Else
                    ' Example with first artist A and a second artist B whose role AlternateName
                    ' is " with": ShowLeadingArtist True gives "A with B", False gives "with B"
                    ' because the role text is trimmed there.
                    If intRecords = 1 And rsTrackArtist.Fields("FK_ArtistRoleID").Value > 1 Then     ' check if item is Artist TYPE
                        If ShowLeadingArtist Then
                            rsArtistRole.Filter = "ID = " & rsTrackArtist.Fields("FK_ArtistRoleID").Value
                            SelectedTrack.arrArtistRoleID(intRecords) = rsArtistRole.Fields("ID").Value
                            strResult = RTrim(strResult) & rsArtistRole.Fields("AlternateName").Value & " " & rsArtist.Fields(OutputField).Value
                        Else
                            rsArtistRole.Filter = "ID = " & rsTrackArtist.Fields("FK_ArtistRoleID").Value
                            SelectedTrack.arrArtistRoleID(intRecords) = rsArtistRole.Fields("ID").Value
                            strResult = Trim(rsArtistRole.Fields("AlternateName").Value) & " " & rsArtist.Fields(OutputField).Value
                        End If
                    Else   'album artist
                        rsArtistRole.Filter = "ID = " & rsTrackArtist.Fields("FK_ArtistRoleID").Value
                        SelectedTrack.arrArtistRoleID(intRecords) = rsArtistRole.Fields("ID").Value
                        ' RTrim drops trailing spaces from the text so far, so the spacing before
                        ' the next artist comes only from the role's AlternateName.
                        strResult = RTrim(strResult) & rsArtistRole.Fields("AlternateName").Value & " " & rsArtist.Fields(OutputField).Value

                    End If
                End If
                rsTrackArtist.MoveNext()
                intRecords = intRecords + 1

            Loop

            rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsArtistRole.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsTrackArtist.Filter = ADODB.FilterGroupEnum.adFilterNone


            Return strResult


        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function
    ''' <summary>
    ''' Returns only the part of a track's credit that differs from its album's credit, or an empty
    ''' string when the track lists the same artists in the same order. rsCurrentAlbumArtists must
    ''' already be filtered to the album and ordered by Sequence, because it is compared row by row
    ''' with the track's artists; this function moves its cursor. When the album has more artists
    ''' than the track, the whole credit from FormatTrackArtist is returned instead.
    ''' </summary>
    Friend Function GetDiiferentTrackArtists(ByVal TrackID As Integer, ByVal rsCurrentAlbumArtists As ADODB.Recordset, ByVal OutputField As String) As String

        Try

            Dim strArtists As String = ""
            Dim intRecordPosition As Integer
            Dim lstrUpdateRequired As String
            Dim lblnUpdateRequired As Boolean

            GetDiiferentTrackArtists = ""
            strArtists = ""
            intRecordPosition = 0
            lstrUpdateRequired = False
            lblnUpdateRequired = False

            rsTrackArtist.Filter = "FK_TrackID = " & CStr(TrackID)
            rsTrackArtist.Sort = "Sequence"

            ' MoveFirst is skipped on an empty recordset, where ADO would raise an error.
            If rsCurrentAlbumArtists.RecordCount > 0 Then
                rsCurrentAlbumArtists.MoveFirst()
            End If

            If lstrUpdateRequired Or (rsCurrentAlbumArtists.RecordCount) > (rsTrackArtist.RecordCount) Then
                '--------------------------------------------------------------
                ' There are more Album Artists than Track Artists
                ' Therefore need to add all Track Artists to the string
                ' FORMAT ALL TRACK ARTISTS
                '---------------------------------------------------------------

                strArtists = FormatTrackArtist(TrackID, OutputField, True)

            Else      ' Track Artist is the same as the Album Artist

                ' Compares position by position and stops after the first mismatch; e.g. album A,
                ' B against track A, C, D matches A, adds C at the mismatch, and the loop below
                ' then adds D. With no album artists this loop does not run and every track artist
                ' is added below.
                Do While Not (rsTrackArtist.EOF Or rsCurrentAlbumArtists.EOF)    ' Loop through all Records

                    If rsTrackArtist.Fields("Fk_ArtistID").Value _
                   <> rsCurrentAlbumArtists.Fields("Fk_ArtistID").Value Then
                        ' Track Artist is different from the Album Artist
                        If rsTrackArtist.Fields("FK_ArtistRoleID").Value > 0 Then      ' Check if Album Artist has a role. If so include it
                            rsArtist.Filter = "id = " & rsTrackArtist.Fields("FK_ArtistID").Value
                            rsArtistRole.Filter = "ID = " & rsTrackArtist.Fields("FK_ArtistRoleID").Value
                            strArtists = RTrim(strArtists) & rsArtistRole.Fields("AlternateName").Value & " " & rsArtist.Fields(OutputField).Value
                        Else
                            rsArtist.Filter = "id = " & rsTrackArtist.Fields("FK_ArtistID").Value
                            ' Without a role a plain space separates names; the leading space
                            ' before the first name is removed by the final Trim.
                            strArtists = RTrim(strArtists) & " " & rsArtist.Fields(OutputField).Value
                        End If
                        lblnUpdateRequired = True
                    End If

                    rsTrackArtist.MoveNext()
                    rsCurrentAlbumArtists.MoveNext()

                    If lblnUpdateRequired Then
                        Exit Do
                    End If

                Loop

                ' Track artists beyond the end of the album list, or after the first mismatch, are
                ' all appended.
                If Not rsTrackArtist.EOF Then     ' Add remaining Track Artists to the List 

                    Do While Not rsTrackArtist.EOF

                        If rsTrackArtist.Fields("FK_ArtistRoleID").Value > 0 Then      ' Check if Album Artist has a role. If so include it
                            rsArtist.Filter = "id = " & rsTrackArtist.Fields("FK_ArtistID").Value
                            rsArtistRole.Filter = "ID = " & rsTrackArtist.Fields("FK_ArtistRoleID").Value
                            strArtists = RTrim(strArtists) & rsArtistRole.Fields("AlternateName").Value & " " & rsArtist.Fields(OutputField).Value
                        Else
                            rsArtist.Filter = "id = " & rsTrackArtist.Fields("FK_ArtistID").Value
                            strArtists = RTrim(strArtists) & " " & rsArtist.Fields(OutputField).Value
                        End If
                        rsTrackArtist.MoveNext()
                    Loop
                End If

            End If

            rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsArtistRole.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsTrackArtist.Filter = ADODB.FilterGroupEnum.adFilterNone

            Return Trim(strArtists)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function

    ''' <summary>
    ''' Builds the composer credit for a song: first the composers linked to the song itself
    ''' (FK_TrackID 0), then, when a track ID above 0 is given, the composers linked only to that
    ''' track in Sequence order. Names come from rsComposer in the OutputField column and role text
    ''' from rsComposerRole's AlternateName, joined by the same rules as FormatAlbumArtist.
    ''' </summary>
    Friend Function FormatSongComposers(ByVal SongID As String, ByVal TrackId As Integer, ByVal OutputField As String) As String

        Try

            Dim strName As String = ""
            FormatSongComposers = ""

            ' SongID is a string placed unquoted in the filter, so it must hold a number.
            rsSongComposer.Filter = "FK_SongID =" & SongID & " and FK_TrackID = 0"

            Do Until rsSongComposer.EOF

                rsComposer.Filter = "id = " & rsSongComposer.Fields("FK_ComposerID").Value
                If rsSongComposer.Fields("FK_ComposerRoleID").Value = 0 Then
                    strName = rsComposer.Fields(OutputField).Value
                Else
                    rsComposerRole.Filter = "Id = " & rsSongComposer.Fields("Fk_ComposerRoleID").Value
                    If Len(Trim(strName)) > 0 Then
                        strName = strName & rsComposerRole.Fields("AlternateName").Value & " " & rsComposer.Fields(OutputField).Value
                    Else
                        strName = Trim(rsComposerRole.Fields("AlternateName").Value) & " " & rsComposer.Fields(OutputField).Value
                    End If
                End If
                rsSongComposer.MoveNext()

            Loop

            ' With a TrackId of 0 the result is just the song-level credit.
            If TrackId > 0 Then
                rsSongComposer.Filter = "FK_TrackID =" & CStr(TrackId)
                rsSongComposer.Sort = "Sequence"

                Do Until rsSongComposer.EOF
                    rsComposer.Filter = "id = " & rsSongComposer.Fields("FK_ComposerID").Value

                    If rsSongComposer.Fields("FK_ComposerRoleID").Value = 0 Then

                        ' A track composer without a role, added after existing text, is joined
                        ' using the AlternateName of the composer role whose ID is 1, giving the
                        ' earlier text, that AlternateName, a space and the new name.
                        If Len(Trim(strName)) > 0 Then
                            rsComposerRole.Filter = "Id = 1"
                            strName = strName & rsComposerRole.Fields("AlternateName").Value & " " & rsComposer.Fields(OutputField).Value
                        Else
                            strName = Trim(rsComposer.Fields(OutputField).Value)
                        End If
                    Else
                        rsComposerRole.Filter = "Id = " & rsSongComposer.Fields("Fk_ComposerRoleID").Value
                        If Len(Trim(strName)) > 0 Then
                            strName = strName & rsComposerRole.Fields("AlternateName").Value & " " & rsComposer.Fields(OutputField).Value
                        Else
                            strName = Trim(rsComposerRole.Fields("AlternateName").Value) & " " & rsComposer.Fields(OutputField).Value
                        End If
                    End If
                    rsSongComposer.MoveNext()
                Loop
            End If

            rsComposerRole.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsComposer.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsSongComposer.Filter = ADODB.FilterGroupEnum.adFilterNone

            Return strName

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function

    ''' <summary>
    ''' Lists the track artists of SelectedTrack that are not simply the album's artists, reading
    ''' SelectedTrack.ID and FK_AlbumID, which must be set first. When track and album have
    ''' different numbers of artists every track artist is listed; when the counts match only those
    ''' differing from the album artist at the same position are listed, so identical lists give an
    ''' empty string. The first listed name stands alone and later ones are joined by their role's
    ''' AlternateName, using the Name column.
    ''' </summary>
    Friend Function ShowTrackArtists() As String

        Try

            Dim strTrackArtists As String = ""

            rsTrackArtist.Filter = "FK_TrackID = " & CStr(SelectedTrack.ID)
            rsTrackArtist.Sort = "Sequence"

            rsAlbumArtist.Filter = "FK_AlbumID = " & CStr(SelectedTrack.FK_AlbumID)
            rsAlbumArtist.Sort = "Sequence"

            '----------------------------------------------------------------

            If Not rsAlbumArtist.RecordCount = rsTrackArtist.RecordCount Then

                Do Until rsTrackArtist.EOF

                    rsArtist.Filter = "ID = " & rsTrackArtist.Fields("FK_ArtistID").Value

                    If strTrackArtists = "" Then
                        strTrackArtists = rsArtist.Fields(FIELD_NAME).Value
                    Else
                        rsArtistRole.Filter = "ID = " & rsTrackArtist.Fields("FK_ArtistRoleID").Value
                        strTrackArtists = strTrackArtists & rsArtistRole.Fields("AlternateName").Value & " " & rsArtist.Fields(FIELD_NAME).Value
                    End If

                    rsTrackArtist.MoveNext()
                Loop
            Else

                Do Until rsAlbumArtist.EOF

                    ' Equal counts let both recordsets advance together, so rsTrackArtist cannot
                    ' reach EOF before rsAlbumArtist in this loop.
                    If rsTrackArtist.Fields("FK_ArtistID").Value _
                    <> rsAlbumArtist.Fields("FK_ArtistID").Value Then

                        rsArtist.Filter = "ID = " & rsTrackArtist.Fields("FK_ArtistID").Value

                        If strTrackArtists = "" Then
                            strTrackArtists = rsArtist.Fields(FIELD_NAME).Value
                        Else
                            rsArtistRole.Filter = "ID = " & rsTrackArtist.Fields("FK_ArtistRoleID").Value
                            strTrackArtists = strTrackArtists & rsArtistRole.Fields("AlternateName").Value & " " & rsArtist.Fields(FIELD_NAME).Value
                        End If
                    End If

                    rsTrackArtist.MoveNext()
                    rsAlbumArtist.MoveNext()
                Loop

            End If

            rsTrackArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsAlbumArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsArtistRole.Filter = ADODB.FilterGroupEnum.adFilterNone

            Return strTrackArtists

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function

    ''' <summary>
    ''' Scales an image down to fit within the given width and height while keeping its proportions,
    ''' dividing both sides by the larger of the two overshoot ratios. Images already within the
    ''' bounds are redrawn at their own size and never enlarged. On an exception the error goes to
    ''' ErrorProcess and the return value is still the original image.
    ''' </summary>
    Friend Function ResizeImage(ByVal img As Image, ByVal ResizeWidth As Integer, ByVal ResizeHeight As Integer) As Image

        Dim imgResult As Image = img
        Try

            ' Working on a Bitmap copy leaves the caller's image untouched.
            Dim srcImage As Bitmap = New Bitmap(img)

            ' Figure out the ratio
            Dim ratioX As Double = CDbl(srcImage.Width) / CDbl(ResizeWidth)
            Dim ratioY As Double = CDbl(srcImage.Height) / CDbl(ResizeHeight)
            ' use whichever multiplier is larger
            Dim ratio As Double = 1
            ' Example: 800 by 600 into 204 by 204 gives ratios 3.92 and 2.94; 3.92 is larger, so
            ' the result is 204 by 153. A 100 by 50 image keeps ratio 1.
            If ratioX > 1 Or ratioY > 1 Then

                If ratioX > ratioY Then
                    ratio = ratioX
                Else
                    ratio = ratioY
                End If
            End If

            '----------------------
            ' create the image with the new width and height
            '----------------------
            Dim dstImage As New Bitmap(CInt(srcImage.Width / ratio), CInt(srcImage.Height / ratio))
            Dim g As Graphics = Graphics.FromImage(dstImage)
            g.DrawImage(srcImage, 0, 0, dstImage.Width, dstImage.Height)
            ' The Graphics and the source copy are disposed here; the new bitmap is handed to the
            ' caller, and the caller's own image is not disposed.
            g.Dispose()
            srcImage.Dispose()
            imgResult = dstImage
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

        Return imgResult

    End Function

    ''' <summary>
    ''' Makes a name usable as a file name by replacing each of / \ : * ? " &lt; &gt; | with an
    ''' underscore, e.g. Live: Part 1/2 becomes Live_ Part 1_2. Other characters pass through
    ''' unchanged.
    ''' </summary>
    Friend Function ReplaceIllegalFileCharacters(ByVal FileName As String) As String

        Dim strResult As String = ""

        Try

            FileName = Replace(FileName, "/", "_")
            FileName = Replace(FileName, "\", "_")
            FileName = Replace(FileName, ":", "_")
            FileName = Replace(FileName, ":", "_")
            FileName = Replace(FileName, "*", "_")
            FileName = Replace(FileName, "?", "_")
            FileName = Replace(FileName, ControlChars.Quote, "_")
            FileName = Replace(FileName, "<", "_")
            FileName = Replace(FileName, ">", "_")
            FileName = Replace(FileName, "|", "_")
            strResult = FileName

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

        Return strResult

    End Function

    ''' <summary>
    ''' Returns the next picture Sequence for one source record in the given picture mode: one past
    ''' the highest existing Sequence, or 0 when the source has no pictures, e.g. sequences 0, 1 and
    ''' 2 give 3. The filter is cleared afterwards, but the Sort on Sequence is left on rsPicture.
    ''' </summary>
    Friend Function CalulateNextAvaliablePictureSequence(ByVal inSourceID As Integer, ByVal PictureMode As String) As Integer

        Dim intResult As Integer = 0
        Try

            Dim intSequence As Integer = 0

            ' PictureMode goes inside single quotes without FormatApostrophe; none of the
            ' PICTURE_MODE_ constants contains a quote.
            rsPicture.Filter = "SourceID = " & inSourceID & " and SourceType = '" & PictureMode & "'"

            If rsPicture.RecordCount > 0 Then
                rsPicture.Sort = "Sequence"
                rsPicture.MoveLast()
                intSequence = rsPicture.Fields("Sequence").Value + 1
            Else
                intSequence = 0
            End If

            rsPicture.Filter = ADODB.FilterGroupEnum.adFilterNone

            intResult = intSequence

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

        Return intResult

    End Function

    ''' <summary>
    ''' Strips trailing wildcard characters *, % and _ from filter text one at a time until the last
    ''' character is none of them, e.g. Beat*% becomes Beat. Text that is empty or shrinks to a lone
    ''' wildcard returns an empty string, while wildcards at the start or middle are kept, so a*b
    ''' stays a*b.
    ''' </summary>
    Friend Function RemoveInvalidFilterCharacters(ByVal strFilter As String) As String

        Dim strResult As String = ""

        Try

            Do

                If Len(strFilter) = 0 Then
                    strResult = ""
                    Exit Do
                End If

                If strFilter = "*" Or strFilter = "%" Or strFilter = "_" Then
                    strResult = ""
                    Exit Do
                End If

                If Mid(strFilter, Len(strFilter), 1) = "*" Or _
                    Mid(strFilter, Len(strFilter), 1) = "%" Or _
                    Mid(strFilter, Len(strFilter), 1) = "_" Then

                    strFilter = Mid(strFilter, 1, Len(strFilter) - 1)

                Else

                    strResult = strFilter
                    Exit Do

                End If

            Loop

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

        Return strResult

    End Function

    ''' <summary>
    ''' Shows frmMaintainCatalogue and acts on the choice left in strCatalogueMode: creating a
    ''' catalogue through modDataAccess.CreateDatabase, opening one through LoadDatabase, or ending
    ''' the process. When creating or opening fails it calls itself again, so the dialog comes back
    ''' until one succeeds or the user exits.
    ''' </summary>
    Private Sub NoCatalogueFound()

        ' If no database is found, the maintain Catalogue form should be open
        Try

            OpenForm(frmMaintainCatalogue)

            ' frmMaintainCatalogue should force user to either Open an existing catalogue,
            ' in which case the maintain catalogue flag will be set to Catalogue_Open,
            ' or create a new catalogue, in which case the flag will be set to catalogue_new,
            ' or exit the application in which case the flag will be set to catalogue_exit

            Select Case strCatalogueMode

                Case CATALOGUE_NEW

                    Dim blnDatabaseCreated As Boolean = False
                    blnDatabaseCreated = modDataAccess.CreateDatabase(True)
                    If Not blnDatabaseCreated Then NoCatalogueFound()

                Case CATALOGUE_OPEN

                    Dim blnDatabaseOpened As Boolean = False
                    blnDatabaseOpened = LoadDatabase(True)
                    If Not blnDatabaseOpened Then NoCatalogueFound()

                Case CATALOGUE_EXIT

                    End

            End Select

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills arrRomanNumerals with lower-case numerals from i to xxvi; the array was declared with
    ''' upper bound 25, so all 26 slots are used and index n holds the value n + 1, e.g. index 3
    ''' holds iv. The lower-case form matches the i to ii sub-number step in CalculateTrackNumber.
    ''' </summary>
    Friend Sub PopulateRomanNumberals()

        Try

            arrRomanNumerals(0) = "i"
            arrRomanNumerals(1) = "ii"
            arrRomanNumerals(2) = "iii"
            arrRomanNumerals(3) = "iv"
            arrRomanNumerals(4) = "v"
            arrRomanNumerals(5) = "vi"
            arrRomanNumerals(6) = "vii"
            arrRomanNumerals(7) = "viii"
            arrRomanNumerals(8) = "ix"
            arrRomanNumerals(9) = "x"
            arrRomanNumerals(10) = "xi"
            arrRomanNumerals(11) = "xii"
            arrRomanNumerals(12) = "xiii"
            arrRomanNumerals(13) = "xiv"
            arrRomanNumerals(14) = "xv"
            arrRomanNumerals(15) = "xvi"
            arrRomanNumerals(16) = "xvii"
            arrRomanNumerals(17) = "xviii"
            arrRomanNumerals(18) = "xix"
            arrRomanNumerals(19) = "xx"
            arrRomanNumerals(20) = "xxi"
            arrRomanNumerals(21) = "xxii"
            arrRomanNumerals(22) = "xxiii"
            arrRomanNumerals(23) = "xxiv"
            arrRomanNumerals(24) = "xxv"
            arrRomanNumerals(25) = "xxvi"


        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Creates picture folders for each artist whose PictureDirectoriesCreated flag is False by
    ''' calling modPicture.CreateArtistDirectory with the artist's ID and sort name, then stores the
    ''' returned success flag in that field so artists that succeeded fall outside this filter next
    ''' time. The splash progress text appears only when there is work and the image directory
    ''' exists; the loop runs either way.
    ''' </summary>
    Friend Sub CreateArtistDirectories()


        Try
            Dim blnResult As Boolean = False

            rsArtist.Filter = "PictureDirectoriesCreated = False"
            If rsArtist.RecordCount > 0 And Directory.Exists(clsReferenceData.ImageDirectory) Then
                frmSplash.UpdateProgressLabel("Creating Artist directories ...")
            End If

            Do Until rsArtist.EOF
                blnResult = modPicture.CreateArtistDirectory(rsArtist.Fields("Id").Value, rsArtist.Fields(FIELD_SORT_NAME).Value)
                rsArtist.Fields("PictureDirectoriesCreated").Value = blnResult
                rsArtist.MoveNext()
            Loop
            rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone

        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Loads the colour scheme named in clsReferenceData.SelectedColourScheme from rsColourScheme
    ''' into the module colour fields and the toolstrip renderer's colour settings. Each colour is
    ''' stored as R, G, B text and decoded with RGB_FromString. If no scheme has that name nothing
    ''' changes and the previous colours stay in effect; the filter is cleared either way.
    ''' </summary>
    Friend Sub LoadColourScheme()
        Try

            rsColourScheme.Filter = "Name = '" & FormatApostrophe(clsReferenceData.SelectedColourScheme) & "'"
            If rsColourScheme.RecordCount > 0 Then

                clrHighlight = RGB_FromString(rsColourScheme.Fields("clrHighlight").Value)
                clrFormBackground = RGB_FromString(rsColourScheme.Fields("clrFormBackground").Value)
                clrSplitter = RGB_FromString(rsColourScheme.Fields("clrSplitter").Value)
                clrAlternateRow = RGB_FromString(rsColourScheme.Fields("clrAlternateRow").Value)
                clrRow = RGB_FromString(rsColourScheme.Fields("clrRow").Value)
                clrText = RGB_FromString(rsColourScheme.Fields("clrText").Value)
                clrFrameText = RGB_FromString(rsColourScheme.Fields("clrFrameText").Value)
                clrControlBorder = RGB_FromString(rsColourScheme.Fields("clrControlBorder").Value)
                clrControlBack = RGB_FromString(rsColourScheme.Fields("clrControlBack").Value)

                ' The menu, overflow, status strip and toolbar backgrounds and borders all take
                ' the form background colour; the remaining renderer colours come from their own
                ' scheme columns.
                JBToolstripRenderer.JBToolstripColorTable.clrJBToolstrip_menuToolBack = clrFormBackground
                JBToolstripRenderer.JBToolstripColorTable.clrJBToolstrip_overflowBegin = clrFormBackground
                JBToolstripRenderer.JBToolstripColorTable.clrJBToolstrip_overflowMiddle = clrFormBackground
                JBToolstripRenderer.JBToolstripColorTable.clrJBToolstrip_overflowEnd = clrFormBackground
                JBToolstripRenderer.JBToolstripColorTable.clrJBToolstrip_statusStripLight = clrFormBackground

                JBToolstripRenderer.JBToolstripColorTable.clrJBToolstrip_statusStripDark = clrFormBackground
                JBToolstripRenderer.JBToolstripColorTable.clrJBToolstrip_toolStripBorder = clrFormBackground
                JBToolstripRenderer.JBToolstripColorTable.clrJBToolstrip_toolStripContentEnd = clrFormBackground
                JBToolstripRenderer.JBToolstripColorTable.clrJBToolstrip_toolStripBegin = clrFormBackground
                JBToolstripRenderer.JBToolstripColorTable.clrJBToolstrip_toolStripMiddle = clrFormBackground
                JBToolstripRenderer.JBToolstripColorTable.clrJBToolstrip_toolStripEnd = clrFormBackground

                JBToolstripRenderer.JBToolstripRenderer.clrJBToolstrip_statusStripBorderDark = clrFormBackground
                JBToolstripRenderer.JBToolstripRenderer.clrJBToolstrip_statusStripBorderLight = clrFormBackground


                JBToolstripRenderer.JBToolstripColorTable.clrJBToolstrip_checkBack = RGB_FromString(rsColourScheme.Fields("clrJBToolstrip_checkBack").Value)
                JBToolstripRenderer.JBToolstripColorTable.clrJBToolstrip_contextMenuBack = RGB_FromString(rsColourScheme.Fields("clrJBToolstrip_contextMenuBack").Value)
                JBToolstripRenderer.JBToolstripColorTable.clrJBToolstrip_gripLight = RGB_FromString(rsColourScheme.Fields("clrJBToolstrip_gripLight").Value)
                JBToolstripRenderer.JBToolstripColorTable.clrJBToolstrip_gripDark = RGB_FromString(rsColourScheme.Fields("clrJBToolstrip_gripDark").Value)
                JBToolstripRenderer.JBToolstripColorTable.clrJBToolstrip_imageMargin = RGB_FromString(rsColourScheme.Fields("clrJBToolstrip_imageMargin").Value)

                JBToolstripRenderer.JBToolstripColorTable.clrJBToolstrip_menuBorder = RGB_FromString(rsColourScheme.Fields("clrJBToolstrip_menuBorder").Value)
                JBToolstripRenderer.JBToolstripColorTable.clrJBToolstrip_menuItemSelectedBorder = RGB_FromString(rsColourScheme.Fields("clrJBToolstrip_menuItemSelectedBorder").Value)
                JBToolstripRenderer.JBToolstripColorTable.clrJBToolstrip_menuItemSelectedBackground = RGB_FromString(rsColourScheme.Fields("clrJBToolstrip_menuItemSelectedBackground").Value)
                JBToolstripRenderer.JBToolstripColorTable.clrJBToolstrip_separatorLight = RGB_FromString(rsColourScheme.Fields("clrJBToolstrip_separatorLight").Value)
                JBToolstripRenderer.JBToolstripColorTable.clrJBToolstrip_separatorDark = RGB_FromString(rsColourScheme.Fields("clrJBToolstrip_separatorDark").Value)

                JBToolstripRenderer.JBToolstripRenderer.clrJBToolstrip_TextEnabled = RGB_FromString(rsColourScheme.Fields("clrJBToolstrip_TextEnabled").Value)
                JBToolstripRenderer.JBToolstripRenderer.clrJBToolstrip_TextDisabled = RGB_FromString(rsColourScheme.Fields("clrJBToolstrip_TextDisabled").Value)
                JBToolstripRenderer.JBToolstripRenderer.clrJBToolstrip_arrowLight = RGB_FromString(rsColourScheme.Fields("clrJBToolstrip_arrowLight").Value)
                JBToolstripRenderer.JBToolstripRenderer.clrJBToolstrip_arrowDark = RGB_FromString(rsColourScheme.Fields("clrJBToolstrip_arrowLight").Value)

                JBToolstripRenderer.JBToolstripRenderer.clrJBToolstrip_contextCheckBorder = RGB_FromString(rsColourScheme.Fields("clrJBToolstrip_contextCheckBorder").Value)
                JBToolstripRenderer.JBToolstripRenderer.clrJBToolstrip_contextCheckTick = RGB_FromString(rsColourScheme.Fields("clrJBToolstrip_contextCheckTick").Value)

                JBToolstripRenderer.JBToolstripRenderer.clrJBToolstrip_ContextMenuItemSelectedBorderDark = RGB_FromString(rsColourScheme.Fields("clrJBToolstrip_ContextMenuItemSelectedBorderDark").Value)
                JBToolstripRenderer.JBToolstripRenderer.clrJBToolstrip_ContextMenuItemSelectedBorderLight = RGB_FromString(rsColourScheme.Fields("clrJBToolstrip_ContextMenuItemSelectedBorderLight").Value)
                JBToolstripRenderer.JBToolstripRenderer.clrJBToolstrip_ContextMenuItemSelectedBackgroundLight = RGB_FromString(rsColourScheme.Fields("clrJBToolstrip_ContextMenuItemSelectedBackgroundLight").Value)
                JBToolstripRenderer.JBToolstripRenderer.clrJBToolstrip_ContextMenuItemSelectedBackgroundMedium = RGB_FromString(rsColourScheme.Fields("clrJBToolstrip_ContextMenuItemSelectedBackgroundMedium").Value)
                JBToolstripRenderer.JBToolstripRenderer.clrJBToolstrip_ContextMenuItemSelectedBackgroundDark = RGB_FromString(rsColourScheme.Fields("clrJBToolstrip_ContextMenuItemSelectedBackgroundDark").Value)

                JBToolstripRenderer.JBToolstripRenderer.clrJBToolstrip_ToolbarItemCheckedBorderDark = RGB_FromString(rsColourScheme.Fields("clrJBToolstrip_ToolbarItemCheckedBorderDark").Value)
                JBToolstripRenderer.JBToolstripRenderer.clrJBToolstrip_ToolbarItemCheckedBorderLight = RGB_FromString(rsColourScheme.Fields("clrJBToolstrip_ToolbarItemCheckedBorderLight").Value)
                JBToolstripRenderer.JBToolstripRenderer.clrJBToolstrip_ToolbarItemCheckedBackgroundLight = RGB_FromString(rsColourScheme.Fields("clrJBToolstrip_ToolbarItemCheckedBackgroundLight").Value)
                JBToolstripRenderer.JBToolstripRenderer.clrJBToolstrip_ToolbarItemCheckedBackgroundMedium = RGB_FromString(rsColourScheme.Fields("clrJBToolstrip_ToolbarItemCheckedBackgroundMedium").Value)
                JBToolstripRenderer.JBToolstripRenderer.clrJBToolstrip_ToolbarItemCheckedBackgroundDark = RGB_FromString(rsColourScheme.Fields("clrJBToolstrip_ToolbarItemCheckedBackgroundDark").Value)

            End If
            rsColourScheme.Filter = ADODB.FilterGroupEnum.adFilterNone

        Catch ex As Exception
            ErrorProcess(ex)
        End Try


    End Sub

    ''' <summary>
    ''' Parses text such as 12, 34, 56 into an opaque colour; Split gives the three parts and VB's
    ''' implicit conversion turns each into a number, accepting the spaces RGB_ToString adds. Text
    ''' with fewer than three parts, or a part outside 0 to 255, raises an error that goes to
    ''' ErrorProcess.
    ''' </summary>
    Friend Function RGB_FromString(ByVal ColorString As String) As Color
        Dim tempColor As New Color
        Try

            Dim strColorElements(2) As String

            strColorElements = Split(ColorString, ",", , CompareMethod.Binary)
            tempColor = Color.FromArgb(strColorElements(0), strColorElements(1), _
            strColorElements(2))

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

        Return tempColor

    End Function

    ''' <summary>
    ''' Inverse of RGB_FromString: R 12, G 34, B 56 gives 12, 34, 56, with a comma and space between
    ''' values.
    ''' </summary>
    Friend Function RGB_ToString(ByVal R As Integer, ByVal G As Integer, ByVal B As Integer) As String

        Dim strColor As String = ""
        Try

            strColor = R & ", " & G & ", " & B

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

        Return strColor

    End Function

    ''' <summary>
    ''' Shows a two-line message with the process and error text, each after a tab, and returns the
    ''' pressed button as text for comparison with MsgBoxResult values.
    ''' </summary>
    Friend Function DisplayErrorMessageBox(ByVal strCaption As String, ByVal strProcess As String, ByVal strError As String, ByVal MessageBoxType As MsgBoxStyle) As String

        Dim strResult As String = ""

        Try

            strResult = MsgBox("Process" & vbTab & strProcess & vbCrLf & _
                   "Error" & vbTab & strError, _
                   MessageBoxType, strCaption)


        Catch ex As Exception
            ErrorProcess(ex)
        End Try

        Return strResult

    End Function

    ''' <summary>
    ''' Shows a message box and returns the pressed button as text. Off the UI thread it takes the
    ''' last open form that reports InvokeRequired and reruns itself on that form's thread through
    ''' Invoke, returning that call's result; on the UI thread no form reports InvokeRequired, so
    ''' the second call goes straight to MsgBox instead of looping.
    ''' </summary>
    Friend Function DisplayMessagebox(ByVal strCaption As String, ByVal strMessage As String, ByVal MessageBoxType As MsgBoxStyle) As String

        Dim strResult As String = ""

        Try
            ' Mono opens no window from a worker thread (frmProgress's jobs), so the message is shown on the UI thread.
            Dim frmUI As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.InvokeRequired)
            If frmUI IsNot Nothing Then Return frmUI.Invoke(New Func(Of String, String, MsgBoxStyle, String)(AddressOf DisplayMessagebox), strCaption, strMessage, MessageBoxType)

            strResult = MsgBox(strMessage, MessageBoxType, strCaption)


        Catch ex As Exception
            ErrorProcess(ex)
        End Try

        Return strResult

    End Function

    ''' <summary>
    ''' Builds the media type image lists in order: a 16 by 16 snapshot of frmMain.imgMediaTypes as
    ''' it stands, then an update of imgMediaTypes with an image for each media type keyed by its
    ''' Name, then a 12 by 12 copy of the updated list plus matching entries in frmMain.imgTreeview.
    ''' Each image is read from the row's ImageLocation through a FileStream, and a missing or
    ''' unreadable file falls back to the image keyed New.
    ''' </summary>
    Friend Sub LoadMediaTypesIntoImageList()

        Try
            Dim MediaImage As Image = Nothing
            Dim index As Int16 = 0

            imgMediaTypesOriginal = New ImageList
            imgMediaTypesOriginal.ImageSize = New System.Drawing.Size(16, 16)

            For index = 0 To frmMain.imgMediaTypes.Images.Count - 1
                imgMediaTypesOriginal.Images.Add(frmMain.imgMediaTypes.Images.Keys(index), frmMain.imgMediaTypes.Images(index))
            Next
            rsMediaType.Sort = FIELD_NAME

            Do Until rsMediaType.EOF

                ' When the file loads, any image already under the type's name is removed and the
                ' new one added; when it does not, the New image is added under that name. Rows
                ' without an ImageLocation get the New image only when their name has no image
                ' yet.
                If Len(rsMediaType.Fields("ImageLocation").Value) > 0 Then
                    If File.Exists(rsMediaType.Fields("ImageLocation").Value) Then
                        Try
                            Using fs As FileStream = New FileStream(rsMediaType.Fields("ImageLocation").Value, FileMode.Open, FileAccess.Read)
                                MediaImage = System.Drawing.Image.FromStream(fs)
                            End Using
                        Catch ex As Exception
                            MediaImage = Nothing
                        End Try
                    Else
                        MediaImage = Nothing
                    End If
                    If frmMain.imgMediaTypes.Images.Item(rsMediaType.Fields(FIELD_NAME).Value) Is Nothing Then
                        If MediaImage Is Nothing Then
                            frmMain.imgMediaTypes.Images.Add(rsMediaType.Fields(FIELD_NAME).Value, frmMain.imgMediaTypes.Images("New"))
                        Else
                            frmMain.imgMediaTypes.Images.Add(rsMediaType.Fields(FIELD_NAME).Value, MediaImage)
                        End If
                    Else
                        If MediaImage Is Nothing Then
                            frmMain.imgMediaTypes.Images.Add(rsMediaType.Fields(FIELD_NAME).Value, frmMain.imgMediaTypes.Images("New"))
                        Else
                            frmMain.imgMediaTypes.Images.RemoveByKey(rsMediaType.Fields(FIELD_NAME).Value)
                            frmMain.imgMediaTypes.Images.Add(rsMediaType.Fields(FIELD_NAME).Value, MediaImage)
                        End If
                    End If
                Else
                    If frmMain.imgMediaTypes.Images.Item(rsMediaType.Fields(FIELD_NAME).Value) Is Nothing Then
                        frmMain.imgMediaTypes.Images.Add(rsMediaType.Fields(FIELD_NAME).Value, frmMain.imgMediaTypes.Images("New"))
                    End If
                End If
                rsMediaType.MoveNext()
            Loop


            '-------------------

            imgMediaTypesComboBox = New ImageList
            ' Copied only after the loop above, so the combo box list includes the images loaded
            ' from the database rows.
            imgMediaTypesComboBox.ImageSize = New System.Drawing.Size(12, 12)

            For index = 0 To frmMain.imgMediaTypes.Images.Count - 1
                imgMediaTypesComboBox.Images.Add(frmMain.imgMediaTypes.Images.Keys(index), frmMain.imgMediaTypes.Images(index))
            Next

            ' Cleared before the second pass, so every media type row is visited whatever filter
            ' was set when the method started.
            rsMediaType.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsMediaType.Sort = FIELD_NAME
            Do Until rsMediaType.EOF

                If Len(rsMediaType.Fields("ImageLocation").Value) > 0 Then
                    If File.Exists(rsMediaType.Fields("ImageLocation").Value) Then
                        Try
                            Using fs As FileStream = New FileStream(rsMediaType.Fields("ImageLocation").Value, FileMode.Open, FileAccess.Read)
                                MediaImage = Image.FromStream(fs)
                            End Using
                        Catch ex As Exception
                            MediaImage = Nothing
                        End Try
                    Else
                        MediaImage = Nothing
                    End If
                    If frmMain.imgTreeview.Images.Item(rsMediaType.Fields(FIELD_NAME).Value) Is Nothing Then
                        If MediaImage Is Nothing Then
                            frmMain.imgTreeview.Images.Add(rsMediaType.Fields(FIELD_NAME).Value, frmMain.imgMediaTypes.Images("New"))
                        Else
                            frmMain.imgTreeview.Images.Add(rsMediaType.Fields(FIELD_NAME).Value, MediaImage)
                        End If
                    Else
                        If MediaImage Is Nothing Then
                            frmMain.imgTreeview.Images.Add(rsMediaType.Fields(FIELD_NAME).Value, frmMain.imgMediaTypes.Images("New"))
                        Else
                            frmMain.imgTreeview.Images.RemoveByKey(rsMediaType.Fields(FIELD_NAME).Value)
                            frmMain.imgTreeview.Images.Add(rsMediaType.Fields(FIELD_NAME).Value, MediaImage)
                        End If
                    End If
                Else
                    ' Rows without an ImageLocation give the treeview whatever image the first
                    ' pass left in imgMediaTypes under the type's name.
                    frmMain.imgTreeview.Images.Add(rsMediaType.Fields(FIELD_NAME).Value, frmMain.imgMediaTypes.Images(rsMediaType.Fields(FIELD_NAME).Value))
                End If
                rsMediaType.MoveNext()
            Loop

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Makes sure a directory exists, returning True when it already existed or was created and
    ''' False when its drive root is missing. On an exception it shows the create-directory message
    ''' through createDirFileError and returns False, the value set first.
    ''' </summary>
    Friend Function CreateDir(ByVal DirectoryLocation As String)

        CreateDir = False
        Try

            ' The root check keeps CreateDirectory from being tried on a drive that is not
            ' present.
            If Directory.Exists(Directory.GetDirectoryRoot(DirectoryLocation)) Then
                If Not Directory.Exists(DirectoryLocation) Then

                    System.IO.Directory.CreateDirectory(DirectoryLocation)
                    CreateDir = True

                Else

                    CreateDir = True

                End If
            Else
                Return False
            End If


        Catch ex As Exception
            createDirFileError(True)
        End Try
    End Function


    ''' <summary>
    ''' Returns the deepest existing directory on the given path, moving up one parent per recursive
    ''' call, e.g. D:\Music\New\Album where only D:\Music exists gives D:\Music. The recursion stops
    ''' at the drive root at the latest, since the root is checked first; a missing root returns the
    ''' user's Desktop folder instead.
    ''' </summary>
    Friend Function GetExistingDirectory(ByVal strDirectory As String) As String

        Dim strResult As String = ""

        Try
            Dim strParentDir As String = ""
            If Directory.Exists(Directory.GetDirectoryRoot(strDirectory)) Then

                If Directory.Exists(strDirectory) Then
                    ' the enitre directory chian exists. return the passed directory

                    strResult = strDirectory

                Else
                    ' the passed directory does not exists

                    strParentDir = IO.Directory.GetParent(strDirectory).FullName

                    strResult = GetExistingDirectory(strParentDir)

                End If

            Else
                ' the root of the drive does not exist. Return the current user's Desktop directory

                strResult = My.Computer.FileSystem.SpecialDirectories.Desktop

            End If

        Catch ex As Exception
            createDirFileError(True)
        End Try

        Return strResult

    End Function

    ''' <summary>
    ''' True names a directory and False a file in the caption and text of a single OK-only message.
    ''' </summary>
    Friend Sub createDirFileError(ByVal createDir As Boolean)

        Dim strMessage As String = ""

        If createDir Then

            strMessage = "Directory"

        Else

            strMessage = "file"

        End If

        DisplayMessagebox("Create " & strMessage, "An error has occured while creating " & strMessage & "." _
                                                & vbCrLf & "Please check that you have sufficient privalages and disk space.", MsgBoxStyle.OkOnly)

    End Sub

    ''' <summary>
    ''' Asks whether to restart now, showing additionalText above the standard restart wording built
    ''' from the application title. Yes restarts through Application.Restart; No leaves the
    ''' application running and sets the main form's cursor back to the default.
    ''' </summary>
    Friend Sub RequestApplicationRestart(ByVal additionalText As String)

        Try

            Dim strMessage As String = ""

            strMessage = DisplayMessagebox("Restart Required", additionalText & vbCrLf & _
                                            My.Application.Info.Title & " needs to restart to enable the changes" & vbCrLf & _
                                            "Restart " & My.Application.Info.Title & " Now?", MsgBoxStyle.YesNo)
            If strMessage = MsgBoxResult.Yes Then

                Application.Restart()

            Else

                frmMain.Cursor = Cursors.Default

                Exit Sub

            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

End Module
