''' <summary>
''' Holds application-wide settings as a flat set of read/write properties. Each getter returns, and
''' each setter stores, one private backing field, with no validation, conversion or change
''' notification. Any rule about which values are valid is left to the code that fills or reads an
''' instance, and the class keeps no rule linking one property to another. Because it is a class, an
''' instance passed around is shared by reference, so a change made through one holder is seen by
''' every other holder. Each field keeps its initializer or the language default until it is set.
''' </summary>
Public Class clsReference

    ''' <summary>
    ''' String fields here start as an empty string rather than Nothing, so readers can call string
    ''' members on them before they are set. The setters still accept Nothing, which would replace
    ''' the empty default.
    ''' </summary>
    Private strTrackBonusText As String = ""
    ''' <summary>
    ''' Opacity is held as text. Code that needs a number must parse it, and Integer.Parse or
    ''' Double.Parse on the empty default throws a FormatException, so readers need a fallback.
    ''' </summary>
    Private strReportOpacity As String = ""
    Public Property TrackBonusText() As String
        Get
            Return strTrackBonusText
        End Get
        Set(value As String)
            strTrackBonusText = value
        End Set
    End Property

    ''' <summary>
    ''' Returns and stores the text unchanged. No range check happens here, so "150" or "abc" is
    ''' kept as readily as a sensible value.
    ''' </summary>
    Public Property ReportOpacity() As String
        Get
            Return strReportOpacity
        End Get
        Set(value As String)
            strReportOpacity = value
        End Set
    End Property

    ''' <summary>
    ''' No initializer, so the language default of 0 applies until set. Nothing here stops a zero or
    ''' negative width from being stored.
    ''' </summary>
    Private intReportAlbumCoverWidth As Integer
    Public Property ReportAlbumCoverWidth() As Integer
        Get
            Return intReportAlbumCoverWidth
        End Get
        Set(value As Integer)
            intReportAlbumCoverWidth = value
        End Set
    End Property

    ''' <summary>
    ''' Like the width, the height is 0 until set and is stored unchecked. A 0 by 0 size is what a
    ''' fresh instance reports.
    ''' </summary>
    Private intReportAlbumCoverHeight As Integer
    Public Property ReportAlbumCoverHeight() As Integer
        Get
            Return intReportAlbumCoverHeight
        End Get
        Set(value As Integer)
            intReportAlbumCoverHeight = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given. A 0, the starting value, reaches any division by it unchanged, so code that
    ''' divides a track count by this value must guard against zero.
    ''' </summary>
    Private intReportAlbumCoverMaxTracksPerCover As Integer
    Public Property ReportAlbumCoverMaxTracksPerCover() As Integer
        Get
            Return intReportAlbumCoverMaxTracksPerCover
        End Get
        Set(value As Integer)
            intReportAlbumCoverMaxTracksPerCover = value
        End Set
    End Property

    ''' <summary>
    ''' Stored exactly as given. Nothing checks that the path exists or normalises a trailing
    ''' separator.
    ''' </summary>
    Private strMusicDirectory As String = ""
    Public Property MusicDirectory() As String
        Get
            Return strMusicDirectory
        End Get
        Set(value As String)
            strMusicDirectory = value
        End Set
    End Property

    Private blnMediaPlayer_DisplayLengthPlayed As Boolean = False
    Public Property MediaPlayer_DisplayLengthPlayed() As Boolean
        Get
            Return blnMediaPlayer_DisplayLengthPlayed
        End Get
        Set(value As Boolean)
            blnMediaPlayer_DisplayLengthPlayed = value
        End Set
    End Property

    ''' <summary>
    ''' Volume is also kept as text, like ReportOpacity. Converting it, and keeping it in whatever
    ''' range the player accepts, is left to callers.
    ''' </summary>
    Private strMusicPlayerVolume As String = ""
    Public Property MusicPlayerVolume() As String
        Get
            Return strMusicPlayerVolume
        End Get
        Set(value As String)
            strMusicPlayerVolume = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of MusicPlayerVolume. Setting this flag does not change the stored volume text,
    ''' so the previous level is still there to read back after unmuting.
    ''' </summary>
    Private blnMusicPlayerVolumeMuted As Boolean = False
    Public Property MusicPlayerVolumeMuted() As Boolean
        Get
            Return blnMusicPlayerVolumeMuted
        End Get
        Set(value As Boolean)
            blnMusicPlayerVolumeMuted = value
        End Set
    End Property

    ''' <summary>
    ''' A plain flag, False until set. The class does not act on it itself.
    ''' </summary>
    Private blnCopyImportedMusicToMusicFolder As Boolean = False
    Public Property CopyImportedMusicToMusicFolder() As Boolean
        Get
            Return blnCopyImportedMusicToMusicFolder
        End Get
        Set(value As Boolean)
            blnCopyImportedMusicToMusicFolder = value
        End Set
    End Property

    ''' <summary>
    ''' Starts False, so a reader that consults it before any value is loaded sees the option as
    ''' off.
    ''' </summary>
    Private blnMergeComposer_DeleteComposer As Boolean = False
    Public Property MergeComposer_DeleteComposer() As Boolean
        Get
            Return blnMergeComposer_DeleteComposer
        End Get
        Set(value As Boolean)
            blnMergeComposer_DeleteComposer = value
        End Set
    End Property

    ''' <summary>
    ''' Directory path stored unchecked, like the other path settings.
    ''' </summary>
    Private strImportImage_DirectoryToImport As String = ""
    Public Property ImportImage_DirectoryToImport() As String
        Get
            Return strImportImage_DirectoryToImport
        End Get
        Set(value As String)
            strImportImage_DirectoryToImport = value
        End Set
    End Property

    ''' <summary>
    ''' A count held as text. Parsing it, and rejecting negative or non-numeric input, is left to
    ''' the caller, and the empty default does not parse as a number.
    ''' </summary>
    Private strImportImage_NumberOfDigitsToRemove As String = ""
    Public Property ImportImage_NumberOfDigitsToRemove() As String
        Get
            Return strImportImage_NumberOfDigitsToRemove
        End Get
        Set(value As String)
            strImportImage_NumberOfDigitsToRemove = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from ImportImage_DirectoryToImport. Setting one path leaves the other unchanged.
    ''' </summary>
    Private strImportMusic_DirectoryToImport As String = ""
    Public Property ImportMusic_DirectoryToImport() As String
        Get
            Return strImportMusic_DirectoryToImport
        End Get
        Set(value As String)
            strImportMusic_DirectoryToImport = value
        End Set
    End Property

    ''' <summary>
    ''' The property name Import_SaveLogs differs from the field name. Unlike most flags here the
    ''' field has no initializer, but a Boolean field defaults to False anyway, so it behaves the
    ''' same.
    ''' </summary>
    Private blnImportSaveLogs As Boolean
    Public Property Import_SaveLogs() As Boolean
        Get
            Return blnImportSaveLogs
        End Get
        Set(value As Boolean)
            blnImportSaveLogs = value
        End Set
    End Property

    Private blnStartupMaximised As Boolean = False
    Public Property StartupMaximised() As Boolean
        Get
            Return blnStartupMaximised
        End Get
        Set(value As Boolean)
            blnStartupMaximised = value
        End Set
    End Property

    ''' <summary>
    ''' Explicitly 0 until set. Any code that scales, divides or clamps by this size sees 0 first.
    ''' </summary>
    Private intThumbnailPictureMaxSize As Integer = 0
    Public Property ThumbnailPictureMaxSize() As Integer
        Get
            Return intThumbnailPictureMaxSize
        End Get
        Set(value As Integer)
            intThumbnailPictureMaxSize = value
        End Set
    End Property

    ''' <summary>
    ''' Holds only the scheme name. UseColourScheme is a separate flag, so a name can be stored
    ''' while the scheme is switched off, and the reverse.
    ''' </summary>
    Private strSelectedColourScheme As String = ""
    Public Property SelectedColourScheme() As String
        Get
            Return strSelectedColourScheme
        End Get
        Set(value As String)
            strSelectedColourScheme = value
        End Set
    End Property

    Private blnUseColourScheme As Boolean = False
    Public Property UseColourScheme() As Boolean
        Get
            Return blnUseColourScheme
        End Get
        Set(value As Boolean)
            blnUseColourScheme = value
        End Set
    End Property

    ''' <summary>
    ''' Plain flag, False until set.
    ''' </summary>
    Private blnAutomaticallyAddTrack As Boolean = False
    Public Property AutomaticallyAddTrack() As Boolean
        Get
            Return blnAutomaticallyAddTrack
        End Get
        Set(value As Boolean)
            blnAutomaticallyAddTrack = value
        End Set
    End Property

    ''' <summary>
    ''' Plain flag, False until set. Nothing here links it to lyric data.
    ''' </summary>
    Private blnRetainLyrics As Boolean = False
    Public Property RetainLyrics() As Boolean
        Get
            Return blnRetainLyrics
        End Get
        Set(value As Boolean)
            blnRetainLyrics = value
        End Set
    End Property

    ''' <summary>
    ''' Empty by default, so appending it to a file name leaves the name unchanged until a suffix is
    ''' set.
    ''' </summary>
    Private strPictureThumbnailFileNameSuffix As String = ""
    Public Property PictureThumbnailFileNameSuffix() As String
        Get
            Return strPictureThumbnailFileNameSuffix
        End Get
        Set(value As String)
            strPictureThumbnailFileNameSuffix = value
        End Set
    End Property

    Private blnTreeviewShowIcons As Boolean = False
    Public Property TreeviewShowIcons() As Boolean
        Get
            Return blnTreeviewShowIcons
        End Get
        Set(value As Boolean)
            blnTreeviewShowIcons = value
        End Set
    End Property

    ''' <summary>
    ''' Path text stored as given. Combining it with AlbumArtSubDirecoty or ArtistSubDirectory is
    ''' done elsewhere, not here.
    ''' </summary>
    Private strImageDirectory As String = ""
    Public Property ImageDirectory() As String
        Get
            Return strImageDirectory
        End Get
        Set(value As String)
            strImageDirectory = value
        End Set
    End Property

    ''' <summary>
    ''' The property name keeps the spelling of its field, so callers must use AlbumArtSubDirecoty
    ''' exactly.
    ''' </summary>
    Private strAlbumArtSubDirecoty As String = ""
    Public Property AlbumArtSubDirecoty() As String
        Get
            Return strAlbumArtSubDirecoty
        End Get
        Set(value As String)
            strAlbumArtSubDirecoty = value
        End Set
    End Property


    Private strArtistSubDirectory As String = ""
    Public Property ArtistSubDirectory() As String
        Get
            Return strArtistSubDirectory
        End Get
        Set(value As String)
            strArtistSubDirectory = value
        End Set
    End Property


    ''' <summary>
    ''' Plain flag, False until set.
    ''' </summary>
    Private blnMultiTrackDisplayed As Boolean = False
    Public Property MultiTrackDisplayed() As Boolean
        Get
            Return blnMultiTrackDisplayed
        End Get
        Set(value As Boolean)
            blnMultiTrackDisplayed = value
        End Set
    End Property

    ''' <summary>
    ''' ViewSmallThumbnails, ViewMediumThumbnails, ViewLargeThumbnails and ViewDetails are separate
    ''' flags. Nothing keeps them mutually exclusive: setting one does not clear the others, and all
    ''' are False at the start.
    ''' </summary>
    Private blnViewSmallThumbnails As Boolean = False
    Public Property ViewSmallThumbnails() As Boolean
        Get
            Return blnViewSmallThumbnails
        End Get
        Set(value As Boolean)
            blnViewSmallThumbnails = value
        End Set
    End Property

    Private blnViewMediumThumbnails As Boolean = False
    Public Property ViewMediumThumbnails() As Boolean
        Get
            Return blnViewMediumThumbnails
        End Get
        Set(value As Boolean)
            blnViewMediumThumbnails = value
        End Set
    End Property

    Private blnViewLargeThumbnails As Boolean = False
    Public Property ViewLargeThumbnails() As Boolean
        Get
            Return blnViewLargeThumbnails
        End Get
        Set(value As Boolean)
            blnViewLargeThumbnails = value
        End Set
    End Property

    Private blnViewDetails As Boolean = False
    Public Property ViewDetails() As Boolean
        Get
            Return blnViewDetails
        End Get
        Set(value As Boolean)
            blnViewDetails = value
        End Set
    End Property

    ''' <summary>
    ''' ViewThumbnailsScrollable and ViewThumbnailsPaged are likewise independent. Both can be True
    ''' or both False, as they are initially, and whoever reads them decides which takes effect.
    ''' </summary>
    Private blnViewThumbnailsScrollable As Boolean = False
    Public Property ViewThumbnailsScrollable() As Boolean
        Get
            Return blnViewThumbnailsScrollable
        End Get
        Set(value As Boolean)
            blnViewThumbnailsScrollable = value
        End Set
    End Property

    Private blnViewThumbnailsPaged As Boolean = False
    Public Property ViewThumbnailsPaged() As Boolean
        Get
            Return blnViewThumbnailsPaged
        End Get
        Set(value As Boolean)
            blnViewThumbnailsPaged = value
        End Set
    End Property


    ''' <summary>
    ''' Each toolbar visibility flag here is stored on its own and starts False. ToolbarsLocked does
    ''' not change any of them.
    ''' </summary>
    Private blnViewToolbarMain As Boolean = False
    Public Property ViewToolbarMain() As Boolean
        Get
            Return blnViewToolbarMain
        End Get
        Set(value As Boolean)
            blnViewToolbarMain = value
        End Set
    End Property

    Private blnViewToolbarMusicPlayer As Boolean = False
    Public Property ViewToolbarMusicPlayer() As Boolean
        Get
            Return blnViewToolbarMusicPlayer
        End Get
        Set(value As Boolean)
            blnViewToolbarMusicPlayer = value
        End Set
    End Property


    Private blnViewToolbarFilterTreeview As Boolean = False
    Public Property ViewToolbarFilterTreeview() As Boolean
        Get
            Return blnViewToolbarFilterTreeview
        End Get
        Set(value As Boolean)
            blnViewToolbarFilterTreeview = value
        End Set
    End Property

    Private blnViewToolbarAlphabeticTreeviewFilter As Boolean = False
    Public Property ViewToolbarAlphabeticTreeviewFilter() As Boolean
        Get
            Return blnViewToolbarAlphabeticTreeviewFilter
        End Get
        Set(value As Boolean)
            blnViewToolbarAlphabeticTreeviewFilter = value
        End Set
    End Property

    Private blnToolbarsLocked As Boolean = False
    Public Property ToolbarsLocked() As Boolean
        Get
            Return blnToolbarsLocked
        End Get
        Set(value As Boolean)
            blnToolbarsLocked = value
        End Set
    End Property

    ''' <summary>
    ''' Path text only. The class never opens or reads the file it names.
    ''' </summary>
    Private strItunesMusicLibraryXMlLocation As String = ""
    Public Property ItunesMusicLibraryXMlLocation() As String
        Get
            Return strItunesMusicLibraryXMlLocation
        End Get
        Set(value As String)
            strItunesMusicLibraryXMlLocation = value
        End Set
    End Property

    ''' <summary>
    ''' Plain flag, False until set. It has no link to the last-track value below.
    ''' </summary>
    Private blnItunesMusicLibraryXMlAppendOnly As Boolean = False
    Public Property ItunesMusicLibraryXMlAppendOnly() As Boolean
        Get
            Return blnItunesMusicLibraryXMlAppendOnly
        End Get
        Set(value As Boolean)
            blnItunesMusicLibraryXMlAppendOnly = value
        End Set
    End Property

    ''' <summary>
    ''' Starts at 0, and the class never advances it. Code that loads tracks must store the value it
    ''' wants read back next time.
    ''' </summary>
    Private intItunesMusicLibraryXMlLastTrackIDLoaded As Integer = 0
    Public Property ItunesMusicLibraryXMlLastTrackIDLoaded() As Integer
        Get
            Return intItunesMusicLibraryXMlLastTrackIDLoaded
        End Get
        Set(value As Integer)
            intItunesMusicLibraryXMlLastTrackIDLoaded = value
        End Set
    End Property

    Private blnMP3MusicFolderAppendOnly As Boolean = False
    Public Property MP3MusicFolderAppendOnly() As Boolean
        Get
            Return blnMP3MusicFolderAppendOnly
        End Get
        Set(value As Boolean)
            blnMP3MusicFolderAppendOnly = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from MP3MusicFolderAppendOnly. Changing the folder does not reset that flag.
    ''' </summary>
    Private strMP3MusicFolder As String = ""
    Public Property MP3MusicFolder() As String
        Get
            Return strMP3MusicFolder
        End Get
        Set(value As String)
            strMP3MusicFolder = value
        End Set
    End Property

    ''' <summary>
    ''' Format text kept as given. Its interpretation happens wherever composers are displayed.
    ''' </summary>
    Private strViewComposerDisplayFormat As String = ""
    Public Property ViewComposerDisplayFormat() As String
        Get
            Return strViewComposerDisplayFormat
        End Get
        Set(value As String)
            strViewComposerDisplayFormat = value
        End Set
    End Property

    ''' <summary>
    ''' Stored unchecked, like the other locations.
    ''' </summary>
    Private strExportFileLocation As String = ""
    Public Property ExportFileLocation() As String
        Get
            Return strExportFileLocation
        End Get
        Set(value As String)
            strExportFileLocation = value
        End Set
    End Property

    Private strCatalogueExportedAlbumDirectory As String = ""
    ''' <summary>
    ''' The property is named CatalogueExportedAlbumsDirectory while its field has no plural. Both
    ''' refer to the same single value.
    ''' </summary>
    Public Property CatalogueExportedAlbumsDirectory() As String
        Get
            Return strCatalogueExportedAlbumDirectory
        End Get
        Set(value As String)
            strCatalogueExportedAlbumDirectory = value
        End Set
    End Property

    ''' <summary>
    ''' The four AutoUpdateSetting flags are stored independently, and all start False. Nothing
    ''' makes them exclusive, so if several are True, the order in which a reader checks them
    ''' decides which one wins.
    ''' </summary>
    Private blnAutoUpdateSettingNever As Boolean = False
    Public Property AutoUpdateSettingNever() As Boolean
        Get
            Return blnAutoUpdateSettingNever
        End Get
        Set(value As Boolean)
            blnAutoUpdateSettingNever = value
        End Set
    End Property

    Private blnAutoUpdateSettingDaily As Boolean = False
    Public Property AutoUpdateSettingDaily() As Boolean
        Get
            Return blnAutoUpdateSettingDaily
        End Get
        Set(value As Boolean)
            blnAutoUpdateSettingDaily = value
        End Set
    End Property

    Private blnAutoUpdateSettingWeekly As Boolean = False
    Public Property AutoUpdateSettingWeekly() As Boolean
        Get
            Return blnAutoUpdateSettingWeekly
        End Get
        Set(value As Boolean)
            blnAutoUpdateSettingWeekly = value
        End Set
    End Property

    Private blnAutoUpdateSettingMonthly As Boolean = False
    Public Property AutoUpdateSettingMonthly() As Boolean
        Get
            Return blnAutoUpdateSettingMonthly
        End Get
        Set(value As Boolean)
            blnAutoUpdateSettingMonthly = value
        End Set
    End Property

    ''' <summary>
    ''' No initializer, so this holds Date's default (Date.MinValue) until set. Subtracting it from
    ''' Now gives an interval longer than any daily, weekly or monthly period.
    ''' </summary>
    Private datAutoUpdateLastCheck As Date
    Public Property AutoUpdateLastCheck() As Date
        Get
            Return datAutoUpdateLastCheck
        End Get
        Set(value As Date)
            datAutoUpdateLastCheck = value
        End Set
    End Property

    ''' <summary>
    ''' No initializer. It defaults to False like the other flags.
    ''' </summary>
    Private blnDatabaseBackupCompress As Boolean
    Public Property DatabaseBackupCompress() As Boolean
        Get
            Return blnDatabaseBackupCompress
        End Get
        Set(value As Boolean)
            blnDatabaseBackupCompress = value
        End Set
    End Property

End Class
