Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileNewCatalogue = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileOpenCatalogue = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSeperator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileOpenLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSeperator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.CatalogueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileCatalogueExportedAlbums = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileCatalogueSeperator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileCatalogueItunes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileCatalogueMP3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileExportAlbums = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileImportImages = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileImportLyrics = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileImportMusic = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSeperator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTreeview = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTreeviewSeperator = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewMediaFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewTreeviewFilterAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewTreeviewFilterSeperator = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuViewMusicFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewMusicFilterAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewMusicFilterSeperator = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuViewMusicFilterWithMusic = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewMusicFilterWithoutMusic = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewSeperator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuViewSmallThumbnails = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewMediumThumbnails = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewLargeThumbnails = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewDetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewSperator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuViewTreeviewCollapseAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewTreeviewExpandAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuData = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDataArtistRole = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDataArtistType = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDataComposer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDataComposerRole = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDataCountry = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDataDiscographyGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDataFormat = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDataGenre = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDataMedia = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDataMediaType = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDataMerchant = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDataPackaging = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDataRecordLabel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuArtist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuArtistAddArtist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuArtistSelectArtist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuArtistSeperator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuArtistMaintainArtist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuArtistViewArtistPictures = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAlbum = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAlbumAddAlbum = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAlbumSelectAlbum = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAlbumSeperator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAlbumMaintainAlbum = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAlbumDeleteAlbum = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAlbumSeperator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAlbumAlbumSummary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAlbumViewAlbumArt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTrack = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTrackMaintainTrack = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSong = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSongAddSong = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSongSelectSong = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSongSeperator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSongMaintainSong = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSongMaintainLyrics = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSongDeleteSong = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMiscellaneous = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMiscellaneousDiscography = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMiscellaneousDiscographyAddDiscographyAlbum = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMiscellaneousDiscographyViewDiscography = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDiscographySeperator = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMiscellaneousDiscographyDiscographyReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMiscellaneousWishlist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMiscellaneousWishlistAddWishlistAlbum = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMiscellaneousWishlistViewWishlist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWishlistSeperator = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMiscellaneousWishlistWishlistReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReports = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReportsAlbumByArtist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReportsAlbumByArtistDetailed = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReportsAlbumByArtistThumbnail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReportsAlbumCover = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReportsAlbumWithMissingArtwork = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReportsArtistMediaSummary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReportsArtistByArtistType = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReportDiscography = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReportsMerchantMediaSummary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReportsPurchasesByMerchant = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReportsPurchasesByYear = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReportsSongByComposer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReportWishlist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReportsSeperator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuReportsStatistics = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReportsRedundantData = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsDatabaseUtilities = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsDatabaseUtilitiesBackupDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsDatabaseUtilitiesCompactDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsSeperator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolsColourScheme = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsMerge = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsMergeDataArtist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsMergeDataArtistRole = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsMergeDataArtistType = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsMergeDataComposer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsMergeDataComposerRole = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsMergeDataCountry = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsMergeDataDiscographyGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsMergeDataFormat = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsMergeDataGenre = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsMergeDataMedia = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsMergeDataMerchant = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsMergeDataPackaging = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsMergeDataRecordLabel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsMergeDataSong = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsSepeerator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolsOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpContents = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpCheckForUpdates = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpUpdateFromFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpReportError = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpRequestFeature = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpPleaseDonate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpWEbsite = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpSeperator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuEnterProductKey = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbrMain = New System.Windows.Forms.ToolStrip()
        Me.tbrMainbtnExit = New System.Windows.Forms.ToolStripButton()
        Me.tbrMainSeperator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbrMainbtnArtistAdd = New System.Windows.Forms.ToolStripButton()
        Me.tbrMainbtnArtistMaintain = New System.Windows.Forms.ToolStripButton()
        Me.tbrMainbtnArtistSelect = New System.Windows.Forms.ToolStripButton()
        Me.tbrMainSeperator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbrMainbtnAlbumAdd = New System.Windows.Forms.ToolStripButton()
        Me.tbrMainbtnAlbumMaintain = New System.Windows.Forms.ToolStripButton()
        Me.tbrMainbtnAlbumDelete = New System.Windows.Forms.ToolStripButton()
        Me.tbrMainbtnAlbumSelect = New System.Windows.Forms.ToolStripButton()
        Me.tbrMainSeperator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbrMainbtnTrackMaintain = New System.Windows.Forms.ToolStripButton()
        Me.tbrMainSeperator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbrMainbtnSongAdd = New System.Windows.Forms.ToolStripButton()
        Me.tbrMainbtnSongMaintain = New System.Windows.Forms.ToolStripButton()
        Me.tbrMainbtnSongDelete = New System.Windows.Forms.ToolStripButton()
        Me.tbrMainbtnLyricsMaintain = New System.Windows.Forms.ToolStripButton()
        Me.tbrMainbtnSongSelect = New System.Windows.Forms.ToolStripButton()
        Me.sptMain = New System.Windows.Forms.SplitContainer()
        Me.tvwMain = New System.Windows.Forms.TreeView()
        Me.tbrTreeviewAlphabeticFilter = New System.Windows.Forms.ToolStrip()
        Me.tbrTreeviewAlphabeticFilterbtnFilterA = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeviewAlphabeticFilterbtnFilterB = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeviewAlphabeticFilterbtnFilterC = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeviewAlphabeticFilterbtnFilterD = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeviewAlphabeticFilterbtnFilterE = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeviewAlphabeticFilterbtnFilterF = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeviewAlphabeticFilterbtnFilterG = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeviewAlphabeticFilterbtnFilterH = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeviewAlphabeticFilterbtnFilterI = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeviewAlphabeticFilterbtnFilterJ = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeviewAlphabeticFilterbtnFilterK = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeviewAlphabeticFilterbtnFilterL = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeviewAlphabeticFilterbtnFilterM = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeviewAlphabeticFilterbtnFilterN = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeviewAlphabeticFilterbtnFilterO = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeviewAlphabeticFilterbtnFilterP = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeviewAlphabeticFilterbtnFilterQ = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeviewAlphabeticFilterbtnFilterR = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeviewAlphabeticFilterbtnFilterS = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeviewAlphabeticFilterbtnFilterT = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeviewAlphabeticFilterbtnFilterU = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeviewAlphabeticFilterbtnFilterV = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeviewAlphabeticFilterbtnFilterW = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeviewAlphabeticFilterbtnFilterX = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeviewAlphabeticFilterbtnFilterY = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeviewAlphabeticFilterbtnFilterZ = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeview = New System.Windows.Forms.ToolStrip()
        Me.tbrTreeviewbtnChangeFilterAlphaStatus = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeviewtxtFilter = New System.Windows.Forms.ToolStripTextBox()
        Me.tbrTreeviewbtnGo = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeviewbtnShowAll = New System.Windows.Forms.ToolStripButton()
        Me.tbrTreeviewLblLoading = New System.Windows.Forms.ToolStripLabel()
        Me.tbrTreeviewProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.pctTreeviewBackColor = New System.Windows.Forms.PictureBox()
        Me.lblTemp = New System.Windows.Forms.Label()
        Me.sptArtist = New System.Windows.Forms.SplitContainer()
        Me.fraArtistWebsite = New JBGroupBox()
        Me.rtbArtistWebsite = New System.Windows.Forms.RichTextBox()
        Me.pctArtist = New System.Windows.Forms.PictureBox()
        Me.txtCountry = New System.Windows.Forms.TextBox()
        Me.txtArtistName = New System.Windows.Forms.TextBox()
        Me.fraArtistNotes = New JBGroupBox()
        Me.rtbArtistNotes = New System.Windows.Forms.RichTextBox()
        Me.tabArtists = New System.Windows.Forms.TabControl()
        Me.tabArtistPageAlbum = New System.Windows.Forms.TabPage()
        Me.dgvAlbumDetails = New System.Windows.Forms.DataGridView()
        Me.tabArtistPageDiscography = New System.Windows.Forms.TabPage()
        Me.pnlDiscography = New System.Windows.Forms.Panel()
        Me.pnlArtistThumbnail = New System.Windows.Forms.Panel()
        Me.pnlPictures = New System.Windows.Forms.Panel()
        Me.pctMain = New System.Windows.Forms.PictureBox()
        Me.pctLogo = New System.Windows.Forms.PictureBox()
        Me.sptAlbum = New System.Windows.Forms.SplitContainer()
        Me.fraAlbumCheckboxData = New JBGroupBox()
        Me.dgvAlbumCheckboxData = New System.Windows.Forms.DataGridView()
        Me.dgvAlbumData = New System.Windows.Forms.DataGridView()
        Me.pctAlbum = New System.Windows.Forms.PictureBox()
        Me.txtAlbumName = New System.Windows.Forms.TextBox()
        Me.fraAlbumNotes = New JBGroupBox()
        Me.rtbAlbumNotes = New System.Windows.Forms.RichTextBox()
        Me.tabAlbumDiscs = New System.Windows.Forms.TabControl()
        Me.pnlWishlist = New System.Windows.Forms.Panel()
        Me.dgvWishlist = New System.Windows.Forms.DataGridView()
        Me.sptTrack = New System.Windows.Forms.SplitContainer()
        Me.fraTrackData = New JBGroupBox()
        Me.dgvTrackData = New System.Windows.Forms.DataGridView()
        Me.fraTrackNotes = New JBGroupBox()
        Me.rtbTrackNotes = New System.Windows.Forms.RichTextBox()
        Me.fraSongLyrics = New JBGroupBox()
        Me.rtbSongLyrics = New System.Windows.Forms.RichTextBox()
        Me.rtbTemp = New System.Windows.Forms.RichTextBox()
        Me.txtTrackComposers = New System.Windows.Forms.TextBox()
        Me.txtTrackName = New System.Windows.Forms.TextBox()
        Me.dgvMultiTrack = New System.Windows.Forms.DataGridView()
        Me.dgvAlbumsWithSameSong = New System.Windows.Forms.DataGridView()
        Me.pnlTrackThumbnail = New System.Windows.Forms.Panel()
        Me.tbrMusicPlayer = New System.Windows.Forms.ToolStrip()
        Me.tbrMusicPlayerbtnPlayPause = New System.Windows.Forms.ToolStripSplitButton()
        Me.tbrMusicPlayerbtnStop = New System.Windows.Forms.ToolStripButton()
        Me.tbrMusicPlayerbtnPrevious = New System.Windows.Forms.ToolStripButton()
        Me.tbrMusicPlayerbtnNext = New System.Windows.Forms.ToolStripButton()
        Me.tbrMusicPlayerbtnVolume = New System.Windows.Forms.ToolStripSplitButton()
        Me.tbrMusicPlayerbtnViewVisualisation = New System.Windows.Forms.ToolStripButton()
        Me.tbrMusicPlayerlblTrack = New System.Windows.Forms.ToolStripLabel()
        Me.tbrMusicPlayerlblLength = New System.Windows.Forms.ToolStripLabel()
        Me.tbrMusicPlayerlblSeperator = New System.Windows.Forms.ToolStripLabel()
        Me.tbrMusicPlayerlblAlbumDetails = New System.Windows.Forms.ToolStripLabel()
        Me.imgPicture = New System.Windows.Forms.ImageList(Me.components)
        Me.cmsDgvAlbumsWithSameSongColumnHeader = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.imgPictureThumbnail = New System.Windows.Forms.ImageList(Me.components)
        Me.cmsControlCell = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.imgIcon = New System.Windows.Forms.ImageList(Me.components)
        Me.cmsDgvTrackDetailsColumnHeader = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.imgTreeview = New System.Windows.Forms.ImageList(Me.components)
        Me.cmsDgvAlbumDetailsColumnHeader = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.imgDefaultRatingImages = New System.Windows.Forms.ImageList(Me.components)
        Me.ttpMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.imgReportRatingImages = New System.Windows.Forms.ImageList(Me.components)
        Me.cmsToolbar = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tscMain = New System.Windows.Forms.ToolStripContainer()
        Me.MusicPlayer = New AxWMPLib.AxWindowsMediaPlayer()
        Me.cmsdgvDiscographyStudioColumnHeader = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsDgvWishlistColumnHeader = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tmrMusicPlayer = New System.Windows.Forms.Timer(Me.components)
        Me.imgMediaTypes = New System.Windows.Forms.ImageList(Me.components)
        Me.mnuReportsAlbumValue = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMain.SuspendLayout()
        Me.tbrMain.SuspendLayout()
        Me.sptMain.Panel1.SuspendLayout()
        Me.sptMain.Panel2.SuspendLayout()
        Me.sptMain.SuspendLayout()
        Me.tbrTreeviewAlphabeticFilter.SuspendLayout()
        Me.tbrTreeview.SuspendLayout()
        CType(Me.pctTreeviewBackColor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sptArtist.Panel1.SuspendLayout()
        Me.sptArtist.Panel2.SuspendLayout()
        Me.sptArtist.SuspendLayout()
        Me.fraArtistWebsite.SuspendLayout()
        CType(Me.pctArtist, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraArtistNotes.SuspendLayout()
        Me.tabArtists.SuspendLayout()
        Me.tabArtistPageAlbum.SuspendLayout()
        CType(Me.dgvAlbumDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabArtistPageDiscography.SuspendLayout()
        Me.pnlPictures.SuspendLayout()
        CType(Me.pctMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sptAlbum.Panel1.SuspendLayout()
        Me.sptAlbum.Panel2.SuspendLayout()
        Me.sptAlbum.SuspendLayout()
        Me.fraAlbumCheckboxData.SuspendLayout()
        CType(Me.dgvAlbumCheckboxData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvAlbumData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctAlbum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraAlbumNotes.SuspendLayout()
        Me.pnlWishlist.SuspendLayout()
        CType(Me.dgvWishlist, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sptTrack.Panel1.SuspendLayout()
        Me.sptTrack.Panel2.SuspendLayout()
        Me.sptTrack.SuspendLayout()
        Me.fraTrackData.SuspendLayout()
        CType(Me.dgvTrackData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraTrackNotes.SuspendLayout()
        Me.fraSongLyrics.SuspendLayout()
        CType(Me.dgvMultiTrack, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvAlbumsWithSameSong, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbrMusicPlayer.SuspendLayout()
        Me.tscMain.ContentPanel.SuspendLayout()
        Me.tscMain.TopToolStripPanel.SuspendLayout()
        Me.tscMain.SuspendLayout()
        CType(Me.MusicPlayer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Dock = System.Windows.Forms.DockStyle.None
        Me.mnuMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuTreeview, Me.mnuView, Me.mnuData, Me.mnuArtist, Me.mnuAlbum, Me.mnuTrack, Me.mnuSong, Me.mnuMiscellaneous, Me.mnuReports, Me.mnuTools, Me.mnuHelp})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(1012, 24)
        Me.mnuMain.TabIndex = 0
        Me.mnuMain.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileNewCatalogue, Me.mnuFileOpenCatalogue, Me.mnuFileSeperator1, Me.mnuFileOpenLog, Me.mnuFileSeperator3, Me.CatalogueToolStripMenuItem, Me.mnuFileExport, Me.mnuFileImport, Me.mnuFileSeperator2, Me.mnuFileExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuFileNewCatalogue
        '
        Me.mnuFileNewCatalogue.Name = "mnuFileNewCatalogue"
        Me.mnuFileNewCatalogue.ShortcutKeyDisplayString = ""
        Me.mnuFileNewCatalogue.Size = New System.Drawing.Size(160, 22)
        Me.mnuFileNewCatalogue.Text = "&New Catalogue"
        '
        'mnuFileOpenCatalogue
        '
        Me.mnuFileOpenCatalogue.Name = "mnuFileOpenCatalogue"
        Me.mnuFileOpenCatalogue.Size = New System.Drawing.Size(160, 22)
        Me.mnuFileOpenCatalogue.Text = "&Open Catalogue"
        '
        'mnuFileSeperator1
        '
        Me.mnuFileSeperator1.Name = "mnuFileSeperator1"
        Me.mnuFileSeperator1.Size = New System.Drawing.Size(157, 6)
        '
        'mnuFileOpenLog
        '
        Me.mnuFileOpenLog.Name = "mnuFileOpenLog"
        Me.mnuFileOpenLog.Size = New System.Drawing.Size(160, 22)
        Me.mnuFileOpenLog.Text = "Open &Log"
        '
        'mnuFileSeperator3
        '
        Me.mnuFileSeperator3.Name = "mnuFileSeperator3"
        Me.mnuFileSeperator3.Size = New System.Drawing.Size(157, 6)
        '
        'CatalogueToolStripMenuItem
        '
        Me.CatalogueToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileCatalogueExportedAlbums, Me.mnuFileCatalogueSeperator1, Me.mnuFileCatalogueItunes, Me.mnuFileCatalogueMP3})
        Me.CatalogueToolStripMenuItem.Name = "CatalogueToolStripMenuItem"
        Me.CatalogueToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.CatalogueToolStripMenuItem.Text = "&Catalogue"
        '
        'mnuFileCatalogueExportedAlbums
        '
        Me.mnuFileCatalogueExportedAlbums.Name = "mnuFileCatalogueExportedAlbums"
        Me.mnuFileCatalogueExportedAlbums.Size = New System.Drawing.Size(183, 22)
        Me.mnuFileCatalogueExportedAlbums.Text = "&Exported Albums"
        '
        'mnuFileCatalogueSeperator1
        '
        Me.mnuFileCatalogueSeperator1.Name = "mnuFileCatalogueSeperator1"
        Me.mnuFileCatalogueSeperator1.Size = New System.Drawing.Size(180, 6)
        '
        'mnuFileCatalogueItunes
        '
        Me.mnuFileCatalogueItunes.Name = "mnuFileCatalogueItunes"
        Me.mnuFileCatalogueItunes.Size = New System.Drawing.Size(183, 22)
        Me.mnuFileCatalogueItunes.Text = "&iTunes Music Library"
        '
        'mnuFileCatalogueMP3
        '
        Me.mnuFileCatalogueMP3.Name = "mnuFileCatalogueMP3"
        Me.mnuFileCatalogueMP3.Size = New System.Drawing.Size(183, 22)
        Me.mnuFileCatalogueMP3.Text = "&MP3 / WMA"
        '
        'mnuFileExport
        '
        Me.mnuFileExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileExportAlbums})
        Me.mnuFileExport.Name = "mnuFileExport"
        Me.mnuFileExport.Size = New System.Drawing.Size(160, 22)
        Me.mnuFileExport.Text = "E&xport"
        '
        'mnuFileExportAlbums
        '
        Me.mnuFileExportAlbums.Name = "mnuFileExportAlbums"
        Me.mnuFileExportAlbums.Size = New System.Drawing.Size(115, 22)
        Me.mnuFileExportAlbums.Text = "&Albums"
        '
        'mnuFileImport
        '
        Me.mnuFileImport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileImportImages, Me.mnuFileImportLyrics, Me.mnuFileImportMusic})
        Me.mnuFileImport.Name = "mnuFileImport"
        Me.mnuFileImport.Size = New System.Drawing.Size(160, 22)
        Me.mnuFileImport.Text = "&Import"
        '
        'mnuFileImportImages
        '
        Me.mnuFileImportImages.Name = "mnuFileImportImages"
        Me.mnuFileImportImages.Size = New System.Drawing.Size(112, 22)
        Me.mnuFileImportImages.Text = "&Images"
        '
        'mnuFileImportLyrics
        '
        Me.mnuFileImportLyrics.Name = "mnuFileImportLyrics"
        Me.mnuFileImportLyrics.Size = New System.Drawing.Size(112, 22)
        Me.mnuFileImportLyrics.Text = "&Lyrics"
        '
        'mnuFileImportMusic
        '
        Me.mnuFileImportMusic.Name = "mnuFileImportMusic"
        Me.mnuFileImportMusic.Size = New System.Drawing.Size(112, 22)
        Me.mnuFileImportMusic.Text = "&Music"
        '
        'mnuFileSeperator2
        '
        Me.mnuFileSeperator2.Name = "mnuFileSeperator2"
        Me.mnuFileSeperator2.Size = New System.Drawing.Size(157, 6)
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Name = "mnuFileExit"
        Me.mnuFileExit.Size = New System.Drawing.Size(160, 22)
        Me.mnuFileExit.Text = "&Exit"
        '
        'mnuTreeview
        '
        Me.mnuTreeview.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTreeviewSeperator})
        Me.mnuTreeview.Name = "mnuTreeview"
        Me.mnuTreeview.Size = New System.Drawing.Size(66, 20)
        Me.mnuTreeview.Text = "&Treeview"
        '
        'mnuTreeviewSeperator
        '
        Me.mnuTreeviewSeperator.Name = "mnuTreeviewSeperator"
        Me.mnuTreeviewSeperator.Size = New System.Drawing.Size(57, 6)
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewMediaFilter, Me.mnuViewMusicFilter, Me.mnuViewSeperator1, Me.mnuViewSmallThumbnails, Me.mnuViewMediumThumbnails, Me.mnuViewLargeThumbnails, Me.mnuViewDetails, Me.mnuViewSperator2, Me.mnuViewTreeviewCollapseAll, Me.mnuViewTreeviewExpandAll})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(44, 20)
        Me.mnuView.Text = "&View"
        '
        'mnuViewMediaFilter
        '
        Me.mnuViewMediaFilter.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewTreeviewFilterAll, Me.mnuViewTreeviewFilterSeperator})
        Me.mnuViewMediaFilter.Name = "mnuViewMediaFilter"
        Me.mnuViewMediaFilter.Size = New System.Drawing.Size(185, 22)
        Me.mnuViewMediaFilter.Text = "&Media Filter"
        '
        'mnuViewTreeviewFilterAll
        '
        Me.mnuViewTreeviewFilterAll.Name = "mnuViewTreeviewFilterAll"
        Me.mnuViewTreeviewFilterAll.Size = New System.Drawing.Size(88, 22)
        Me.mnuViewTreeviewFilterAll.Tag = "-1"
        Me.mnuViewTreeviewFilterAll.Text = "&All"
        '
        'mnuViewTreeviewFilterSeperator
        '
        Me.mnuViewTreeviewFilterSeperator.Name = "mnuViewTreeviewFilterSeperator"
        Me.mnuViewTreeviewFilterSeperator.Size = New System.Drawing.Size(85, 6)
        '
        'mnuViewMusicFilter
        '
        Me.mnuViewMusicFilter.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewMusicFilterAll, Me.mnuViewMusicFilterSeperator, Me.mnuViewMusicFilterWithMusic, Me.mnuViewMusicFilterWithoutMusic})
        Me.mnuViewMusicFilter.Name = "mnuViewMusicFilter"
        Me.mnuViewMusicFilter.Size = New System.Drawing.Size(185, 22)
        Me.mnuViewMusicFilter.Text = "M&usic Filter"
        '
        'mnuViewMusicFilterAll
        '
        Me.mnuViewMusicFilterAll.Name = "mnuViewMusicFilterAll"
        Me.mnuViewMusicFilterAll.Size = New System.Drawing.Size(152, 22)
        Me.mnuViewMusicFilterAll.Tag = "All"
        Me.mnuViewMusicFilterAll.Text = "&All"
        '
        'mnuViewMusicFilterSeperator
        '
        Me.mnuViewMusicFilterSeperator.Name = "mnuViewMusicFilterSeperator"
        Me.mnuViewMusicFilterSeperator.Size = New System.Drawing.Size(149, 6)
        '
        'mnuViewMusicFilterWithMusic
        '
        Me.mnuViewMusicFilterWithMusic.Name = "mnuViewMusicFilterWithMusic"
        Me.mnuViewMusicFilterWithMusic.Size = New System.Drawing.Size(152, 22)
        Me.mnuViewMusicFilterWithMusic.Tag = "With Music"
        Me.mnuViewMusicFilterWithMusic.Text = "&With Music"
        '
        'mnuViewMusicFilterWithoutMusic
        '
        Me.mnuViewMusicFilterWithoutMusic.Name = "mnuViewMusicFilterWithoutMusic"
        Me.mnuViewMusicFilterWithoutMusic.Size = New System.Drawing.Size(152, 22)
        Me.mnuViewMusicFilterWithoutMusic.Tag = "Without Music"
        Me.mnuViewMusicFilterWithoutMusic.Text = "W&ithout Music"
        '
        'mnuViewSeperator1
        '
        Me.mnuViewSeperator1.Name = "mnuViewSeperator1"
        Me.mnuViewSeperator1.Size = New System.Drawing.Size(182, 6)
        '
        'mnuViewSmallThumbnails
        '
        Me.mnuViewSmallThumbnails.Name = "mnuViewSmallThumbnails"
        Me.mnuViewSmallThumbnails.Size = New System.Drawing.Size(185, 22)
        Me.mnuViewSmallThumbnails.Text = "&Small Thumbnails"
        '
        'mnuViewMediumThumbnails
        '
        Me.mnuViewMediumThumbnails.Name = "mnuViewMediumThumbnails"
        Me.mnuViewMediumThumbnails.Size = New System.Drawing.Size(185, 22)
        Me.mnuViewMediumThumbnails.Text = "&Medium Thumbnails"
        '
        'mnuViewLargeThumbnails
        '
        Me.mnuViewLargeThumbnails.Name = "mnuViewLargeThumbnails"
        Me.mnuViewLargeThumbnails.Size = New System.Drawing.Size(185, 22)
        Me.mnuViewLargeThumbnails.Text = "&Large Thumbnails"
        '
        'mnuViewDetails
        '
        Me.mnuViewDetails.Name = "mnuViewDetails"
        Me.mnuViewDetails.Size = New System.Drawing.Size(185, 22)
        Me.mnuViewDetails.Text = "&Details"
        '
        'mnuViewSperator2
        '
        Me.mnuViewSperator2.Name = "mnuViewSperator2"
        Me.mnuViewSperator2.Size = New System.Drawing.Size(182, 6)
        '
        'mnuViewTreeviewCollapseAll
        '
        Me.mnuViewTreeviewCollapseAll.Name = "mnuViewTreeviewCollapseAll"
        Me.mnuViewTreeviewCollapseAll.Size = New System.Drawing.Size(185, 22)
        Me.mnuViewTreeviewCollapseAll.Text = "&Collapse All"
        '
        'mnuViewTreeviewExpandAll
        '
        Me.mnuViewTreeviewExpandAll.Name = "mnuViewTreeviewExpandAll"
        Me.mnuViewTreeviewExpandAll.Size = New System.Drawing.Size(185, 22)
        Me.mnuViewTreeviewExpandAll.Text = "&Expand All"
        '
        'mnuData
        '
        Me.mnuData.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDataArtistRole, Me.mnuDataArtistType, Me.mnuDataComposer, Me.mnuDataComposerRole, Me.mnuDataCountry, Me.mnuDataDiscographyGroup, Me.mnuDataFormat, Me.mnuDataGenre, Me.mnuDataMedia, Me.mnuDataMediaType, Me.mnuDataMerchant, Me.mnuDataPackaging, Me.mnuDataRecordLabel})
        Me.mnuData.Name = "mnuData"
        Me.mnuData.Size = New System.Drawing.Size(43, 20)
        Me.mnuData.Text = "&Data"
        '
        'mnuDataArtistRole
        '
        Me.mnuDataArtistRole.Name = "mnuDataArtistRole"
        Me.mnuDataArtistRole.Size = New System.Drawing.Size(176, 22)
        Me.mnuDataArtistRole.Tag = ""
        Me.mnuDataArtistRole.Text = "&Artist Role"
        '
        'mnuDataArtistType
        '
        Me.mnuDataArtistType.Name = "mnuDataArtistType"
        Me.mnuDataArtistType.Size = New System.Drawing.Size(176, 22)
        Me.mnuDataArtistType.Tag = ""
        Me.mnuDataArtistType.Text = "Artist &Type"
        '
        'mnuDataComposer
        '
        Me.mnuDataComposer.Name = "mnuDataComposer"
        Me.mnuDataComposer.Size = New System.Drawing.Size(176, 22)
        Me.mnuDataComposer.Tag = ""
        Me.mnuDataComposer.Text = "&Composer"
        '
        'mnuDataComposerRole
        '
        Me.mnuDataComposerRole.Name = "mnuDataComposerRole"
        Me.mnuDataComposerRole.Size = New System.Drawing.Size(176, 22)
        Me.mnuDataComposerRole.Text = "Compo&ser Role"
        '
        'mnuDataCountry
        '
        Me.mnuDataCountry.Name = "mnuDataCountry"
        Me.mnuDataCountry.Size = New System.Drawing.Size(176, 22)
        Me.mnuDataCountry.Tag = ""
        Me.mnuDataCountry.Text = "C&ountry"
        '
        'mnuDataDiscographyGroup
        '
        Me.mnuDataDiscographyGroup.Name = "mnuDataDiscographyGroup"
        Me.mnuDataDiscographyGroup.Size = New System.Drawing.Size(176, 22)
        Me.mnuDataDiscographyGroup.Text = "&Discography Group"
        '
        'mnuDataFormat
        '
        Me.mnuDataFormat.Name = "mnuDataFormat"
        Me.mnuDataFormat.Size = New System.Drawing.Size(176, 22)
        Me.mnuDataFormat.Text = "&Format"
        '
        'mnuDataGenre
        '
        Me.mnuDataGenre.Name = "mnuDataGenre"
        Me.mnuDataGenre.Size = New System.Drawing.Size(176, 22)
        Me.mnuDataGenre.Tag = ""
        Me.mnuDataGenre.Text = "&Genre"
        '
        'mnuDataMedia
        '
        Me.mnuDataMedia.Name = "mnuDataMedia"
        Me.mnuDataMedia.Size = New System.Drawing.Size(176, 22)
        Me.mnuDataMedia.Tag = ""
        Me.mnuDataMedia.Text = "&Media"
        '
        'mnuDataMediaType
        '
        Me.mnuDataMediaType.Name = "mnuDataMediaType"
        Me.mnuDataMediaType.Size = New System.Drawing.Size(176, 22)
        Me.mnuDataMediaType.Text = "Media &Type"
        '
        'mnuDataMerchant
        '
        Me.mnuDataMerchant.Name = "mnuDataMerchant"
        Me.mnuDataMerchant.Size = New System.Drawing.Size(176, 22)
        Me.mnuDataMerchant.Tag = ""
        Me.mnuDataMerchant.Text = "M&erchant"
        '
        'mnuDataPackaging
        '
        Me.mnuDataPackaging.Name = "mnuDataPackaging"
        Me.mnuDataPackaging.Size = New System.Drawing.Size(176, 22)
        Me.mnuDataPackaging.Tag = ""
        Me.mnuDataPackaging.Text = "&Packaging"
        '
        'mnuDataRecordLabel
        '
        Me.mnuDataRecordLabel.Name = "mnuDataRecordLabel"
        Me.mnuDataRecordLabel.Size = New System.Drawing.Size(176, 22)
        Me.mnuDataRecordLabel.Tag = ""
        Me.mnuDataRecordLabel.Text = "&Record Label"
        '
        'mnuArtist
        '
        Me.mnuArtist.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuArtistAddArtist, Me.mnuArtistSelectArtist, Me.mnuArtistSeperator1, Me.mnuArtistMaintainArtist, Me.mnuArtistViewArtistPictures})
        Me.mnuArtist.Name = "mnuArtist"
        Me.mnuArtist.Size = New System.Drawing.Size(47, 20)
        Me.mnuArtist.Text = "Art&ist"
        '
        'mnuArtistAddArtist
        '
        Me.mnuArtistAddArtist.Name = "mnuArtistAddArtist"
        Me.mnuArtistAddArtist.Size = New System.Drawing.Size(175, 22)
        Me.mnuArtistAddArtist.Text = "&Add Artist"
        '
        'mnuArtistSelectArtist
        '
        Me.mnuArtistSelectArtist.Name = "mnuArtistSelectArtist"
        Me.mnuArtistSelectArtist.Size = New System.Drawing.Size(175, 22)
        Me.mnuArtistSelectArtist.Text = "&Select Artist"
        '
        'mnuArtistSeperator1
        '
        Me.mnuArtistSeperator1.Name = "mnuArtistSeperator1"
        Me.mnuArtistSeperator1.Size = New System.Drawing.Size(172, 6)
        '
        'mnuArtistMaintainArtist
        '
        Me.mnuArtistMaintainArtist.Name = "mnuArtistMaintainArtist"
        Me.mnuArtistMaintainArtist.Size = New System.Drawing.Size(175, 22)
        Me.mnuArtistMaintainArtist.Text = "&Maintain Artist"
        '
        'mnuArtistViewArtistPictures
        '
        Me.mnuArtistViewArtistPictures.Name = "mnuArtistViewArtistPictures"
        Me.mnuArtistViewArtistPictures.Size = New System.Drawing.Size(175, 22)
        Me.mnuArtistViewArtistPictures.Text = "&View Artist Pictures"
        '
        'mnuAlbum
        '
        Me.mnuAlbum.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAlbumAddAlbum, Me.mnuAlbumSelectAlbum, Me.mnuAlbumSeperator1, Me.mnuAlbumMaintainAlbum, Me.mnuAlbumDeleteAlbum, Me.mnuAlbumSeperator2, Me.mnuAlbumAlbumSummary, Me.mnuAlbumViewAlbumArt})
        Me.mnuAlbum.Name = "mnuAlbum"
        Me.mnuAlbum.Size = New System.Drawing.Size(55, 20)
        Me.mnuAlbum.Text = "&Album"
        '
        'mnuAlbumAddAlbum
        '
        Me.mnuAlbumAddAlbum.Name = "mnuAlbumAddAlbum"
        Me.mnuAlbumAddAlbum.Size = New System.Drawing.Size(164, 22)
        Me.mnuAlbumAddAlbum.Text = "&Add Album"
        '
        'mnuAlbumSelectAlbum
        '
        Me.mnuAlbumSelectAlbum.Name = "mnuAlbumSelectAlbum"
        Me.mnuAlbumSelectAlbum.Size = New System.Drawing.Size(164, 22)
        Me.mnuAlbumSelectAlbum.Text = "&Select Album"
        '
        'mnuAlbumSeperator1
        '
        Me.mnuAlbumSeperator1.Name = "mnuAlbumSeperator1"
        Me.mnuAlbumSeperator1.Size = New System.Drawing.Size(161, 6)
        '
        'mnuAlbumMaintainAlbum
        '
        Me.mnuAlbumMaintainAlbum.Name = "mnuAlbumMaintainAlbum"
        Me.mnuAlbumMaintainAlbum.Size = New System.Drawing.Size(164, 22)
        Me.mnuAlbumMaintainAlbum.Text = "&Maintain Album"
        '
        'mnuAlbumDeleteAlbum
        '
        Me.mnuAlbumDeleteAlbum.Name = "mnuAlbumDeleteAlbum"
        Me.mnuAlbumDeleteAlbum.Size = New System.Drawing.Size(164, 22)
        Me.mnuAlbumDeleteAlbum.Text = "&Delete Album"
        '
        'mnuAlbumSeperator2
        '
        Me.mnuAlbumSeperator2.Name = "mnuAlbumSeperator2"
        Me.mnuAlbumSeperator2.Size = New System.Drawing.Size(161, 6)
        '
        'mnuAlbumAlbumSummary
        '
        Me.mnuAlbumAlbumSummary.Name = "mnuAlbumAlbumSummary"
        Me.mnuAlbumAlbumSummary.Size = New System.Drawing.Size(164, 22)
        Me.mnuAlbumAlbumSummary.Text = "Album &Summary"
        '
        'mnuAlbumViewAlbumArt
        '
        Me.mnuAlbumViewAlbumArt.Name = "mnuAlbumViewAlbumArt"
        Me.mnuAlbumViewAlbumArt.Size = New System.Drawing.Size(164, 22)
        Me.mnuAlbumViewAlbumArt.Text = "&View Album Art"
        '
        'mnuTrack
        '
        Me.mnuTrack.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTrackMaintainTrack})
        Me.mnuTrack.Name = "mnuTrack"
        Me.mnuTrack.Size = New System.Drawing.Size(48, 20)
        Me.mnuTrack.Text = "Trac&k"
        '
        'mnuTrackMaintainTrack
        '
        Me.mnuTrackMaintainTrack.Name = "mnuTrackMaintainTrack"
        Me.mnuTrackMaintainTrack.Size = New System.Drawing.Size(153, 22)
        Me.mnuTrackMaintainTrack.Text = "&Maintain Track"
        '
        'mnuSong
        '
        Me.mnuSong.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSongAddSong, Me.mnuSongSelectSong, Me.mnuSongSeperator1, Me.mnuSongMaintainSong, Me.mnuSongMaintainLyrics, Me.mnuSongDeleteSong})
        Me.mnuSong.Name = "mnuSong"
        Me.mnuSong.Size = New System.Drawing.Size(46, 20)
        Me.mnuSong.Text = "&Song"
        '
        'mnuSongAddSong
        '
        Me.mnuSongAddSong.Name = "mnuSongAddSong"
        Me.mnuSongAddSong.Size = New System.Drawing.Size(154, 22)
        Me.mnuSongAddSong.Text = "&Add Song"
        '
        'mnuSongSelectSong
        '
        Me.mnuSongSelectSong.Name = "mnuSongSelectSong"
        Me.mnuSongSelectSong.Size = New System.Drawing.Size(154, 22)
        Me.mnuSongSelectSong.Text = "&Select Song"
        '
        'mnuSongSeperator1
        '
        Me.mnuSongSeperator1.Name = "mnuSongSeperator1"
        Me.mnuSongSeperator1.Size = New System.Drawing.Size(151, 6)
        '
        'mnuSongMaintainSong
        '
        Me.mnuSongMaintainSong.Name = "mnuSongMaintainSong"
        Me.mnuSongMaintainSong.Size = New System.Drawing.Size(154, 22)
        Me.mnuSongMaintainSong.Text = "&Maintain Song"
        '
        'mnuSongMaintainLyrics
        '
        Me.mnuSongMaintainLyrics.Name = "mnuSongMaintainLyrics"
        Me.mnuSongMaintainLyrics.Size = New System.Drawing.Size(154, 22)
        Me.mnuSongMaintainLyrics.Text = "Maintain &Lyrics"
        '
        'mnuSongDeleteSong
        '
        Me.mnuSongDeleteSong.Name = "mnuSongDeleteSong"
        Me.mnuSongDeleteSong.Size = New System.Drawing.Size(154, 22)
        Me.mnuSongDeleteSong.Text = "&Delete Song"
        '
        'mnuMiscellaneous
        '
        Me.mnuMiscellaneous.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMiscellaneousDiscography, Me.mnuMiscellaneousWishlist})
        Me.mnuMiscellaneous.Name = "mnuMiscellaneous"
        Me.mnuMiscellaneous.Size = New System.Drawing.Size(94, 20)
        Me.mnuMiscellaneous.Text = "&Miscellaneous"
        '
        'mnuMiscellaneousDiscography
        '
        Me.mnuMiscellaneousDiscography.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMiscellaneousDiscographyAddDiscographyAlbum, Me.mnuMiscellaneousDiscographyViewDiscography, Me.mnuDiscographySeperator, Me.mnuMiscellaneousDiscographyDiscographyReport})
        Me.mnuMiscellaneousDiscography.Name = "mnuMiscellaneousDiscography"
        Me.mnuMiscellaneousDiscography.Size = New System.Drawing.Size(140, 22)
        Me.mnuMiscellaneousDiscography.Text = "&Discography"
        '
        'mnuMiscellaneousDiscographyAddDiscographyAlbum
        '
        Me.mnuMiscellaneousDiscographyAddDiscographyAlbum.Name = "mnuMiscellaneousDiscographyAddDiscographyAlbum"
        Me.mnuMiscellaneousDiscographyAddDiscographyAlbum.Size = New System.Drawing.Size(204, 22)
        Me.mnuMiscellaneousDiscographyAddDiscographyAlbum.Text = "&Add Discography Album"
        '
        'mnuMiscellaneousDiscographyViewDiscography
        '
        Me.mnuMiscellaneousDiscographyViewDiscography.Name = "mnuMiscellaneousDiscographyViewDiscography"
        Me.mnuMiscellaneousDiscographyViewDiscography.Size = New System.Drawing.Size(204, 22)
        Me.mnuMiscellaneousDiscographyViewDiscography.Tag = ""
        Me.mnuMiscellaneousDiscographyViewDiscography.Text = "&View Discography"
        '
        'mnuDiscographySeperator
        '
        Me.mnuDiscographySeperator.Name = "mnuDiscographySeperator"
        Me.mnuDiscographySeperator.Size = New System.Drawing.Size(201, 6)
        '
        'mnuMiscellaneousDiscographyDiscographyReport
        '
        Me.mnuMiscellaneousDiscographyDiscographyReport.Name = "mnuMiscellaneousDiscographyDiscographyReport"
        Me.mnuMiscellaneousDiscographyDiscographyReport.Size = New System.Drawing.Size(204, 22)
        Me.mnuMiscellaneousDiscographyDiscographyReport.Text = "Discography &Report"
        '
        'mnuMiscellaneousWishlist
        '
        Me.mnuMiscellaneousWishlist.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMiscellaneousWishlistAddWishlistAlbum, Me.mnuMiscellaneousWishlistViewWishlist, Me.mnuWishlistSeperator, Me.mnuMiscellaneousWishlistWishlistReport})
        Me.mnuMiscellaneousWishlist.Name = "mnuMiscellaneousWishlist"
        Me.mnuMiscellaneousWishlist.Size = New System.Drawing.Size(140, 22)
        Me.mnuMiscellaneousWishlist.Text = "&Wishlist"
        '
        'mnuMiscellaneousWishlistAddWishlistAlbum
        '
        Me.mnuMiscellaneousWishlistAddWishlistAlbum.Name = "mnuMiscellaneousWishlistAddWishlistAlbum"
        Me.mnuMiscellaneousWishlistAddWishlistAlbum.Size = New System.Drawing.Size(179, 22)
        Me.mnuMiscellaneousWishlistAddWishlistAlbum.Text = "&Add Wishlist Album"
        '
        'mnuMiscellaneousWishlistViewWishlist
        '
        Me.mnuMiscellaneousWishlistViewWishlist.Name = "mnuMiscellaneousWishlistViewWishlist"
        Me.mnuMiscellaneousWishlistViewWishlist.Size = New System.Drawing.Size(179, 22)
        Me.mnuMiscellaneousWishlistViewWishlist.Text = "&View Wishlist"
        '
        'mnuWishlistSeperator
        '
        Me.mnuWishlistSeperator.Name = "mnuWishlistSeperator"
        Me.mnuWishlistSeperator.Size = New System.Drawing.Size(176, 6)
        '
        'mnuMiscellaneousWishlistWishlistReport
        '
        Me.mnuMiscellaneousWishlistWishlistReport.Name = "mnuMiscellaneousWishlistWishlistReport"
        Me.mnuMiscellaneousWishlistWishlistReport.Size = New System.Drawing.Size(179, 22)
        Me.mnuMiscellaneousWishlistWishlistReport.Text = "Wishlist &Report"
        '
        'mnuReports
        '
        Me.mnuReports.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuReportsAlbumByArtist, Me.mnuReportsAlbumByArtistDetailed, Me.mnuReportsAlbumByArtistThumbnail, Me.mnuReportsAlbumCover, Me.mnuReportsAlbumValue, Me.mnuReportsAlbumWithMissingArtwork, Me.mnuReportsArtistMediaSummary, Me.mnuReportsArtistByArtistType, Me.mnuReportDiscography, Me.mnuReportsMerchantMediaSummary, Me.mnuReportsPurchasesByMerchant, Me.mnuReportsPurchasesByYear, Me.mnuReportsSongByComposer, Me.mnuReportWishlist, Me.mnuReportsSeperator1, Me.mnuReportsStatistics, Me.mnuReportsRedundantData})
        Me.mnuReports.Name = "mnuReports"
        Me.mnuReports.Size = New System.Drawing.Size(59, 20)
        Me.mnuReports.Text = "&Reports"
        '
        'mnuReportsAlbumByArtist
        '
        Me.mnuReportsAlbumByArtist.Name = "mnuReportsAlbumByArtist"
        Me.mnuReportsAlbumByArtist.Size = New System.Drawing.Size(225, 22)
        Me.mnuReportsAlbumByArtist.Text = "&Album by Artist"
        '
        'mnuReportsAlbumByArtistDetailed
        '
        Me.mnuReportsAlbumByArtistDetailed.Name = "mnuReportsAlbumByArtistDetailed"
        Me.mnuReportsAlbumByArtistDetailed.Size = New System.Drawing.Size(225, 22)
        Me.mnuReportsAlbumByArtistDetailed.Text = "Album by Artist &Detailed"
        '
        'mnuReportsAlbumByArtistThumbnail
        '
        Me.mnuReportsAlbumByArtistThumbnail.Name = "mnuReportsAlbumByArtistThumbnail"
        Me.mnuReportsAlbumByArtistThumbnail.Size = New System.Drawing.Size(225, 22)
        Me.mnuReportsAlbumByArtistThumbnail.Text = "Album by Artist &Thumbnail"
        '
        'mnuReportsAlbumCover
        '
        Me.mnuReportsAlbumCover.Name = "mnuReportsAlbumCover"
        Me.mnuReportsAlbumCover.Size = New System.Drawing.Size(225, 22)
        Me.mnuReportsAlbumCover.Text = "Album &Cover"
        '
        'mnuReportsAlbumWithMissingArtwork
        '
        Me.mnuReportsAlbumWithMissingArtwork.Name = "mnuReportsAlbumWithMissingArtwork"
        Me.mnuReportsAlbumWithMissingArtwork.Size = New System.Drawing.Size(225, 22)
        Me.mnuReportsAlbumWithMissingArtwork.Text = "Album with Missing Artwork"
        '
        'mnuReportsArtistMediaSummary
        '
        Me.mnuReportsArtistMediaSummary.Name = "mnuReportsArtistMediaSummary"
        Me.mnuReportsArtistMediaSummary.Size = New System.Drawing.Size(225, 22)
        Me.mnuReportsArtistMediaSummary.Text = "Artist Media &Summary"
        '
        'mnuReportsArtistByArtistType
        '
        Me.mnuReportsArtistByArtistType.Name = "mnuReportsArtistByArtistType"
        Me.mnuReportsArtistByArtistType.Size = New System.Drawing.Size(225, 22)
        Me.mnuReportsArtistByArtistType.Text = "Artist by Artist &Type"
        '
        'mnuReportDiscography
        '
        Me.mnuReportDiscography.Name = "mnuReportDiscography"
        Me.mnuReportDiscography.Size = New System.Drawing.Size(225, 22)
        Me.mnuReportDiscography.Text = "&Discography"
        '
        'mnuReportsMerchantMediaSummary
        '
        Me.mnuReportsMerchantMediaSummary.Name = "mnuReportsMerchantMediaSummary"
        Me.mnuReportsMerchantMediaSummary.Size = New System.Drawing.Size(225, 22)
        Me.mnuReportsMerchantMediaSummary.Text = "&Merchant Media Summary"
        '
        'mnuReportsPurchasesByMerchant
        '
        Me.mnuReportsPurchasesByMerchant.Name = "mnuReportsPurchasesByMerchant"
        Me.mnuReportsPurchasesByMerchant.Size = New System.Drawing.Size(225, 22)
        Me.mnuReportsPurchasesByMerchant.Text = "Purchases by &Merchant"
        '
        'mnuReportsPurchasesByYear
        '
        Me.mnuReportsPurchasesByYear.Name = "mnuReportsPurchasesByYear"
        Me.mnuReportsPurchasesByYear.Size = New System.Drawing.Size(225, 22)
        Me.mnuReportsPurchasesByYear.Text = "Purchases by &Year"
        '
        'mnuReportsSongByComposer
        '
        Me.mnuReportsSongByComposer.Name = "mnuReportsSongByComposer"
        Me.mnuReportsSongByComposer.Size = New System.Drawing.Size(225, 22)
        Me.mnuReportsSongByComposer.Text = "&Song by Composer"
        '
        'mnuReportWishlist
        '
        Me.mnuReportWishlist.Name = "mnuReportWishlist"
        Me.mnuReportWishlist.Size = New System.Drawing.Size(225, 22)
        Me.mnuReportWishlist.Text = "&Wishlist"
        '
        'mnuReportsSeperator1
        '
        Me.mnuReportsSeperator1.Name = "mnuReportsSeperator1"
        Me.mnuReportsSeperator1.Size = New System.Drawing.Size(222, 6)
        '
        'mnuReportsStatistics
        '
        Me.mnuReportsStatistics.Name = "mnuReportsStatistics"
        Me.mnuReportsStatistics.Size = New System.Drawing.Size(225, 22)
        Me.mnuReportsStatistics.Text = "&Catalogue Statistics"
        '
        'mnuReportsRedundantData
        '
        Me.mnuReportsRedundantData.Name = "mnuReportsRedundantData"
        Me.mnuReportsRedundantData.Size = New System.Drawing.Size(225, 22)
        Me.mnuReportsRedundantData.Text = "&Redundant Data"
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsDatabaseUtilities, Me.mnuToolsSeperator1, Me.mnuToolsColourScheme, Me.mnuToolsMerge, Me.mnuToolsSepeerator2, Me.mnuToolsOptions})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(48, 20)
        Me.mnuTools.Text = "T&ools"
        '
        'mnuToolsDatabaseUtilities
        '
        Me.mnuToolsDatabaseUtilities.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsDatabaseUtilitiesBackupDatabase, Me.mnuToolsDatabaseUtilitiesCompactDatabase})
        Me.mnuToolsDatabaseUtilities.Name = "mnuToolsDatabaseUtilities"
        Me.mnuToolsDatabaseUtilities.Size = New System.Drawing.Size(170, 22)
        Me.mnuToolsDatabaseUtilities.Text = "&Catalogue Utilities"
        '
        'mnuToolsDatabaseUtilitiesBackupDatabase
        '
        Me.mnuToolsDatabaseUtilitiesBackupDatabase.Name = "mnuToolsDatabaseUtilitiesBackupDatabase"
        Me.mnuToolsDatabaseUtilitiesBackupDatabase.Size = New System.Drawing.Size(180, 22)
        Me.mnuToolsDatabaseUtilitiesBackupDatabase.Text = "&Backup Catalogue"
        '
        'mnuToolsDatabaseUtilitiesCompactDatabase
        '
        Me.mnuToolsDatabaseUtilitiesCompactDatabase.Name = "mnuToolsDatabaseUtilitiesCompactDatabase"
        Me.mnuToolsDatabaseUtilitiesCompactDatabase.Size = New System.Drawing.Size(180, 22)
        Me.mnuToolsDatabaseUtilitiesCompactDatabase.Text = "&Compact Catalogue"
        '
        'mnuToolsSeperator1
        '
        Me.mnuToolsSeperator1.Name = "mnuToolsSeperator1"
        Me.mnuToolsSeperator1.Size = New System.Drawing.Size(167, 6)
        '
        'mnuToolsColourScheme
        '
        Me.mnuToolsColourScheme.Name = "mnuToolsColourScheme"
        Me.mnuToolsColourScheme.Size = New System.Drawing.Size(170, 22)
        Me.mnuToolsColourScheme.Tag = "Colour_Scheme"
        Me.mnuToolsColourScheme.Text = "Colour &Scheme"
        '
        'mnuToolsMerge
        '
        Me.mnuToolsMerge.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsMergeDataArtist, Me.mnuToolsMergeDataArtistRole, Me.mnuToolsMergeDataArtistType, Me.mnuToolsMergeDataComposer, Me.mnuToolsMergeDataComposerRole, Me.mnuToolsMergeDataCountry, Me.mnuToolsMergeDataDiscographyGroup, Me.mnuToolsMergeDataFormat, Me.mnuToolsMergeDataGenre, Me.mnuToolsMergeDataMedia, Me.mnuToolsMergeDataMerchant, Me.mnuToolsMergeDataPackaging, Me.mnuToolsMergeDataRecordLabel, Me.mnuToolsMergeDataSong})
        Me.mnuToolsMerge.Name = "mnuToolsMerge"
        Me.mnuToolsMerge.Size = New System.Drawing.Size(170, 22)
        Me.mnuToolsMerge.Text = "&Merge Data"
        '
        'mnuToolsMergeDataArtist
        '
        Me.mnuToolsMergeDataArtist.Name = "mnuToolsMergeDataArtist"
        Me.mnuToolsMergeDataArtist.Size = New System.Drawing.Size(176, 22)
        Me.mnuToolsMergeDataArtist.Text = "&Artist"
        '
        'mnuToolsMergeDataArtistRole
        '
        Me.mnuToolsMergeDataArtistRole.Name = "mnuToolsMergeDataArtistRole"
        Me.mnuToolsMergeDataArtistRole.Size = New System.Drawing.Size(176, 22)
        Me.mnuToolsMergeDataArtistRole.Tag = ""
        Me.mnuToolsMergeDataArtistRole.Text = "Artist &Role"
        '
        'mnuToolsMergeDataArtistType
        '
        Me.mnuToolsMergeDataArtistType.Name = "mnuToolsMergeDataArtistType"
        Me.mnuToolsMergeDataArtistType.Size = New System.Drawing.Size(176, 22)
        Me.mnuToolsMergeDataArtistType.Tag = ""
        Me.mnuToolsMergeDataArtistType.Text = "Artist &Type"
        '
        'mnuToolsMergeDataComposer
        '
        Me.mnuToolsMergeDataComposer.Name = "mnuToolsMergeDataComposer"
        Me.mnuToolsMergeDataComposer.Size = New System.Drawing.Size(176, 22)
        Me.mnuToolsMergeDataComposer.Tag = ""
        Me.mnuToolsMergeDataComposer.Text = "&Composer"
        '
        'mnuToolsMergeDataComposerRole
        '
        Me.mnuToolsMergeDataComposerRole.Name = "mnuToolsMergeDataComposerRole"
        Me.mnuToolsMergeDataComposerRole.Size = New System.Drawing.Size(176, 22)
        Me.mnuToolsMergeDataComposerRole.Text = "Compo&ser Role"
        '
        'mnuToolsMergeDataCountry
        '
        Me.mnuToolsMergeDataCountry.Name = "mnuToolsMergeDataCountry"
        Me.mnuToolsMergeDataCountry.Size = New System.Drawing.Size(176, 22)
        Me.mnuToolsMergeDataCountry.Tag = ""
        Me.mnuToolsMergeDataCountry.Text = "C&ountry"
        '
        'mnuToolsMergeDataDiscographyGroup
        '
        Me.mnuToolsMergeDataDiscographyGroup.Name = "mnuToolsMergeDataDiscographyGroup"
        Me.mnuToolsMergeDataDiscographyGroup.Size = New System.Drawing.Size(176, 22)
        Me.mnuToolsMergeDataDiscographyGroup.Text = "&Discography Group"
        '
        'mnuToolsMergeDataFormat
        '
        Me.mnuToolsMergeDataFormat.Name = "mnuToolsMergeDataFormat"
        Me.mnuToolsMergeDataFormat.Size = New System.Drawing.Size(176, 22)
        Me.mnuToolsMergeDataFormat.Text = "&Format"
        '
        'mnuToolsMergeDataGenre
        '
        Me.mnuToolsMergeDataGenre.Name = "mnuToolsMergeDataGenre"
        Me.mnuToolsMergeDataGenre.Size = New System.Drawing.Size(176, 22)
        Me.mnuToolsMergeDataGenre.Tag = ""
        Me.mnuToolsMergeDataGenre.Text = "&Genre"
        '
        'mnuToolsMergeDataMedia
        '
        Me.mnuToolsMergeDataMedia.Name = "mnuToolsMergeDataMedia"
        Me.mnuToolsMergeDataMedia.Size = New System.Drawing.Size(176, 22)
        Me.mnuToolsMergeDataMedia.Tag = ""
        Me.mnuToolsMergeDataMedia.Text = "&Media"
        '
        'mnuToolsMergeDataMerchant
        '
        Me.mnuToolsMergeDataMerchant.Name = "mnuToolsMergeDataMerchant"
        Me.mnuToolsMergeDataMerchant.Size = New System.Drawing.Size(176, 22)
        Me.mnuToolsMergeDataMerchant.Tag = ""
        Me.mnuToolsMergeDataMerchant.Text = "M&erchant"
        '
        'mnuToolsMergeDataPackaging
        '
        Me.mnuToolsMergeDataPackaging.Name = "mnuToolsMergeDataPackaging"
        Me.mnuToolsMergeDataPackaging.Size = New System.Drawing.Size(176, 22)
        Me.mnuToolsMergeDataPackaging.Tag = ""
        Me.mnuToolsMergeDataPackaging.Text = "&Packaging"
        '
        'mnuToolsMergeDataRecordLabel
        '
        Me.mnuToolsMergeDataRecordLabel.Name = "mnuToolsMergeDataRecordLabel"
        Me.mnuToolsMergeDataRecordLabel.Size = New System.Drawing.Size(176, 22)
        Me.mnuToolsMergeDataRecordLabel.Tag = ""
        Me.mnuToolsMergeDataRecordLabel.Text = "&Record Label"
        '
        'mnuToolsMergeDataSong
        '
        Me.mnuToolsMergeDataSong.Name = "mnuToolsMergeDataSong"
        Me.mnuToolsMergeDataSong.Size = New System.Drawing.Size(176, 22)
        Me.mnuToolsMergeDataSong.Text = "&Song"
        '
        'mnuToolsSepeerator2
        '
        Me.mnuToolsSepeerator2.Name = "mnuToolsSepeerator2"
        Me.mnuToolsSepeerator2.Size = New System.Drawing.Size(167, 6)
        '
        'mnuToolsOptions
        '
        Me.mnuToolsOptions.Name = "mnuToolsOptions"
        Me.mnuToolsOptions.Size = New System.Drawing.Size(170, 22)
        Me.mnuToolsOptions.Text = "&Options"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpContents, Me.mnuHelpCheckForUpdates, Me.mnuHelpUpdateFromFile, Me.mnuHelpReportError, Me.mnuHelpRequestFeature, Me.mnuHelpPleaseDonate, Me.mnuHelpWEbsite, Me.mnuHelpSeperator1, Me.mnuEnterProductKey, Me.mnuHelpAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "&Help"
        '
        'mnuHelpContents
        '
        Me.mnuHelpContents.Name = "mnuHelpContents"
        Me.mnuHelpContents.Size = New System.Drawing.Size(173, 22)
        Me.mnuHelpContents.Text = "&Contents"
        '
        'mnuHelpCheckForUpdates
        '
        Me.mnuHelpCheckForUpdates.Name = "mnuHelpCheckForUpdates"
        Me.mnuHelpCheckForUpdates.Size = New System.Drawing.Size(173, 22)
        Me.mnuHelpCheckForUpdates.Text = "Check For &Updates"
        '
        'mnuHelpUpdateFromFile
        '
        Me.mnuHelpUpdateFromFile.Name = "mnuHelpUpdateFromFile"
        Me.mnuHelpUpdateFromFile.Size = New System.Drawing.Size(173, 22)
        Me.mnuHelpUpdateFromFile.Text = "&Update From File"
        '
        'mnuHelpReportError
        '
        Me.mnuHelpReportError.Name = "mnuHelpReportError"
        Me.mnuHelpReportError.Size = New System.Drawing.Size(173, 22)
        Me.mnuHelpReportError.Text = "&Report Error"
        '
        'mnuHelpRequestFeature
        '
        Me.mnuHelpRequestFeature.Name = "mnuHelpRequestFeature"
        Me.mnuHelpRequestFeature.Size = New System.Drawing.Size(173, 22)
        Me.mnuHelpRequestFeature.Text = "Request &Feature"
        '
        'mnuHelpPleaseDonate
        '
        Me.mnuHelpPleaseDonate.Name = "mnuHelpPleaseDonate"
        Me.mnuHelpPleaseDonate.Size = New System.Drawing.Size(173, 22)
        Me.mnuHelpPleaseDonate.Text = "Please &Donate"
        '
        'mnuHelpWEbsite
        '
        Me.mnuHelpWEbsite.Name = "mnuHelpWEbsite"
        Me.mnuHelpWEbsite.Size = New System.Drawing.Size(173, 22)
        Me.mnuHelpWEbsite.Text = "&Website"
        '
        'mnuHelpSeperator1
        '
        Me.mnuHelpSeperator1.Name = "mnuHelpSeperator1"
        Me.mnuHelpSeperator1.Size = New System.Drawing.Size(170, 6)
        '
        'mnuEnterProductKey
        '
        Me.mnuEnterProductKey.Name = "mnuEnterProductKey"
        Me.mnuEnterProductKey.Size = New System.Drawing.Size(173, 22)
        Me.mnuEnterProductKey.Text = "Enter &Product Key"
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Name = "mnuHelpAbout"
        Me.mnuHelpAbout.Size = New System.Drawing.Size(173, 22)
        Me.mnuHelpAbout.Text = "&About"
        '
        'tbrMain
        '
        Me.tbrMain.CanOverflow = False
        Me.tbrMain.Dock = System.Windows.Forms.DockStyle.None
        Me.tbrMain.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbrMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbrMainbtnExit, Me.tbrMainSeperator1, Me.tbrMainbtnArtistAdd, Me.tbrMainbtnArtistMaintain, Me.tbrMainbtnArtistSelect, Me.tbrMainSeperator2, Me.tbrMainbtnAlbumAdd, Me.tbrMainbtnAlbumMaintain, Me.tbrMainbtnAlbumDelete, Me.tbrMainbtnAlbumSelect, Me.tbrMainSeperator3, Me.tbrMainbtnTrackMaintain, Me.tbrMainSeperator4, Me.tbrMainbtnSongAdd, Me.tbrMainbtnSongMaintain, Me.tbrMainbtnSongDelete, Me.tbrMainbtnLyricsMaintain, Me.tbrMainbtnSongSelect})
        Me.tbrMain.Location = New System.Drawing.Point(3, 24)
        Me.tbrMain.Name = "tbrMain"
        Me.tbrMain.Padding = New System.Windows.Forms.Padding(2, 0, 1, 0)
        Me.tbrMain.Size = New System.Drawing.Size(336, 25)
        Me.tbrMain.TabIndex = 2
        '
        'tbrMainbtnExit
        '
        Me.tbrMainbtnExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrMainbtnExit.Image = CType(resources.GetObject("tbrMainbtnExit.Image"), System.Drawing.Image)
        Me.tbrMainbtnExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrMainbtnExit.Name = "tbrMainbtnExit"
        Me.tbrMainbtnExit.Size = New System.Drawing.Size(23, 22)
        Me.tbrMainbtnExit.Text = "Exit"
        '
        'tbrMainSeperator1
        '
        Me.tbrMainSeperator1.Name = "tbrMainSeperator1"
        Me.tbrMainSeperator1.Size = New System.Drawing.Size(6, 25)
        Me.tbrMainSeperator1.Visible = False
        '
        'tbrMainbtnArtistAdd
        '
        Me.tbrMainbtnArtistAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrMainbtnArtistAdd.Image = CType(resources.GetObject("tbrMainbtnArtistAdd.Image"), System.Drawing.Image)
        Me.tbrMainbtnArtistAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrMainbtnArtistAdd.Name = "tbrMainbtnArtistAdd"
        Me.tbrMainbtnArtistAdd.Size = New System.Drawing.Size(23, 22)
        Me.tbrMainbtnArtistAdd.Text = "Add Artist"
        '
        'tbrMainbtnArtistMaintain
        '
        Me.tbrMainbtnArtistMaintain.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrMainbtnArtistMaintain.Image = CType(resources.GetObject("tbrMainbtnArtistMaintain.Image"), System.Drawing.Image)
        Me.tbrMainbtnArtistMaintain.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrMainbtnArtistMaintain.Name = "tbrMainbtnArtistMaintain"
        Me.tbrMainbtnArtistMaintain.Size = New System.Drawing.Size(23, 22)
        Me.tbrMainbtnArtistMaintain.Text = "Maintain Artist"
        '
        'tbrMainbtnArtistSelect
        '
        Me.tbrMainbtnArtistSelect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrMainbtnArtistSelect.Image = CType(resources.GetObject("tbrMainbtnArtistSelect.Image"), System.Drawing.Image)
        Me.tbrMainbtnArtistSelect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrMainbtnArtistSelect.Name = "tbrMainbtnArtistSelect"
        Me.tbrMainbtnArtistSelect.Size = New System.Drawing.Size(23, 22)
        Me.tbrMainbtnArtistSelect.Text = "Select Artist"
        '
        'tbrMainSeperator2
        '
        Me.tbrMainSeperator2.Name = "tbrMainSeperator2"
        Me.tbrMainSeperator2.Size = New System.Drawing.Size(6, 25)
        Me.tbrMainSeperator2.Visible = False
        '
        'tbrMainbtnAlbumAdd
        '
        Me.tbrMainbtnAlbumAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrMainbtnAlbumAdd.Image = CType(resources.GetObject("tbrMainbtnAlbumAdd.Image"), System.Drawing.Image)
        Me.tbrMainbtnAlbumAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrMainbtnAlbumAdd.Name = "tbrMainbtnAlbumAdd"
        Me.tbrMainbtnAlbumAdd.Size = New System.Drawing.Size(23, 22)
        Me.tbrMainbtnAlbumAdd.Text = "Add Album"
        '
        'tbrMainbtnAlbumMaintain
        '
        Me.tbrMainbtnAlbumMaintain.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrMainbtnAlbumMaintain.Image = CType(resources.GetObject("tbrMainbtnAlbumMaintain.Image"), System.Drawing.Image)
        Me.tbrMainbtnAlbumMaintain.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrMainbtnAlbumMaintain.Name = "tbrMainbtnAlbumMaintain"
        Me.tbrMainbtnAlbumMaintain.Size = New System.Drawing.Size(23, 22)
        Me.tbrMainbtnAlbumMaintain.Text = "Maintain Album"
        '
        'tbrMainbtnAlbumDelete
        '
        Me.tbrMainbtnAlbumDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrMainbtnAlbumDelete.Image = CType(resources.GetObject("tbrMainbtnAlbumDelete.Image"), System.Drawing.Image)
        Me.tbrMainbtnAlbumDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrMainbtnAlbumDelete.Name = "tbrMainbtnAlbumDelete"
        Me.tbrMainbtnAlbumDelete.Size = New System.Drawing.Size(23, 22)
        Me.tbrMainbtnAlbumDelete.Text = "Delete Album"
        '
        'tbrMainbtnAlbumSelect
        '
        Me.tbrMainbtnAlbumSelect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrMainbtnAlbumSelect.Image = CType(resources.GetObject("tbrMainbtnAlbumSelect.Image"), System.Drawing.Image)
        Me.tbrMainbtnAlbumSelect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrMainbtnAlbumSelect.Name = "tbrMainbtnAlbumSelect"
        Me.tbrMainbtnAlbumSelect.Size = New System.Drawing.Size(23, 22)
        Me.tbrMainbtnAlbumSelect.Text = "Select Album"
        '
        'tbrMainSeperator3
        '
        Me.tbrMainSeperator3.Name = "tbrMainSeperator3"
        Me.tbrMainSeperator3.Size = New System.Drawing.Size(6, 25)
        Me.tbrMainSeperator3.Visible = False
        '
        'tbrMainbtnTrackMaintain
        '
        Me.tbrMainbtnTrackMaintain.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrMainbtnTrackMaintain.Image = CType(resources.GetObject("tbrMainbtnTrackMaintain.Image"), System.Drawing.Image)
        Me.tbrMainbtnTrackMaintain.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrMainbtnTrackMaintain.Name = "tbrMainbtnTrackMaintain"
        Me.tbrMainbtnTrackMaintain.Size = New System.Drawing.Size(23, 22)
        Me.tbrMainbtnTrackMaintain.Text = "Maintain Track"
        '
        'tbrMainSeperator4
        '
        Me.tbrMainSeperator4.Name = "tbrMainSeperator4"
        Me.tbrMainSeperator4.Size = New System.Drawing.Size(6, 25)
        Me.tbrMainSeperator4.Visible = False
        '
        'tbrMainbtnSongAdd
        '
        Me.tbrMainbtnSongAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrMainbtnSongAdd.Image = CType(resources.GetObject("tbrMainbtnSongAdd.Image"), System.Drawing.Image)
        Me.tbrMainbtnSongAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrMainbtnSongAdd.Name = "tbrMainbtnSongAdd"
        Me.tbrMainbtnSongAdd.Size = New System.Drawing.Size(23, 22)
        Me.tbrMainbtnSongAdd.Text = "Add Song"
        '
        'tbrMainbtnSongMaintain
        '
        Me.tbrMainbtnSongMaintain.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrMainbtnSongMaintain.Image = CType(resources.GetObject("tbrMainbtnSongMaintain.Image"), System.Drawing.Image)
        Me.tbrMainbtnSongMaintain.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrMainbtnSongMaintain.Name = "tbrMainbtnSongMaintain"
        Me.tbrMainbtnSongMaintain.Size = New System.Drawing.Size(23, 22)
        Me.tbrMainbtnSongMaintain.Text = "Maintain Song"
        '
        'tbrMainbtnSongDelete
        '
        Me.tbrMainbtnSongDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrMainbtnSongDelete.Image = CType(resources.GetObject("tbrMainbtnSongDelete.Image"), System.Drawing.Image)
        Me.tbrMainbtnSongDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrMainbtnSongDelete.Name = "tbrMainbtnSongDelete"
        Me.tbrMainbtnSongDelete.Size = New System.Drawing.Size(23, 22)
        Me.tbrMainbtnSongDelete.Tag = "DeleteSong"
        Me.tbrMainbtnSongDelete.Text = "Delete Song"
        '
        'tbrMainbtnLyricsMaintain
        '
        Me.tbrMainbtnLyricsMaintain.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrMainbtnLyricsMaintain.Image = CType(resources.GetObject("tbrMainbtnLyricsMaintain.Image"), System.Drawing.Image)
        Me.tbrMainbtnLyricsMaintain.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrMainbtnLyricsMaintain.Name = "tbrMainbtnLyricsMaintain"
        Me.tbrMainbtnLyricsMaintain.Size = New System.Drawing.Size(23, 22)
        Me.tbrMainbtnLyricsMaintain.Tag = "MaintainLyrics"
        Me.tbrMainbtnLyricsMaintain.Text = "Maintain Lyrics"
        '
        'tbrMainbtnSongSelect
        '
        Me.tbrMainbtnSongSelect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrMainbtnSongSelect.Image = CType(resources.GetObject("tbrMainbtnSongSelect.Image"), System.Drawing.Image)
        Me.tbrMainbtnSongSelect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrMainbtnSongSelect.Name = "tbrMainbtnSongSelect"
        Me.tbrMainbtnSongSelect.Size = New System.Drawing.Size(23, 22)
        Me.tbrMainbtnSongSelect.Tag = "SelectSong"
        Me.tbrMainbtnSongSelect.Text = "Select Song"
        '
        'sptMain
        '
        Me.sptMain.BackColor = System.Drawing.SystemColors.Control
        Me.sptMain.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.sptMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sptMain.Location = New System.Drawing.Point(0, 0)
        Me.sptMain.Name = "sptMain"
        '
        'sptMain.Panel1
        '
        Me.sptMain.Panel1.CausesValidation = False
        Me.sptMain.Panel1.Controls.Add(Me.tvwMain)
        Me.sptMain.Panel1.Controls.Add(Me.tbrTreeviewAlphabeticFilter)
        Me.sptMain.Panel1.Controls.Add(Me.tbrTreeview)
        Me.sptMain.Panel1.Controls.Add(Me.pctTreeviewBackColor)
        Me.sptMain.Panel1.Controls.Add(Me.lblTemp)
        Me.sptMain.Panel1.Tag = ""
        '
        'sptMain.Panel2
        '
        Me.sptMain.Panel2.Controls.Add(Me.sptArtist)
        Me.sptMain.Panel2.Controls.Add(Me.pnlPictures)
        Me.sptMain.Panel2.Controls.Add(Me.sptAlbum)
        Me.sptMain.Panel2.Controls.Add(Me.pnlWishlist)
        Me.sptMain.Panel2.Controls.Add(Me.sptTrack)
        Me.sptMain.Panel2MinSize = 100
        Me.sptMain.Size = New System.Drawing.Size(1012, 626)
        Me.sptMain.SplitterDistance = 266
        Me.sptMain.TabIndex = 5
        Me.sptMain.TabStop = False
        '
        'tvwMain
        '
        Me.tvwMain.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvwMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwMain.Location = New System.Drawing.Point(24, 25)
        Me.tvwMain.Margin = New System.Windows.Forms.Padding(0)
        Me.tvwMain.Name = "tvwMain"
        Me.tvwMain.Size = New System.Drawing.Size(238, 597)
        Me.tvwMain.TabIndex = 0
        '
        'tbrTreeviewAlphabeticFilter
        '
        Me.tbrTreeviewAlphabeticFilter.Dock = System.Windows.Forms.DockStyle.Left
        Me.tbrTreeviewAlphabeticFilter.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tbrTreeviewAlphabeticFilter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbrTreeviewAlphabeticFilterbtnFilterA, Me.tbrTreeviewAlphabeticFilterbtnFilterB, Me.tbrTreeviewAlphabeticFilterbtnFilterC, Me.tbrTreeviewAlphabeticFilterbtnFilterD, Me.tbrTreeviewAlphabeticFilterbtnFilterE, Me.tbrTreeviewAlphabeticFilterbtnFilterF, Me.tbrTreeviewAlphabeticFilterbtnFilterG, Me.tbrTreeviewAlphabeticFilterbtnFilterH, Me.tbrTreeviewAlphabeticFilterbtnFilterI, Me.tbrTreeviewAlphabeticFilterbtnFilterJ, Me.tbrTreeviewAlphabeticFilterbtnFilterK, Me.tbrTreeviewAlphabeticFilterbtnFilterL, Me.tbrTreeviewAlphabeticFilterbtnFilterM, Me.tbrTreeviewAlphabeticFilterbtnFilterN, Me.tbrTreeviewAlphabeticFilterbtnFilterO, Me.tbrTreeviewAlphabeticFilterbtnFilterP, Me.tbrTreeviewAlphabeticFilterbtnFilterQ, Me.tbrTreeviewAlphabeticFilterbtnFilterR, Me.tbrTreeviewAlphabeticFilterbtnFilterS, Me.tbrTreeviewAlphabeticFilterbtnFilterT, Me.tbrTreeviewAlphabeticFilterbtnFilterU, Me.tbrTreeviewAlphabeticFilterbtnFilterV, Me.tbrTreeviewAlphabeticFilterbtnFilterW, Me.tbrTreeviewAlphabeticFilterbtnFilterX, Me.tbrTreeviewAlphabeticFilterbtnFilterY, Me.tbrTreeviewAlphabeticFilterbtnFilterZ})
        Me.tbrTreeviewAlphabeticFilter.Location = New System.Drawing.Point(0, 25)
        Me.tbrTreeviewAlphabeticFilter.Name = "tbrTreeviewAlphabeticFilter"
        Me.tbrTreeviewAlphabeticFilter.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.tbrTreeviewAlphabeticFilter.ShowItemToolTips = False
        Me.tbrTreeviewAlphabeticFilter.Size = New System.Drawing.Size(24, 597)
        Me.tbrTreeviewAlphabeticFilter.TabIndex = 4
        Me.tbrTreeviewAlphabeticFilter.Text = "ToolStrip1"
        '
        'tbrTreeviewAlphabeticFilterbtnFilterA
        '
        Me.tbrTreeviewAlphabeticFilterbtnFilterA.CheckOnClick = True
        Me.tbrTreeviewAlphabeticFilterbtnFilterA.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbrTreeviewAlphabeticFilterbtnFilterA.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tbrTreeviewAlphabeticFilterbtnFilterA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewAlphabeticFilterbtnFilterA.ImageTransparentColor = System.Drawing.Color.DarkGreen
        Me.tbrTreeviewAlphabeticFilterbtnFilterA.Name = "tbrTreeviewAlphabeticFilterbtnFilterA"
        Me.tbrTreeviewAlphabeticFilterbtnFilterA.Size = New System.Drawing.Size(21, 19)
        Me.tbrTreeviewAlphabeticFilterbtnFilterA.Text = "A"
        Me.tbrTreeviewAlphabeticFilterbtnFilterA.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'tbrTreeviewAlphabeticFilterbtnFilterB
        '
        Me.tbrTreeviewAlphabeticFilterbtnFilterB.CheckOnClick = True
        Me.tbrTreeviewAlphabeticFilterbtnFilterB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbrTreeviewAlphabeticFilterbtnFilterB.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tbrTreeviewAlphabeticFilterbtnFilterB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewAlphabeticFilterbtnFilterB.ImageTransparentColor = System.Drawing.Color.DarkGreen
        Me.tbrTreeviewAlphabeticFilterbtnFilterB.Name = "tbrTreeviewAlphabeticFilterbtnFilterB"
        Me.tbrTreeviewAlphabeticFilterbtnFilterB.Size = New System.Drawing.Size(21, 19)
        Me.tbrTreeviewAlphabeticFilterbtnFilterB.Text = "B"
        Me.tbrTreeviewAlphabeticFilterbtnFilterB.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'tbrTreeviewAlphabeticFilterbtnFilterC
        '
        Me.tbrTreeviewAlphabeticFilterbtnFilterC.CheckOnClick = True
        Me.tbrTreeviewAlphabeticFilterbtnFilterC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbrTreeviewAlphabeticFilterbtnFilterC.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tbrTreeviewAlphabeticFilterbtnFilterC.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewAlphabeticFilterbtnFilterC.ImageTransparentColor = System.Drawing.Color.DarkGreen
        Me.tbrTreeviewAlphabeticFilterbtnFilterC.Name = "tbrTreeviewAlphabeticFilterbtnFilterC"
        Me.tbrTreeviewAlphabeticFilterbtnFilterC.Size = New System.Drawing.Size(21, 19)
        Me.tbrTreeviewAlphabeticFilterbtnFilterC.Text = "C"
        Me.tbrTreeviewAlphabeticFilterbtnFilterC.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'tbrTreeviewAlphabeticFilterbtnFilterD
        '
        Me.tbrTreeviewAlphabeticFilterbtnFilterD.CheckOnClick = True
        Me.tbrTreeviewAlphabeticFilterbtnFilterD.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbrTreeviewAlphabeticFilterbtnFilterD.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tbrTreeviewAlphabeticFilterbtnFilterD.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewAlphabeticFilterbtnFilterD.ImageTransparentColor = System.Drawing.Color.DarkGreen
        Me.tbrTreeviewAlphabeticFilterbtnFilterD.Name = "tbrTreeviewAlphabeticFilterbtnFilterD"
        Me.tbrTreeviewAlphabeticFilterbtnFilterD.Size = New System.Drawing.Size(21, 19)
        Me.tbrTreeviewAlphabeticFilterbtnFilterD.Text = "D"
        Me.tbrTreeviewAlphabeticFilterbtnFilterD.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'tbrTreeviewAlphabeticFilterbtnFilterE
        '
        Me.tbrTreeviewAlphabeticFilterbtnFilterE.CheckOnClick = True
        Me.tbrTreeviewAlphabeticFilterbtnFilterE.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbrTreeviewAlphabeticFilterbtnFilterE.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tbrTreeviewAlphabeticFilterbtnFilterE.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewAlphabeticFilterbtnFilterE.ImageTransparentColor = System.Drawing.Color.DarkGreen
        Me.tbrTreeviewAlphabeticFilterbtnFilterE.Name = "tbrTreeviewAlphabeticFilterbtnFilterE"
        Me.tbrTreeviewAlphabeticFilterbtnFilterE.Size = New System.Drawing.Size(21, 19)
        Me.tbrTreeviewAlphabeticFilterbtnFilterE.Text = "E"
        Me.tbrTreeviewAlphabeticFilterbtnFilterE.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'tbrTreeviewAlphabeticFilterbtnFilterF
        '
        Me.tbrTreeviewAlphabeticFilterbtnFilterF.CheckOnClick = True
        Me.tbrTreeviewAlphabeticFilterbtnFilterF.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbrTreeviewAlphabeticFilterbtnFilterF.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tbrTreeviewAlphabeticFilterbtnFilterF.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewAlphabeticFilterbtnFilterF.ImageTransparentColor = System.Drawing.Color.DarkGreen
        Me.tbrTreeviewAlphabeticFilterbtnFilterF.Name = "tbrTreeviewAlphabeticFilterbtnFilterF"
        Me.tbrTreeviewAlphabeticFilterbtnFilterF.Size = New System.Drawing.Size(21, 19)
        Me.tbrTreeviewAlphabeticFilterbtnFilterF.Text = "F"
        Me.tbrTreeviewAlphabeticFilterbtnFilterF.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'tbrTreeviewAlphabeticFilterbtnFilterG
        '
        Me.tbrTreeviewAlphabeticFilterbtnFilterG.CheckOnClick = True
        Me.tbrTreeviewAlphabeticFilterbtnFilterG.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbrTreeviewAlphabeticFilterbtnFilterG.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tbrTreeviewAlphabeticFilterbtnFilterG.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewAlphabeticFilterbtnFilterG.ImageTransparentColor = System.Drawing.Color.DarkGreen
        Me.tbrTreeviewAlphabeticFilterbtnFilterG.Name = "tbrTreeviewAlphabeticFilterbtnFilterG"
        Me.tbrTreeviewAlphabeticFilterbtnFilterG.Size = New System.Drawing.Size(21, 19)
        Me.tbrTreeviewAlphabeticFilterbtnFilterG.Text = "G"
        Me.tbrTreeviewAlphabeticFilterbtnFilterG.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'tbrTreeviewAlphabeticFilterbtnFilterH
        '
        Me.tbrTreeviewAlphabeticFilterbtnFilterH.CheckOnClick = True
        Me.tbrTreeviewAlphabeticFilterbtnFilterH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbrTreeviewAlphabeticFilterbtnFilterH.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tbrTreeviewAlphabeticFilterbtnFilterH.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewAlphabeticFilterbtnFilterH.ImageTransparentColor = System.Drawing.Color.DarkGreen
        Me.tbrTreeviewAlphabeticFilterbtnFilterH.Name = "tbrTreeviewAlphabeticFilterbtnFilterH"
        Me.tbrTreeviewAlphabeticFilterbtnFilterH.Size = New System.Drawing.Size(21, 19)
        Me.tbrTreeviewAlphabeticFilterbtnFilterH.Text = "H"
        Me.tbrTreeviewAlphabeticFilterbtnFilterH.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'tbrTreeviewAlphabeticFilterbtnFilterI
        '
        Me.tbrTreeviewAlphabeticFilterbtnFilterI.CheckOnClick = True
        Me.tbrTreeviewAlphabeticFilterbtnFilterI.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbrTreeviewAlphabeticFilterbtnFilterI.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tbrTreeviewAlphabeticFilterbtnFilterI.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewAlphabeticFilterbtnFilterI.ImageTransparentColor = System.Drawing.Color.DarkGreen
        Me.tbrTreeviewAlphabeticFilterbtnFilterI.Name = "tbrTreeviewAlphabeticFilterbtnFilterI"
        Me.tbrTreeviewAlphabeticFilterbtnFilterI.Size = New System.Drawing.Size(21, 19)
        Me.tbrTreeviewAlphabeticFilterbtnFilterI.Text = "I"
        Me.tbrTreeviewAlphabeticFilterbtnFilterI.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'tbrTreeviewAlphabeticFilterbtnFilterJ
        '
        Me.tbrTreeviewAlphabeticFilterbtnFilterJ.CheckOnClick = True
        Me.tbrTreeviewAlphabeticFilterbtnFilterJ.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbrTreeviewAlphabeticFilterbtnFilterJ.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tbrTreeviewAlphabeticFilterbtnFilterJ.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewAlphabeticFilterbtnFilterJ.ImageTransparentColor = System.Drawing.Color.DarkGreen
        Me.tbrTreeviewAlphabeticFilterbtnFilterJ.Name = "tbrTreeviewAlphabeticFilterbtnFilterJ"
        Me.tbrTreeviewAlphabeticFilterbtnFilterJ.Size = New System.Drawing.Size(21, 19)
        Me.tbrTreeviewAlphabeticFilterbtnFilterJ.Text = "J"
        Me.tbrTreeviewAlphabeticFilterbtnFilterJ.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'tbrTreeviewAlphabeticFilterbtnFilterK
        '
        Me.tbrTreeviewAlphabeticFilterbtnFilterK.CheckOnClick = True
        Me.tbrTreeviewAlphabeticFilterbtnFilterK.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbrTreeviewAlphabeticFilterbtnFilterK.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tbrTreeviewAlphabeticFilterbtnFilterK.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewAlphabeticFilterbtnFilterK.ImageTransparentColor = System.Drawing.Color.DarkGreen
        Me.tbrTreeviewAlphabeticFilterbtnFilterK.Name = "tbrTreeviewAlphabeticFilterbtnFilterK"
        Me.tbrTreeviewAlphabeticFilterbtnFilterK.Size = New System.Drawing.Size(21, 19)
        Me.tbrTreeviewAlphabeticFilterbtnFilterK.Text = "K"
        Me.tbrTreeviewAlphabeticFilterbtnFilterK.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'tbrTreeviewAlphabeticFilterbtnFilterL
        '
        Me.tbrTreeviewAlphabeticFilterbtnFilterL.CheckOnClick = True
        Me.tbrTreeviewAlphabeticFilterbtnFilterL.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbrTreeviewAlphabeticFilterbtnFilterL.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tbrTreeviewAlphabeticFilterbtnFilterL.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewAlphabeticFilterbtnFilterL.ImageTransparentColor = System.Drawing.Color.DarkGreen
        Me.tbrTreeviewAlphabeticFilterbtnFilterL.Name = "tbrTreeviewAlphabeticFilterbtnFilterL"
        Me.tbrTreeviewAlphabeticFilterbtnFilterL.Size = New System.Drawing.Size(21, 19)
        Me.tbrTreeviewAlphabeticFilterbtnFilterL.Text = "L"
        Me.tbrTreeviewAlphabeticFilterbtnFilterL.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'tbrTreeviewAlphabeticFilterbtnFilterM
        '
        Me.tbrTreeviewAlphabeticFilterbtnFilterM.CheckOnClick = True
        Me.tbrTreeviewAlphabeticFilterbtnFilterM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbrTreeviewAlphabeticFilterbtnFilterM.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tbrTreeviewAlphabeticFilterbtnFilterM.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewAlphabeticFilterbtnFilterM.ImageTransparentColor = System.Drawing.Color.DarkGreen
        Me.tbrTreeviewAlphabeticFilterbtnFilterM.Name = "tbrTreeviewAlphabeticFilterbtnFilterM"
        Me.tbrTreeviewAlphabeticFilterbtnFilterM.Size = New System.Drawing.Size(21, 19)
        Me.tbrTreeviewAlphabeticFilterbtnFilterM.Text = "M"
        Me.tbrTreeviewAlphabeticFilterbtnFilterM.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'tbrTreeviewAlphabeticFilterbtnFilterN
        '
        Me.tbrTreeviewAlphabeticFilterbtnFilterN.CheckOnClick = True
        Me.tbrTreeviewAlphabeticFilterbtnFilterN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbrTreeviewAlphabeticFilterbtnFilterN.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tbrTreeviewAlphabeticFilterbtnFilterN.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewAlphabeticFilterbtnFilterN.ImageTransparentColor = System.Drawing.Color.DarkGreen
        Me.tbrTreeviewAlphabeticFilterbtnFilterN.Name = "tbrTreeviewAlphabeticFilterbtnFilterN"
        Me.tbrTreeviewAlphabeticFilterbtnFilterN.Size = New System.Drawing.Size(21, 19)
        Me.tbrTreeviewAlphabeticFilterbtnFilterN.Text = "N"
        Me.tbrTreeviewAlphabeticFilterbtnFilterN.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'tbrTreeviewAlphabeticFilterbtnFilterO
        '
        Me.tbrTreeviewAlphabeticFilterbtnFilterO.CheckOnClick = True
        Me.tbrTreeviewAlphabeticFilterbtnFilterO.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbrTreeviewAlphabeticFilterbtnFilterO.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tbrTreeviewAlphabeticFilterbtnFilterO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewAlphabeticFilterbtnFilterO.ImageTransparentColor = System.Drawing.Color.DarkGreen
        Me.tbrTreeviewAlphabeticFilterbtnFilterO.Name = "tbrTreeviewAlphabeticFilterbtnFilterO"
        Me.tbrTreeviewAlphabeticFilterbtnFilterO.Size = New System.Drawing.Size(21, 19)
        Me.tbrTreeviewAlphabeticFilterbtnFilterO.Text = "O"
        Me.tbrTreeviewAlphabeticFilterbtnFilterO.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'tbrTreeviewAlphabeticFilterbtnFilterP
        '
        Me.tbrTreeviewAlphabeticFilterbtnFilterP.CheckOnClick = True
        Me.tbrTreeviewAlphabeticFilterbtnFilterP.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbrTreeviewAlphabeticFilterbtnFilterP.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tbrTreeviewAlphabeticFilterbtnFilterP.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewAlphabeticFilterbtnFilterP.ImageTransparentColor = System.Drawing.Color.DarkGreen
        Me.tbrTreeviewAlphabeticFilterbtnFilterP.Name = "tbrTreeviewAlphabeticFilterbtnFilterP"
        Me.tbrTreeviewAlphabeticFilterbtnFilterP.Size = New System.Drawing.Size(21, 19)
        Me.tbrTreeviewAlphabeticFilterbtnFilterP.Text = "P"
        Me.tbrTreeviewAlphabeticFilterbtnFilterP.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'tbrTreeviewAlphabeticFilterbtnFilterQ
        '
        Me.tbrTreeviewAlphabeticFilterbtnFilterQ.CheckOnClick = True
        Me.tbrTreeviewAlphabeticFilterbtnFilterQ.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbrTreeviewAlphabeticFilterbtnFilterQ.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tbrTreeviewAlphabeticFilterbtnFilterQ.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewAlphabeticFilterbtnFilterQ.ImageTransparentColor = System.Drawing.Color.DarkGreen
        Me.tbrTreeviewAlphabeticFilterbtnFilterQ.Name = "tbrTreeviewAlphabeticFilterbtnFilterQ"
        Me.tbrTreeviewAlphabeticFilterbtnFilterQ.Size = New System.Drawing.Size(21, 19)
        Me.tbrTreeviewAlphabeticFilterbtnFilterQ.Text = "Q"
        Me.tbrTreeviewAlphabeticFilterbtnFilterQ.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'tbrTreeviewAlphabeticFilterbtnFilterR
        '
        Me.tbrTreeviewAlphabeticFilterbtnFilterR.CheckOnClick = True
        Me.tbrTreeviewAlphabeticFilterbtnFilterR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbrTreeviewAlphabeticFilterbtnFilterR.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tbrTreeviewAlphabeticFilterbtnFilterR.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewAlphabeticFilterbtnFilterR.ImageTransparentColor = System.Drawing.Color.DarkGreen
        Me.tbrTreeviewAlphabeticFilterbtnFilterR.Name = "tbrTreeviewAlphabeticFilterbtnFilterR"
        Me.tbrTreeviewAlphabeticFilterbtnFilterR.Size = New System.Drawing.Size(21, 19)
        Me.tbrTreeviewAlphabeticFilterbtnFilterR.Text = "R"
        Me.tbrTreeviewAlphabeticFilterbtnFilterR.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'tbrTreeviewAlphabeticFilterbtnFilterS
        '
        Me.tbrTreeviewAlphabeticFilterbtnFilterS.CheckOnClick = True
        Me.tbrTreeviewAlphabeticFilterbtnFilterS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbrTreeviewAlphabeticFilterbtnFilterS.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tbrTreeviewAlphabeticFilterbtnFilterS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewAlphabeticFilterbtnFilterS.ImageTransparentColor = System.Drawing.Color.DarkGreen
        Me.tbrTreeviewAlphabeticFilterbtnFilterS.Name = "tbrTreeviewAlphabeticFilterbtnFilterS"
        Me.tbrTreeviewAlphabeticFilterbtnFilterS.Size = New System.Drawing.Size(21, 19)
        Me.tbrTreeviewAlphabeticFilterbtnFilterS.Text = "S"
        Me.tbrTreeviewAlphabeticFilterbtnFilterS.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'tbrTreeviewAlphabeticFilterbtnFilterT
        '
        Me.tbrTreeviewAlphabeticFilterbtnFilterT.CheckOnClick = True
        Me.tbrTreeviewAlphabeticFilterbtnFilterT.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbrTreeviewAlphabeticFilterbtnFilterT.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tbrTreeviewAlphabeticFilterbtnFilterT.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewAlphabeticFilterbtnFilterT.ImageTransparentColor = System.Drawing.Color.DarkGreen
        Me.tbrTreeviewAlphabeticFilterbtnFilterT.Name = "tbrTreeviewAlphabeticFilterbtnFilterT"
        Me.tbrTreeviewAlphabeticFilterbtnFilterT.Size = New System.Drawing.Size(21, 19)
        Me.tbrTreeviewAlphabeticFilterbtnFilterT.Text = "T"
        Me.tbrTreeviewAlphabeticFilterbtnFilterT.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'tbrTreeviewAlphabeticFilterbtnFilterU
        '
        Me.tbrTreeviewAlphabeticFilterbtnFilterU.CheckOnClick = True
        Me.tbrTreeviewAlphabeticFilterbtnFilterU.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbrTreeviewAlphabeticFilterbtnFilterU.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tbrTreeviewAlphabeticFilterbtnFilterU.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewAlphabeticFilterbtnFilterU.ImageTransparentColor = System.Drawing.Color.DarkGreen
        Me.tbrTreeviewAlphabeticFilterbtnFilterU.Name = "tbrTreeviewAlphabeticFilterbtnFilterU"
        Me.tbrTreeviewAlphabeticFilterbtnFilterU.Size = New System.Drawing.Size(21, 19)
        Me.tbrTreeviewAlphabeticFilterbtnFilterU.Text = "U"
        Me.tbrTreeviewAlphabeticFilterbtnFilterU.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'tbrTreeviewAlphabeticFilterbtnFilterV
        '
        Me.tbrTreeviewAlphabeticFilterbtnFilterV.CheckOnClick = True
        Me.tbrTreeviewAlphabeticFilterbtnFilterV.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbrTreeviewAlphabeticFilterbtnFilterV.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tbrTreeviewAlphabeticFilterbtnFilterV.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewAlphabeticFilterbtnFilterV.ImageTransparentColor = System.Drawing.Color.DarkGreen
        Me.tbrTreeviewAlphabeticFilterbtnFilterV.Name = "tbrTreeviewAlphabeticFilterbtnFilterV"
        Me.tbrTreeviewAlphabeticFilterbtnFilterV.Size = New System.Drawing.Size(21, 19)
        Me.tbrTreeviewAlphabeticFilterbtnFilterV.Text = "V"
        Me.tbrTreeviewAlphabeticFilterbtnFilterV.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'tbrTreeviewAlphabeticFilterbtnFilterW
        '
        Me.tbrTreeviewAlphabeticFilterbtnFilterW.CheckOnClick = True
        Me.tbrTreeviewAlphabeticFilterbtnFilterW.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbrTreeviewAlphabeticFilterbtnFilterW.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tbrTreeviewAlphabeticFilterbtnFilterW.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewAlphabeticFilterbtnFilterW.ImageTransparentColor = System.Drawing.Color.DarkGreen
        Me.tbrTreeviewAlphabeticFilterbtnFilterW.Name = "tbrTreeviewAlphabeticFilterbtnFilterW"
        Me.tbrTreeviewAlphabeticFilterbtnFilterW.Size = New System.Drawing.Size(21, 19)
        Me.tbrTreeviewAlphabeticFilterbtnFilterW.Text = "W"
        Me.tbrTreeviewAlphabeticFilterbtnFilterW.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'tbrTreeviewAlphabeticFilterbtnFilterX
        '
        Me.tbrTreeviewAlphabeticFilterbtnFilterX.CheckOnClick = True
        Me.tbrTreeviewAlphabeticFilterbtnFilterX.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbrTreeviewAlphabeticFilterbtnFilterX.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tbrTreeviewAlphabeticFilterbtnFilterX.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewAlphabeticFilterbtnFilterX.ImageTransparentColor = System.Drawing.Color.DarkGreen
        Me.tbrTreeviewAlphabeticFilterbtnFilterX.Name = "tbrTreeviewAlphabeticFilterbtnFilterX"
        Me.tbrTreeviewAlphabeticFilterbtnFilterX.Size = New System.Drawing.Size(21, 19)
        Me.tbrTreeviewAlphabeticFilterbtnFilterX.Text = "X"
        Me.tbrTreeviewAlphabeticFilterbtnFilterX.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'tbrTreeviewAlphabeticFilterbtnFilterY
        '
        Me.tbrTreeviewAlphabeticFilterbtnFilterY.CheckOnClick = True
        Me.tbrTreeviewAlphabeticFilterbtnFilterY.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbrTreeviewAlphabeticFilterbtnFilterY.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tbrTreeviewAlphabeticFilterbtnFilterY.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewAlphabeticFilterbtnFilterY.ImageTransparentColor = System.Drawing.Color.DarkGreen
        Me.tbrTreeviewAlphabeticFilterbtnFilterY.Name = "tbrTreeviewAlphabeticFilterbtnFilterY"
        Me.tbrTreeviewAlphabeticFilterbtnFilterY.Size = New System.Drawing.Size(21, 19)
        Me.tbrTreeviewAlphabeticFilterbtnFilterY.Text = "Y"
        Me.tbrTreeviewAlphabeticFilterbtnFilterY.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'tbrTreeviewAlphabeticFilterbtnFilterZ
        '
        Me.tbrTreeviewAlphabeticFilterbtnFilterZ.CheckOnClick = True
        Me.tbrTreeviewAlphabeticFilterbtnFilterZ.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbrTreeviewAlphabeticFilterbtnFilterZ.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tbrTreeviewAlphabeticFilterbtnFilterZ.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewAlphabeticFilterbtnFilterZ.ImageTransparentColor = System.Drawing.Color.DarkGreen
        Me.tbrTreeviewAlphabeticFilterbtnFilterZ.Name = "tbrTreeviewAlphabeticFilterbtnFilterZ"
        Me.tbrTreeviewAlphabeticFilterbtnFilterZ.Size = New System.Drawing.Size(21, 19)
        Me.tbrTreeviewAlphabeticFilterbtnFilterZ.Text = "Z"
        Me.tbrTreeviewAlphabeticFilterbtnFilterZ.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'tbrTreeview
        '
        Me.tbrTreeview.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbrTreeview.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tbrTreeview.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbrTreeviewbtnChangeFilterAlphaStatus, Me.tbrTreeviewtxtFilter, Me.tbrTreeviewbtnGo, Me.tbrTreeviewbtnShowAll, Me.tbrTreeviewLblLoading, Me.tbrTreeviewProgressBar})
        Me.tbrTreeview.Location = New System.Drawing.Point(0, 0)
        Me.tbrTreeview.Name = "tbrTreeview"
        Me.tbrTreeview.Padding = New System.Windows.Forms.Padding(2, 0, 1, 0)
        Me.tbrTreeview.ShowItemToolTips = False
        Me.tbrTreeview.Size = New System.Drawing.Size(262, 25)
        Me.tbrTreeview.TabIndex = 3
        Me.tbrTreeview.Text = "ToolStrip1"
        '
        'tbrTreeviewbtnChangeFilterAlphaStatus
        '
        Me.tbrTreeviewbtnChangeFilterAlphaStatus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrTreeviewbtnChangeFilterAlphaStatus.Image = CType(resources.GetObject("tbrTreeviewbtnChangeFilterAlphaStatus.Image"), System.Drawing.Image)
        Me.tbrTreeviewbtnChangeFilterAlphaStatus.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewbtnChangeFilterAlphaStatus.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrTreeviewbtnChangeFilterAlphaStatus.Name = "tbrTreeviewbtnChangeFilterAlphaStatus"
        Me.tbrTreeviewbtnChangeFilterAlphaStatus.Size = New System.Drawing.Size(23, 22)
        Me.tbrTreeviewbtnChangeFilterAlphaStatus.Text = "Exit"
        '
        'tbrTreeviewtxtFilter
        '
        Me.tbrTreeviewtxtFilter.AutoSize = False
        Me.tbrTreeviewtxtFilter.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbrTreeviewtxtFilter.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbrTreeviewtxtFilter.Name = "tbrTreeviewtxtFilter"
        Me.tbrTreeviewtxtFilter.Size = New System.Drawing.Size(150, 25)
        '
        'tbrTreeviewbtnGo
        '
        Me.tbrTreeviewbtnGo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbrTreeviewbtnGo.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tbrTreeviewbtnGo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewbtnGo.ImageTransparentColor = System.Drawing.Color.DarkGreen
        Me.tbrTreeviewbtnGo.Name = "tbrTreeviewbtnGo"
        Me.tbrTreeviewbtnGo.Size = New System.Drawing.Size(25, 22)
        Me.tbrTreeviewbtnGo.Text = "Go"
        Me.tbrTreeviewbtnGo.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'tbrTreeviewbtnShowAll
        '
        Me.tbrTreeviewbtnShowAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbrTreeviewbtnShowAll.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tbrTreeviewbtnShowAll.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbrTreeviewbtnShowAll.ImageTransparentColor = System.Drawing.Color.DarkGreen
        Me.tbrTreeviewbtnShowAll.Name = "tbrTreeviewbtnShowAll"
        Me.tbrTreeviewbtnShowAll.Size = New System.Drawing.Size(54, 18)
        Me.tbrTreeviewbtnShowAll.Text = "Show All"
        Me.tbrTreeviewbtnShowAll.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'tbrTreeviewLblLoading
        '
        Me.tbrTreeviewLblLoading.Name = "tbrTreeviewLblLoading"
        Me.tbrTreeviewLblLoading.Size = New System.Drawing.Size(54, 14)
        Me.tbrTreeviewLblLoading.Text = "Loading..."
        '
        'tbrTreeviewProgressBar
        '
        Me.tbrTreeviewProgressBar.AutoSize = False
        Me.tbrTreeviewProgressBar.Name = "tbrTreeviewProgressBar"
        Me.tbrTreeviewProgressBar.Size = New System.Drawing.Size(175, 15)
        '
        'pctTreeviewBackColor
        '
        Me.pctTreeviewBackColor.BackColor = System.Drawing.Color.White
        Me.pctTreeviewBackColor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pctTreeviewBackColor.Location = New System.Drawing.Point(0, 0)
        Me.pctTreeviewBackColor.Name = "pctTreeviewBackColor"
        Me.pctTreeviewBackColor.Size = New System.Drawing.Size(262, 622)
        Me.pctTreeviewBackColor.TabIndex = 72
        Me.pctTreeviewBackColor.TabStop = False
        Me.pctTreeviewBackColor.Tag = "clrControlBack"
        '
        'lblTemp
        '
        Me.lblTemp.AutoSize = True
        Me.lblTemp.Location = New System.Drawing.Point(215, 162)
        Me.lblTemp.Name = "lblTemp"
        Me.lblTemp.Size = New System.Drawing.Size(0, 13)
        Me.lblTemp.TabIndex = 6
        '
        'sptArtist
        '
        Me.sptArtist.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.sptArtist.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.sptArtist.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sptArtist.Location = New System.Drawing.Point(0, 0)
        Me.sptArtist.Name = "sptArtist"
        Me.sptArtist.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'sptArtist.Panel1
        '
        Me.sptArtist.Panel1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.sptArtist.Panel1.Controls.Add(Me.fraArtistWebsite)
        Me.sptArtist.Panel1.Controls.Add(Me.pctArtist)
        Me.sptArtist.Panel1.Controls.Add(Me.txtCountry)
        Me.sptArtist.Panel1.Controls.Add(Me.txtArtistName)
        Me.sptArtist.Panel1.Controls.Add(Me.fraArtistNotes)
        '
        'sptArtist.Panel2
        '
        Me.sptArtist.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.sptArtist.Panel2.Controls.Add(Me.tabArtists)
        Me.sptArtist.Panel2.Controls.Add(Me.pnlArtistThumbnail)
        Me.sptArtist.Size = New System.Drawing.Size(742, 626)
        Me.sptArtist.SplitterDistance = 245
        Me.sptArtist.TabIndex = 9
        Me.sptArtist.TabStop = False
        '
        'fraArtistWebsite
        '
        Me.fraArtistWebsite._BorderColor = System.Drawing.Color.Black
        Me.fraArtistWebsite.Controls.Add(Me.rtbArtistWebsite)
        Me.fraArtistWebsite.Location = New System.Drawing.Point(207, 29)
        Me.fraArtistWebsite.Name = "fraArtistWebsite"
        Me.fraArtistWebsite.Size = New System.Drawing.Size(533, 86)
        Me.fraArtistWebsite.TabIndex = 78
        Me.fraArtistWebsite.TabStop = False
        Me.fraArtistWebsite.Text = "Websites"
        '
        'rtbArtistWebsite
        '
        Me.rtbArtistWebsite.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbArtistWebsite.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbArtistWebsite.Location = New System.Drawing.Point(24, 19)
        Me.rtbArtistWebsite.Name = "rtbArtistWebsite"
        Me.rtbArtistWebsite.Size = New System.Drawing.Size(510, 57)
        Me.rtbArtistWebsite.TabIndex = 76
        Me.rtbArtistWebsite.TabStop = False
        Me.rtbArtistWebsite.Tag = "ReadOnly"
        Me.rtbArtistWebsite.Text = ""
        Me.rtbArtistWebsite.WordWrap = False
        '
        'pctArtist
        '
        Me.pctArtist.ErrorImage = Nothing
        Me.pctArtist.Location = New System.Drawing.Point(5, 52)
        Me.pctArtist.Name = "pctArtist"
        Me.pctArtist.Size = New System.Drawing.Size(201, 202)
        Me.pctArtist.TabIndex = 74
        Me.pctArtist.TabStop = False
        '
        'txtCountry
        '
        Me.txtCountry.AccessibleDescription = "ReadOnly"
        Me.txtCountry.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCountry.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCountry.Location = New System.Drawing.Point(5, 26)
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.Size = New System.Drawing.Size(193, 20)
        Me.txtCountry.TabIndex = 73
        Me.txtCountry.TabStop = False
        Me.txtCountry.Tag = ""
        '
        'txtArtistName
        '
        Me.txtArtistName.AccessibleDescription = "ReadOnly"
        Me.txtArtistName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtArtistName.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtArtistName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtArtistName.Location = New System.Drawing.Point(0, 0)
        Me.txtArtistName.Margin = New System.Windows.Forms.Padding(7, 3, 7, 3)
        Me.txtArtistName.Multiline = True
        Me.txtArtistName.Name = "txtArtistName"
        Me.txtArtistName.Size = New System.Drawing.Size(738, 21)
        Me.txtArtistName.TabIndex = 72
        Me.txtArtistName.TabStop = False
        Me.txtArtistName.Tag = ""
        '
        'fraArtistNotes
        '
        Me.fraArtistNotes._BorderColor = System.Drawing.Color.Black
        Me.fraArtistNotes.Controls.Add(Me.rtbArtistNotes)
        Me.fraArtistNotes.Location = New System.Drawing.Point(204, 121)
        Me.fraArtistNotes.Name = "fraArtistNotes"
        Me.fraArtistNotes.Size = New System.Drawing.Size(533, 140)
        Me.fraArtistNotes.TabIndex = 77
        Me.fraArtistNotes.TabStop = False
        Me.fraArtistNotes.Text = "Notes"
        '
        'rtbArtistNotes
        '
        Me.rtbArtistNotes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbArtistNotes.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbArtistNotes.Location = New System.Drawing.Point(24, 19)
        Me.rtbArtistNotes.Name = "rtbArtistNotes"
        Me.rtbArtistNotes.Size = New System.Drawing.Size(510, 108)
        Me.rtbArtistNotes.TabIndex = 76
        Me.rtbArtistNotes.TabStop = False
        Me.rtbArtistNotes.Tag = "ReadOnly"
        Me.rtbArtistNotes.Text = ""
        Me.rtbArtistNotes.WordWrap = False
        '
        'tabArtists
        '
        Me.tabArtists.Controls.Add(Me.tabArtistPageAlbum)
        Me.tabArtists.Controls.Add(Me.tabArtistPageDiscography)
        Me.tabArtists.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabArtists.Location = New System.Drawing.Point(0, 0)
        Me.tabArtists.Name = "tabArtists"
        Me.tabArtists.SelectedIndex = 0
        Me.tabArtists.Size = New System.Drawing.Size(738, 373)
        Me.tabArtists.TabIndex = 78
        '
        'tabArtistPageAlbum
        '
        Me.tabArtistPageAlbum.Controls.Add(Me.dgvAlbumDetails)
        Me.tabArtistPageAlbum.Location = New System.Drawing.Point(4, 22)
        Me.tabArtistPageAlbum.Name = "tabArtistPageAlbum"
        Me.tabArtistPageAlbum.Padding = New System.Windows.Forms.Padding(3)
        Me.tabArtistPageAlbum.Size = New System.Drawing.Size(730, 347)
        Me.tabArtistPageAlbum.TabIndex = 0
        Me.tabArtistPageAlbum.Text = "Albums"
        Me.tabArtistPageAlbum.UseVisualStyleBackColor = True
        '
        'dgvAlbumDetails
        '
        Me.dgvAlbumDetails.AllowUserToAddRows = False
        Me.dgvAlbumDetails.AllowUserToDeleteRows = False
        Me.dgvAlbumDetails.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAlbumDetails.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvAlbumDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAlbumDetails.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvAlbumDetails.Location = New System.Drawing.Point(4, 6)
        Me.dgvAlbumDetails.Name = "dgvAlbumDetails"
        Me.dgvAlbumDetails.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAlbumDetails.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvAlbumDetails.Size = New System.Drawing.Size(713, 338)
        Me.dgvAlbumDetails.TabIndex = 78
        Me.dgvAlbumDetails.TabStop = False
        '
        'tabArtistPageDiscography
        '
        Me.tabArtistPageDiscography.Controls.Add(Me.pnlDiscography)
        Me.tabArtistPageDiscography.Location = New System.Drawing.Point(4, 22)
        Me.tabArtistPageDiscography.Name = "tabArtistPageDiscography"
        Me.tabArtistPageDiscography.Padding = New System.Windows.Forms.Padding(3)
        Me.tabArtistPageDiscography.Size = New System.Drawing.Size(730, 347)
        Me.tabArtistPageDiscography.TabIndex = 1
        Me.tabArtistPageDiscography.Text = "Discography"
        Me.tabArtistPageDiscography.UseVisualStyleBackColor = True
        '
        'pnlDiscography
        '
        Me.pnlDiscography.AutoScroll = True
        Me.pnlDiscography.AutoScrollMargin = New System.Drawing.Size(7, 7)
        Me.pnlDiscography.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDiscography.Location = New System.Drawing.Point(3, 3)
        Me.pnlDiscography.Name = "pnlDiscography"
        Me.pnlDiscography.Size = New System.Drawing.Size(724, 341)
        Me.pnlDiscography.TabIndex = 79
        Me.pnlDiscography.Tag = "NoBorder"
        '
        'pnlArtistThumbnail
        '
        Me.pnlArtistThumbnail.AutoScroll = True
        Me.pnlArtistThumbnail.BackColor = System.Drawing.SystemColors.Control
        Me.pnlArtistThumbnail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlArtistThumbnail.Location = New System.Drawing.Point(0, 0)
        Me.pnlArtistThumbnail.Name = "pnlArtistThumbnail"
        Me.pnlArtistThumbnail.Size = New System.Drawing.Size(738, 373)
        Me.pnlArtistThumbnail.TabIndex = 0
        Me.pnlArtistThumbnail.Tag = "NoBorder"
        '
        'pnlPictures
        '
        Me.pnlPictures.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.pnlPictures.Controls.Add(Me.pctMain)
        Me.pnlPictures.Controls.Add(Me.pctLogo)
        Me.pnlPictures.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPictures.Location = New System.Drawing.Point(0, 0)
        Me.pnlPictures.Name = "pnlPictures"
        Me.pnlPictures.Size = New System.Drawing.Size(742, 626)
        Me.pnlPictures.TabIndex = 11
        Me.pnlPictures.Tag = "NoBorder"
        '
        'pctMain
        '
        Me.pctMain.BackColor = System.Drawing.SystemColors.Control
        Me.pctMain.ErrorImage = Nothing
        Me.pctMain.Location = New System.Drawing.Point(39, 27)
        Me.pctMain.Name = "pctMain"
        Me.pctMain.Size = New System.Drawing.Size(450, 457)
        Me.pctMain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pctMain.TabIndex = 11
        Me.pctMain.TabStop = False
        '
        'pctLogo
        '
        Me.pctLogo.BackColor = System.Drawing.SystemColors.Control
        Me.pctLogo.ErrorImage = Nothing
        Me.pctLogo.Image = CType(resources.GetObject("pctLogo.Image"), System.Drawing.Image)
        Me.pctLogo.Location = New System.Drawing.Point(104, 100)
        Me.pctLogo.Name = "pctLogo"
        Me.pctLogo.Size = New System.Drawing.Size(256, 75)
        Me.pctLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pctLogo.TabIndex = 10
        Me.pctLogo.TabStop = False
        '
        'sptAlbum
        '
        Me.sptAlbum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.sptAlbum.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sptAlbum.Location = New System.Drawing.Point(0, 0)
        Me.sptAlbum.Name = "sptAlbum"
        Me.sptAlbum.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'sptAlbum.Panel1
        '
        Me.sptAlbum.Panel1.Controls.Add(Me.fraAlbumCheckboxData)
        Me.sptAlbum.Panel1.Controls.Add(Me.dgvAlbumData)
        Me.sptAlbum.Panel1.Controls.Add(Me.pctAlbum)
        Me.sptAlbum.Panel1.Controls.Add(Me.txtAlbumName)
        Me.sptAlbum.Panel1.Controls.Add(Me.fraAlbumNotes)
        '
        'sptAlbum.Panel2
        '
        Me.sptAlbum.Panel2.Controls.Add(Me.tabAlbumDiscs)
        Me.sptAlbum.Size = New System.Drawing.Size(742, 626)
        Me.sptAlbum.SplitterDistance = 306
        Me.sptAlbum.TabIndex = 12
        Me.sptAlbum.TabStop = False
        '
        'fraAlbumCheckboxData
        '
        Me.fraAlbumCheckboxData._BorderColor = System.Drawing.Color.Black
        Me.fraAlbumCheckboxData.Controls.Add(Me.dgvAlbumCheckboxData)
        Me.fraAlbumCheckboxData.Location = New System.Drawing.Point(238, 34)
        Me.fraAlbumCheckboxData.Name = "fraAlbumCheckboxData"
        Me.fraAlbumCheckboxData.Size = New System.Drawing.Size(83, 201)
        Me.fraAlbumCheckboxData.TabIndex = 74
        Me.fraAlbumCheckboxData.TabStop = False
        '
        'dgvAlbumCheckboxData
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAlbumCheckboxData.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvAlbumCheckboxData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAlbumCheckboxData.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvAlbumCheckboxData.Location = New System.Drawing.Point(27, 0)
        Me.dgvAlbumCheckboxData.Name = "dgvAlbumCheckboxData"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAlbumCheckboxData.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvAlbumCheckboxData.Size = New System.Drawing.Size(46, 177)
        Me.dgvAlbumCheckboxData.TabIndex = 71
        Me.dgvAlbumCheckboxData.TabStop = False
        '
        'dgvAlbumData
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAlbumData.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvAlbumData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAlbumData.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgvAlbumData.Location = New System.Drawing.Point(39, 241)
        Me.dgvAlbumData.Name = "dgvAlbumData"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAlbumData.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvAlbumData.Size = New System.Drawing.Size(660, 80)
        Me.dgvAlbumData.TabIndex = 70
        Me.dgvAlbumData.TabStop = False
        '
        'pctAlbum
        '
        Me.pctAlbum.ErrorImage = Nothing
        Me.pctAlbum.Location = New System.Drawing.Point(39, 33)
        Me.pctAlbum.Name = "pctAlbum"
        Me.pctAlbum.Size = New System.Drawing.Size(193, 202)
        Me.pctAlbum.TabIndex = 52
        Me.pctAlbum.TabStop = False
        '
        'txtAlbumName
        '
        Me.txtAlbumName.AccessibleDescription = "ReadOnly"
        Me.txtAlbumName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtAlbumName.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtAlbumName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAlbumName.Location = New System.Drawing.Point(0, 0)
        Me.txtAlbumName.Margin = New System.Windows.Forms.Padding(7, 3, 7, 3)
        Me.txtAlbumName.Multiline = True
        Me.txtAlbumName.Name = "txtAlbumName"
        Me.txtAlbumName.Size = New System.Drawing.Size(738, 21)
        Me.txtAlbumName.TabIndex = 51
        Me.txtAlbumName.TabStop = False
        Me.txtAlbumName.Tag = ""
        '
        'fraAlbumNotes
        '
        Me.fraAlbumNotes._BorderColor = System.Drawing.Color.Black
        Me.fraAlbumNotes.Controls.Add(Me.rtbAlbumNotes)
        Me.fraAlbumNotes.Location = New System.Drawing.Point(317, 27)
        Me.fraAlbumNotes.Name = "fraAlbumNotes"
        Me.fraAlbumNotes.Size = New System.Drawing.Size(411, 202)
        Me.fraAlbumNotes.TabIndex = 75
        Me.fraAlbumNotes.TabStop = False
        Me.fraAlbumNotes.Text = "Notes"
        '
        'rtbAlbumNotes
        '
        Me.rtbAlbumNotes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbAlbumNotes.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbAlbumNotes.Location = New System.Drawing.Point(21, 15)
        Me.rtbAlbumNotes.Name = "rtbAlbumNotes"
        Me.rtbAlbumNotes.Size = New System.Drawing.Size(346, 184)
        Me.rtbAlbumNotes.TabIndex = 54
        Me.rtbAlbumNotes.TabStop = False
        Me.rtbAlbumNotes.Tag = "ReadOnly"
        Me.rtbAlbumNotes.Text = ""
        '
        'tabAlbumDiscs
        '
        Me.tabAlbumDiscs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabAlbumDiscs.Location = New System.Drawing.Point(0, 0)
        Me.tabAlbumDiscs.Name = "tabAlbumDiscs"
        Me.tabAlbumDiscs.SelectedIndex = 0
        Me.tabAlbumDiscs.Size = New System.Drawing.Size(738, 312)
        Me.tabAlbumDiscs.TabIndex = 52
        Me.tabAlbumDiscs.TabStop = False
        '
        'pnlWishlist
        '
        Me.pnlWishlist.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.pnlWishlist.Controls.Add(Me.dgvWishlist)
        Me.pnlWishlist.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlWishlist.Location = New System.Drawing.Point(0, 0)
        Me.pnlWishlist.Name = "pnlWishlist"
        Me.pnlWishlist.Size = New System.Drawing.Size(742, 626)
        Me.pnlWishlist.TabIndex = 11
        Me.pnlWishlist.Tag = "NoBorder"
        '
        'dgvWishlist
        '
        Me.dgvWishlist.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvWishlist.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvWishlist.Location = New System.Drawing.Point(0, 0)
        Me.dgvWishlist.Name = "dgvWishlist"
        Me.dgvWishlist.Size = New System.Drawing.Size(738, 622)
        Me.dgvWishlist.TabIndex = 0
        '
        'sptTrack
        '
        Me.sptTrack.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.sptTrack.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.sptTrack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sptTrack.Location = New System.Drawing.Point(0, 0)
        Me.sptTrack.Name = "sptTrack"
        Me.sptTrack.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'sptTrack.Panel1
        '
        Me.sptTrack.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.sptTrack.Panel1.Controls.Add(Me.fraTrackData)
        Me.sptTrack.Panel1.Controls.Add(Me.fraTrackNotes)
        Me.sptTrack.Panel1.Controls.Add(Me.fraSongLyrics)
        Me.sptTrack.Panel1.Controls.Add(Me.rtbTemp)
        Me.sptTrack.Panel1.Controls.Add(Me.txtTrackComposers)
        Me.sptTrack.Panel1.Controls.Add(Me.txtTrackName)
        '
        'sptTrack.Panel2
        '
        Me.sptTrack.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.sptTrack.Panel2.Controls.Add(Me.dgvMultiTrack)
        Me.sptTrack.Panel2.Controls.Add(Me.dgvAlbumsWithSameSong)
        Me.sptTrack.Panel2.Controls.Add(Me.pnlTrackThumbnail)
        Me.sptTrack.Size = New System.Drawing.Size(742, 626)
        Me.sptTrack.SplitterDistance = 366
        Me.sptTrack.TabIndex = 10
        Me.sptTrack.TabStop = False
        '
        'fraTrackData
        '
        Me.fraTrackData._BorderColor = System.Drawing.Color.Black
        Me.fraTrackData.Controls.Add(Me.dgvTrackData)
        Me.fraTrackData.Location = New System.Drawing.Point(23, 64)
        Me.fraTrackData.Name = "fraTrackData"
        Me.fraTrackData.Size = New System.Drawing.Size(285, 134)
        Me.fraTrackData.TabIndex = 75
        Me.fraTrackData.TabStop = False
        '
        'dgvTrackData
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTrackData.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvTrackData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvTrackData.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgvTrackData.Location = New System.Drawing.Point(24, 17)
        Me.dgvTrackData.Name = "dgvTrackData"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTrackData.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.dgvTrackData.Size = New System.Drawing.Size(255, 86)
        Me.dgvTrackData.TabIndex = 74
        Me.dgvTrackData.TabStop = False
        '
        'fraTrackNotes
        '
        Me.fraTrackNotes._BorderColor = System.Drawing.Color.Black
        Me.fraTrackNotes.Controls.Add(Me.rtbTrackNotes)
        Me.fraTrackNotes.Location = New System.Drawing.Point(8, 200)
        Me.fraTrackNotes.Name = "fraTrackNotes"
        Me.fraTrackNotes.Size = New System.Drawing.Size(319, 179)
        Me.fraTrackNotes.TabIndex = 75
        Me.fraTrackNotes.TabStop = False
        Me.fraTrackNotes.Text = "Notes"
        '
        'rtbTrackNotes
        '
        Me.rtbTrackNotes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbTrackNotes.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbTrackNotes.Location = New System.Drawing.Point(13, 15)
        Me.rtbTrackNotes.Name = "rtbTrackNotes"
        Me.rtbTrackNotes.Size = New System.Drawing.Size(287, 155)
        Me.rtbTrackNotes.TabIndex = 73
        Me.rtbTrackNotes.TabStop = False
        Me.rtbTrackNotes.Tag = "ReadOnly"
        Me.rtbTrackNotes.Text = ""
        Me.rtbTrackNotes.WordWrap = False
        '
        'fraSongLyrics
        '
        Me.fraSongLyrics._BorderColor = System.Drawing.Color.Black
        Me.fraSongLyrics.Controls.Add(Me.rtbSongLyrics)
        Me.fraSongLyrics.Location = New System.Drawing.Point(320, 38)
        Me.fraSongLyrics.Name = "fraSongLyrics"
        Me.fraSongLyrics.Size = New System.Drawing.Size(401, 340)
        Me.fraSongLyrics.TabIndex = 75
        Me.fraSongLyrics.TabStop = False
        Me.fraSongLyrics.Text = "Lyrics"
        '
        'rtbSongLyrics
        '
        Me.rtbSongLyrics.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbSongLyrics.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbSongLyrics.Location = New System.Drawing.Point(22, 19)
        Me.rtbSongLyrics.Name = "rtbSongLyrics"
        Me.rtbSongLyrics.Size = New System.Drawing.Size(342, 313)
        Me.rtbSongLyrics.TabIndex = 74
        Me.rtbSongLyrics.TabStop = False
        Me.rtbSongLyrics.Tag = "ReadOnly"
        Me.rtbSongLyrics.Text = ""
        Me.rtbSongLyrics.WordWrap = False
        '
        'rtbTemp
        '
        Me.rtbTemp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rtbTemp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbTemp.Location = New System.Drawing.Point(648, 327)
        Me.rtbTemp.Name = "rtbTemp"
        Me.rtbTemp.Size = New System.Drawing.Size(87, 51)
        Me.rtbTemp.TabIndex = 75
        Me.rtbTemp.TabStop = False
        Me.rtbTemp.Tag = ""
        Me.rtbTemp.Text = ""
        Me.rtbTemp.Visible = False
        Me.rtbTemp.WordWrap = False
        '
        'txtTrackComposers
        '
        Me.txtTrackComposers.AccessibleDescription = "ReadOnly"
        Me.txtTrackComposers.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTrackComposers.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTrackComposers.Location = New System.Drawing.Point(8, 38)
        Me.txtTrackComposers.Name = "txtTrackComposers"
        Me.txtTrackComposers.Size = New System.Drawing.Size(300, 20)
        Me.txtTrackComposers.TabIndex = 59
        Me.txtTrackComposers.TabStop = False
        Me.txtTrackComposers.Tag = ""
        '
        'txtTrackName
        '
        Me.txtTrackName.AccessibleDescription = "ReadOnly"
        Me.txtTrackName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTrackName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTrackName.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtTrackName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTrackName.Location = New System.Drawing.Point(0, 0)
        Me.txtTrackName.Margin = New System.Windows.Forms.Padding(7, 3, 7, 3)
        Me.txtTrackName.Multiline = True
        Me.txtTrackName.Name = "txtTrackName"
        Me.txtTrackName.Size = New System.Drawing.Size(738, 21)
        Me.txtTrackName.TabIndex = 58
        Me.txtTrackName.TabStop = False
        Me.txtTrackName.Tag = ""
        Me.txtTrackName.WordWrap = False
        '
        'dgvMultiTrack
        '
        Me.dgvMultiTrack.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMultiTrack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvMultiTrack.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvMultiTrack.Location = New System.Drawing.Point(0, 0)
        Me.dgvMultiTrack.Name = "dgvMultiTrack"
        Me.dgvMultiTrack.Size = New System.Drawing.Size(738, 252)
        Me.dgvMultiTrack.TabIndex = 94
        Me.dgvMultiTrack.TabStop = False
        '
        'dgvAlbumsWithSameSong
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAlbumsWithSameSong.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.dgvAlbumsWithSameSong.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAlbumsWithSameSong.DefaultCellStyle = DataGridViewCellStyle14
        Me.dgvAlbumsWithSameSong.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvAlbumsWithSameSong.Location = New System.Drawing.Point(0, 0)
        Me.dgvAlbumsWithSameSong.Name = "dgvAlbumsWithSameSong"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAlbumsWithSameSong.RowHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.dgvAlbumsWithSameSong.Size = New System.Drawing.Size(738, 252)
        Me.dgvAlbumsWithSameSong.TabIndex = 75
        Me.dgvAlbumsWithSameSong.TabStop = False
        '
        'pnlTrackThumbnail
        '
        Me.pnlTrackThumbnail.AutoScroll = True
        Me.pnlTrackThumbnail.BackColor = System.Drawing.SystemColors.Control
        Me.pnlTrackThumbnail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTrackThumbnail.Location = New System.Drawing.Point(0, 0)
        Me.pnlTrackThumbnail.Name = "pnlTrackThumbnail"
        Me.pnlTrackThumbnail.Size = New System.Drawing.Size(738, 252)
        Me.pnlTrackThumbnail.TabIndex = 95
        Me.pnlTrackThumbnail.Tag = "NoBorder"
        '
        'tbrMusicPlayer
        '
        Me.tbrMusicPlayer.Dock = System.Windows.Forms.DockStyle.None
        Me.tbrMusicPlayer.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbrMusicPlayerbtnPlayPause, Me.tbrMusicPlayerbtnStop, Me.tbrMusicPlayerbtnPrevious, Me.tbrMusicPlayerbtnNext, Me.tbrMusicPlayerbtnVolume, Me.tbrMusicPlayerbtnViewVisualisation, Me.tbrMusicPlayerlblTrack, Me.tbrMusicPlayerlblLength, Me.tbrMusicPlayerlblSeperator, Me.tbrMusicPlayerlblAlbumDetails})
        Me.tbrMusicPlayer.Location = New System.Drawing.Point(3, 49)
        Me.tbrMusicPlayer.Name = "tbrMusicPlayer"
        Me.tbrMusicPlayer.Size = New System.Drawing.Size(294, 25)
        Me.tbrMusicPlayer.TabIndex = 14
        '
        'tbrMusicPlayerbtnPlayPause
        '
        Me.tbrMusicPlayerbtnPlayPause.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrMusicPlayerbtnPlayPause.Image = CType(resources.GetObject("tbrMusicPlayerbtnPlayPause.Image"), System.Drawing.Image)
        Me.tbrMusicPlayerbtnPlayPause.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrMusicPlayerbtnPlayPause.Name = "tbrMusicPlayerbtnPlayPause"
        Me.tbrMusicPlayerbtnPlayPause.Size = New System.Drawing.Size(32, 22)
        Me.tbrMusicPlayerbtnPlayPause.Text = "Play"
        '
        'tbrMusicPlayerbtnStop
        '
        Me.tbrMusicPlayerbtnStop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrMusicPlayerbtnStop.Image = CType(resources.GetObject("tbrMusicPlayerbtnStop.Image"), System.Drawing.Image)
        Me.tbrMusicPlayerbtnStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrMusicPlayerbtnStop.Name = "tbrMusicPlayerbtnStop"
        Me.tbrMusicPlayerbtnStop.Size = New System.Drawing.Size(23, 22)
        Me.tbrMusicPlayerbtnStop.Text = "Stop"
        '
        'tbrMusicPlayerbtnPrevious
        '
        Me.tbrMusicPlayerbtnPrevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrMusicPlayerbtnPrevious.Image = CType(resources.GetObject("tbrMusicPlayerbtnPrevious.Image"), System.Drawing.Image)
        Me.tbrMusicPlayerbtnPrevious.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrMusicPlayerbtnPrevious.Name = "tbrMusicPlayerbtnPrevious"
        Me.tbrMusicPlayerbtnPrevious.Size = New System.Drawing.Size(23, 22)
        Me.tbrMusicPlayerbtnPrevious.Text = "Previous"
        '
        'tbrMusicPlayerbtnNext
        '
        Me.tbrMusicPlayerbtnNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrMusicPlayerbtnNext.Image = CType(resources.GetObject("tbrMusicPlayerbtnNext.Image"), System.Drawing.Image)
        Me.tbrMusicPlayerbtnNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrMusicPlayerbtnNext.Name = "tbrMusicPlayerbtnNext"
        Me.tbrMusicPlayerbtnNext.Size = New System.Drawing.Size(23, 22)
        Me.tbrMusicPlayerbtnNext.Text = "Next"
        '
        'tbrMusicPlayerbtnVolume
        '
        Me.tbrMusicPlayerbtnVolume.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrMusicPlayerbtnVolume.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrMusicPlayerbtnVolume.Name = "tbrMusicPlayerbtnVolume"
        Me.tbrMusicPlayerbtnVolume.Size = New System.Drawing.Size(16, 22)
        Me.tbrMusicPlayerbtnVolume.Text = "Mute"
        '
        'tbrMusicPlayerbtnViewVisualisation
        '
        Me.tbrMusicPlayerbtnViewVisualisation.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrMusicPlayerbtnViewVisualisation.Image = CType(resources.GetObject("tbrMusicPlayerbtnViewVisualisation.Image"), System.Drawing.Image)
        Me.tbrMusicPlayerbtnViewVisualisation.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrMusicPlayerbtnViewVisualisation.Name = "tbrMusicPlayerbtnViewVisualisation"
        Me.tbrMusicPlayerbtnViewVisualisation.Size = New System.Drawing.Size(23, 22)
        Me.tbrMusicPlayerbtnViewVisualisation.ToolTipText = "View Visualisation"
        Me.tbrMusicPlayerbtnViewVisualisation.Visible = False
        '
        'tbrMusicPlayerlblTrack
        '
        Me.tbrMusicPlayerlblTrack.AutoSize = False
        Me.tbrMusicPlayerlblTrack.Name = "tbrMusicPlayerlblTrack"
        Me.tbrMusicPlayerlblTrack.Size = New System.Drawing.Size(50, 22)
        '
        'tbrMusicPlayerlblLength
        '
        Me.tbrMusicPlayerlblLength.AutoSize = False
        Me.tbrMusicPlayerlblLength.Name = "tbrMusicPlayerlblLength"
        Me.tbrMusicPlayerlblLength.Size = New System.Drawing.Size(40, 22)
        '
        'tbrMusicPlayerlblSeperator
        '
        Me.tbrMusicPlayerlblSeperator.AutoSize = False
        Me.tbrMusicPlayerlblSeperator.Name = "tbrMusicPlayerlblSeperator"
        Me.tbrMusicPlayerlblSeperator.Size = New System.Drawing.Size(25, 22)
        '
        'tbrMusicPlayerlblAlbumDetails
        '
        Me.tbrMusicPlayerlblAlbumDetails.AutoSize = False
        Me.tbrMusicPlayerlblAlbumDetails.Name = "tbrMusicPlayerlblAlbumDetails"
        Me.tbrMusicPlayerlblAlbumDetails.Size = New System.Drawing.Size(50, 22)
        '
        'imgPicture
        '
        Me.imgPicture.ImageStream = CType(resources.GetObject("imgPicture.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgPicture.TransparentColor = System.Drawing.Color.Transparent
        Me.imgPicture.Images.SetKeyName(0, "NoImage")
        Me.imgPicture.Images.SetKeyName(1, "ImageNotFound")
        Me.imgPicture.Images.SetKeyName(2, "Report_WhiteLarge")
        Me.imgPicture.Images.SetKeyName(3, "UnableToLoadImage")
        '
        'cmsDgvAlbumsWithSameSongColumnHeader
        '
        Me.cmsDgvAlbumsWithSameSongColumnHeader.Name = "cmsDataGridColumnHeader"
        Me.cmsDgvAlbumsWithSameSongColumnHeader.Size = New System.Drawing.Size(61, 4)
        '
        'imgPictureThumbnail
        '
        Me.imgPictureThumbnail.ImageStream = CType(resources.GetObject("imgPictureThumbnail.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgPictureThumbnail.TransparentColor = System.Drawing.Color.Transparent
        Me.imgPictureThumbnail.Images.SetKeyName(0, "NoImage")
        Me.imgPictureThumbnail.Images.SetKeyName(1, "ImageNotFound")
        Me.imgPictureThumbnail.Images.SetKeyName(2, "UnableToLoadImage")
        '
        'cmsControlCell
        '
        Me.cmsControlCell.Name = "cmsDataGridColumnHeader"
        Me.cmsControlCell.Size = New System.Drawing.Size(61, 4)
        '
        'imgIcon
        '
        Me.imgIcon.ImageStream = CType(resources.GetObject("imgIcon.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgIcon.TransparentColor = System.Drawing.Color.Empty
        Me.imgIcon.Images.SetKeyName(0, "Add")
        Me.imgIcon.Images.SetKeyName(1, "AlbumAdd")
        Me.imgIcon.Images.SetKeyName(2, "AlbumDelete")
        Me.imgIcon.Images.SetKeyName(3, "AlbumMaintain")
        Me.imgIcon.Images.SetKeyName(4, "AlbumSelect")
        Me.imgIcon.Images.SetKeyName(5, "ArtistAdd")
        Me.imgIcon.Images.SetKeyName(6, "ArtistDelete")
        Me.imgIcon.Images.SetKeyName(7, "ArtistMaintain")
        Me.imgIcon.Images.SetKeyName(8, "ArtistSelect")
        Me.imgIcon.Images.SetKeyName(9, "ArtistTypeAdd")
        Me.imgIcon.Images.SetKeyName(10, "ArtistTypeDelete")
        Me.imgIcon.Images.SetKeyName(11, "ArtistTypeMaintain")
        Me.imgIcon.Images.SetKeyName(12, "ArrowDown")
        Me.imgIcon.Images.SetKeyName(13, "ArrowUp")
        Me.imgIcon.Images.SetKeyName(14, "ArrowLeft")
        Me.imgIcon.Images.SetKeyName(15, "ArrowRight")
        Me.imgIcon.Images.SetKeyName(16, "Autonumber")
        Me.imgIcon.Images.SetKeyName(17, "ComposerAdd")
        Me.imgIcon.Images.SetKeyName(18, "ComposerDelete")
        Me.imgIcon.Images.SetKeyName(19, "ComposerMaintain")
        Me.imgIcon.Images.SetKeyName(20, "CountryAdd")
        Me.imgIcon.Images.SetKeyName(21, "CountryDelete")
        Me.imgIcon.Images.SetKeyName(22, "CountryMaintain")
        Me.imgIcon.Images.SetKeyName(23, "Delete")
        Me.imgIcon.Images.SetKeyName(24, "DoubleArrowDown")
        Me.imgIcon.Images.SetKeyName(25, "DoubleArrowUp")
        Me.imgIcon.Images.SetKeyName(26, "EditCopy")
        Me.imgIcon.Images.SetKeyName(27, "EditCut")
        Me.imgIcon.Images.SetKeyName(28, "EditDelete")
        Me.imgIcon.Images.SetKeyName(29, "EditPaste")
        Me.imgIcon.Images.SetKeyName(30, "Exit")
        Me.imgIcon.Images.SetKeyName(31, "Font")
        Me.imgIcon.Images.SetKeyName(32, "FontBold")
        Me.imgIcon.Images.SetKeyName(33, "FontItalic")
        Me.imgIcon.Images.SetKeyName(34, "FontUnderline")
        Me.imgIcon.Images.SetKeyName(35, "LyricsMaintain")
        Me.imgIcon.Images.SetKeyName(36, "MerchantAdd")
        Me.imgIcon.Images.SetKeyName(37, "MerchantDelete")
        Me.imgIcon.Images.SetKeyName(38, "MerchantMaintain")
        Me.imgIcon.Images.SetKeyName(39, "NewFile")
        Me.imgIcon.Images.SetKeyName(40, "OpenFile")
        Me.imgIcon.Images.SetKeyName(41, "PackagingAdd")
        Me.imgIcon.Images.SetKeyName(42, "PackagingDelete")
        Me.imgIcon.Images.SetKeyName(43, "PackagingMaintain")
        Me.imgIcon.Images.SetKeyName(44, "Report")
        Me.imgIcon.Images.SetKeyName(45, "SongAdd")
        Me.imgIcon.Images.SetKeyName(46, "SongDelete")
        Me.imgIcon.Images.SetKeyName(47, "SongMaintain")
        Me.imgIcon.Images.SetKeyName(48, "SongSelect")
        Me.imgIcon.Images.SetKeyName(49, "TrackAdd")
        Me.imgIcon.Images.SetKeyName(50, "TrackDelete")
        Me.imgIcon.Images.SetKeyName(51, "TrackMaintain")
        Me.imgIcon.Images.SetKeyName(52, "TrackTextAdd")
        Me.imgIcon.Images.SetKeyName(53, "TrackBonusTextAdd")
        Me.imgIcon.Images.SetKeyName(54, "LengthAdd")
        Me.imgIcon.Images.SetKeyName(55, "ImportLengths")
        Me.imgIcon.Images.SetKeyName(56, "MusicNext")
        Me.imgIcon.Images.SetKeyName(57, "MusicPrevious")
        Me.imgIcon.Images.SetKeyName(58, "MusicPause")
        Me.imgIcon.Images.SetKeyName(59, "MusicPlay")
        Me.imgIcon.Images.SetKeyName(60, "MusicStop")
        Me.imgIcon.Images.SetKeyName(61, "MusicVolume")
        Me.imgIcon.Images.SetKeyName(62, "MediaAdd")
        Me.imgIcon.Images.SetKeyName(63, "MediaDelete")
        Me.imgIcon.Images.SetKeyName(64, "MediaMaintain")
        Me.imgIcon.Images.SetKeyName(65, "MusicViewVisualisation")
        Me.imgIcon.Images.SetKeyName(66, "DiscMaintain")
        Me.imgIcon.Images.SetKeyName(67, "ArtistViewPicture")
        Me.imgIcon.Images.SetKeyName(68, "AlbumViewArt")
        Me.imgIcon.Images.SetKeyName(69, "MusicImport")
        Me.imgIcon.Images.SetKeyName(70, "LyricsImport")
        Me.imgIcon.Images.SetKeyName(71, "ClearAll")
        Me.imgIcon.Images.SetKeyName(72, "SelectAll")
        Me.imgIcon.Images.SetKeyName(73, "MusicVolumeMuted")
        Me.imgIcon.Images.SetKeyName(74, "GenreAdd")
        Me.imgIcon.Images.SetKeyName(75, "GenreDelete")
        Me.imgIcon.Images.SetKeyName(76, "GenreMaintain")
        Me.imgIcon.Images.SetKeyName(77, "ColourSchemeAdd")
        Me.imgIcon.Images.SetKeyName(78, "ColourSchemeDelete")
        Me.imgIcon.Images.SetKeyName(79, "ColourSchemeMaintain")
        Me.imgIcon.Images.SetKeyName(80, "MusicRemove")
        Me.imgIcon.Images.SetKeyName(81, "TrackConcatenate")
        '
        'cmsDgvTrackDetailsColumnHeader
        '
        Me.cmsDgvTrackDetailsColumnHeader.Name = "cmsDataGridColumnHeader"
        Me.cmsDgvTrackDetailsColumnHeader.Size = New System.Drawing.Size(61, 4)
        '
        'imgTreeview
        '
        Me.imgTreeview.ImageStream = CType(resources.GetObject("imgTreeview.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgTreeview.TransparentColor = System.Drawing.Color.Transparent
        Me.imgTreeview.Images.SetKeyName(0, "NoImage")
        Me.imgTreeview.Images.SetKeyName(1, "Artist")
        Me.imgTreeview.Images.SetKeyName(2, "ArtistType")
        Me.imgTreeview.Images.SetKeyName(3, "Composer")
        Me.imgTreeview.Images.SetKeyName(4, "Track")
        Me.imgTreeview.Images.SetKeyName(5, "Song")
        Me.imgTreeview.Images.SetKeyName(6, "Country")
        Me.imgTreeview.Images.SetKeyName(7, "Merchant")
        Me.imgTreeview.Images.SetKeyName(8, "Year")
        Me.imgTreeview.Images.SetKeyName(9, "Packaging")
        Me.imgTreeview.Images.SetKeyName(10, "Genre")
        '
        'cmsDgvAlbumDetailsColumnHeader
        '
        Me.cmsDgvAlbumDetailsColumnHeader.Name = "cmsDataGridColumnHeader"
        Me.cmsDgvAlbumDetailsColumnHeader.Size = New System.Drawing.Size(61, 4)
        '
        'imgDefaultRatingImages
        '
        Me.imgDefaultRatingImages.ImageStream = CType(resources.GetObject("imgDefaultRatingImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgDefaultRatingImages.TransparentColor = System.Drawing.Color.Transparent
        Me.imgDefaultRatingImages.Images.SetKeyName(0, "-1")
        Me.imgDefaultRatingImages.Images.SetKeyName(1, "0")
        Me.imgDefaultRatingImages.Images.SetKeyName(2, "5")
        Me.imgDefaultRatingImages.Images.SetKeyName(3, "10")
        Me.imgDefaultRatingImages.Images.SetKeyName(4, "15")
        Me.imgDefaultRatingImages.Images.SetKeyName(5, "20")
        Me.imgDefaultRatingImages.Images.SetKeyName(6, "25")
        Me.imgDefaultRatingImages.Images.SetKeyName(7, "30")
        Me.imgDefaultRatingImages.Images.SetKeyName(8, "35")
        Me.imgDefaultRatingImages.Images.SetKeyName(9, "40")
        Me.imgDefaultRatingImages.Images.SetKeyName(10, "45")
        Me.imgDefaultRatingImages.Images.SetKeyName(11, "50")
        '
        'imgReportRatingImages
        '
        Me.imgReportRatingImages.ImageStream = CType(resources.GetObject("imgReportRatingImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgReportRatingImages.TransparentColor = System.Drawing.Color.Transparent
        Me.imgReportRatingImages.Images.SetKeyName(0, "Report-1")
        Me.imgReportRatingImages.Images.SetKeyName(1, "Report0")
        Me.imgReportRatingImages.Images.SetKeyName(2, "Report5")
        Me.imgReportRatingImages.Images.SetKeyName(3, "Report10")
        Me.imgReportRatingImages.Images.SetKeyName(4, "Report15")
        Me.imgReportRatingImages.Images.SetKeyName(5, "Report20")
        Me.imgReportRatingImages.Images.SetKeyName(6, "Report25")
        Me.imgReportRatingImages.Images.SetKeyName(7, "Report30")
        Me.imgReportRatingImages.Images.SetKeyName(8, "Report35")
        Me.imgReportRatingImages.Images.SetKeyName(9, "Report40")
        Me.imgReportRatingImages.Images.SetKeyName(10, "Report45")
        Me.imgReportRatingImages.Images.SetKeyName(11, "Report50")
        '
        'cmsToolbar
        '
        Me.cmsToolbar.Name = "cmsDataGridColumnHeader"
        Me.cmsToolbar.Size = New System.Drawing.Size(61, 4)
        '
        'tscMain
        '
        '
        'tscMain.BottomToolStripPanel
        '
        Me.tscMain.BottomToolStripPanel.Tag = "tscMainBottomPanel"
        '
        'tscMain.ContentPanel
        '
        Me.tscMain.ContentPanel.AutoScroll = True
        Me.tscMain.ContentPanel.Controls.Add(Me.sptMain)
        Me.tscMain.ContentPanel.Controls.Add(Me.MusicPlayer)
        Me.tscMain.ContentPanel.Size = New System.Drawing.Size(1012, 626)
        Me.tscMain.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'tscMain.LeftToolStripPanel
        '
        Me.tscMain.LeftToolStripPanel.Tag = "tscMainLeftPanel"
        Me.tscMain.Location = New System.Drawing.Point(0, 0)
        Me.tscMain.Name = "tscMain"
        '
        'tscMain.RightToolStripPanel
        '
        Me.tscMain.RightToolStripPanel.Tag = "tscMainRightPanel"
        Me.tscMain.Size = New System.Drawing.Size(1012, 700)
        Me.tscMain.TabIndex = 76
        Me.tscMain.Text = "ToolStripContainer1"
        '
        'tscMain.TopToolStripPanel
        '
        Me.tscMain.TopToolStripPanel.Controls.Add(Me.mnuMain)
        Me.tscMain.TopToolStripPanel.Controls.Add(Me.tbrMain)
        Me.tscMain.TopToolStripPanel.Controls.Add(Me.tbrMusicPlayer)
        Me.tscMain.TopToolStripPanel.Tag = "tscMainTopPanel"
        '
        'MusicPlayer
        '
        Me.MusicPlayer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MusicPlayer.Enabled = True
        Me.MusicPlayer.Location = New System.Drawing.Point(0, 0)
        Me.MusicPlayer.Name = "MusicPlayer"
        Me.MusicPlayer.OcxState = CType(resources.GetObject("MusicPlayer.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MusicPlayer.Size = New System.Drawing.Size(1012, 626)
        Me.MusicPlayer.TabIndex = 74
        Me.MusicPlayer.Visible = False
        '
        'cmsdgvDiscographyStudioColumnHeader
        '
        Me.cmsdgvDiscographyStudioColumnHeader.Name = "cmsDataGridColumnHeader"
        Me.cmsdgvDiscographyStudioColumnHeader.Size = New System.Drawing.Size(61, 4)
        '
        'cmsDgvWishlistColumnHeader
        '
        Me.cmsDgvWishlistColumnHeader.Name = "cmsDataGridColumnHeader"
        Me.cmsDgvWishlistColumnHeader.Size = New System.Drawing.Size(61, 4)
        '
        'tmrMusicPlayer
        '
        Me.tmrMusicPlayer.Interval = 800
        '
        'imgMediaTypes
        '
        Me.imgMediaTypes.ImageStream = CType(resources.GetObject("imgMediaTypes.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMediaTypes.TransparentColor = System.Drawing.Color.Transparent
        Me.imgMediaTypes.Images.SetKeyName(0, "Cassette Tape")
        Me.imgMediaTypes.Images.SetKeyName(1, "CD")
        Me.imgMediaTypes.Images.SetKeyName(2, "CD-R")
        Me.imgMediaTypes.Images.SetKeyName(3, "Vinyl")
        Me.imgMediaTypes.Images.SetKeyName(4, "iTunes")
        Me.imgMediaTypes.Images.SetKeyName(5, "MP3")
        Me.imgMediaTypes.Images.SetKeyName(6, "New")
        '
        'mnuReportsAlbumValue
        '
        Me.mnuReportsAlbumValue.Name = "mnuReportsAlbumValue"
        Me.mnuReportsAlbumValue.Size = New System.Drawing.Size(225, 22)
        Me.mnuReportsAlbumValue.Text = "Album &Value"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1012, 700)
        Me.Controls.Add(Me.tscMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuMain
        Me.Name = "frmMain"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "QuataBex"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.tbrMain.ResumeLayout(False)
        Me.tbrMain.PerformLayout()
        Me.sptMain.Panel1.ResumeLayout(False)
        Me.sptMain.Panel1.PerformLayout()
        Me.sptMain.Panel2.ResumeLayout(False)
        Me.sptMain.ResumeLayout(False)
        Me.tbrTreeviewAlphabeticFilter.ResumeLayout(False)
        Me.tbrTreeviewAlphabeticFilter.PerformLayout()
        Me.tbrTreeview.ResumeLayout(False)
        Me.tbrTreeview.PerformLayout()
        CType(Me.pctTreeviewBackColor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sptArtist.Panel1.ResumeLayout(False)
        Me.sptArtist.Panel1.PerformLayout()
        Me.sptArtist.Panel2.ResumeLayout(False)
        Me.sptArtist.ResumeLayout(False)
        Me.fraArtistWebsite.ResumeLayout(False)
        CType(Me.pctArtist, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraArtistNotes.ResumeLayout(False)
        Me.tabArtists.ResumeLayout(False)
        Me.tabArtistPageAlbum.ResumeLayout(False)
        CType(Me.dgvAlbumDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabArtistPageDiscography.ResumeLayout(False)
        Me.pnlPictures.ResumeLayout(False)
        Me.pnlPictures.PerformLayout()
        CType(Me.pctMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sptAlbum.Panel1.ResumeLayout(False)
        Me.sptAlbum.Panel1.PerformLayout()
        Me.sptAlbum.Panel2.ResumeLayout(False)
        Me.sptAlbum.ResumeLayout(False)
        Me.fraAlbumCheckboxData.ResumeLayout(False)
        CType(Me.dgvAlbumCheckboxData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvAlbumData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctAlbum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraAlbumNotes.ResumeLayout(False)
        Me.pnlWishlist.ResumeLayout(False)
        CType(Me.dgvWishlist, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sptTrack.Panel1.ResumeLayout(False)
        Me.sptTrack.Panel1.PerformLayout()
        Me.sptTrack.Panel2.ResumeLayout(False)
        Me.sptTrack.ResumeLayout(False)
        Me.fraTrackData.ResumeLayout(False)
        CType(Me.dgvTrackData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraTrackNotes.ResumeLayout(False)
        Me.fraSongLyrics.ResumeLayout(False)
        CType(Me.dgvMultiTrack, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvAlbumsWithSameSong, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbrMusicPlayer.ResumeLayout(False)
        Me.tbrMusicPlayer.PerformLayout()
        Me.tscMain.ContentPanel.ResumeLayout(False)
        Me.tscMain.TopToolStripPanel.ResumeLayout(False)
        Me.tscMain.TopToolStripPanel.PerformLayout()
        Me.tscMain.ResumeLayout(False)
        Me.tscMain.PerformLayout()
        CType(Me.MusicPlayer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
