Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuAlbumAddAlbum As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CatalogueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileCatalogueItunes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileCatalogueMP3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileExportAlbums As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileCatalogueExportedAlbums As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileCatalogueSeperator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuReportWishlist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReportDiscography As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsMerge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsMergeDataArtistRole As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsMergeDataArtistType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsMergeDataComposer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsMergeDataComposerRole As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsMergeDataCountry As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsMergeDataFormat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsMergeDataGenre As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsMergeDataMedia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsMergeDataMerchant As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsMergeDataPackaging As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsMergeDataRecordLabel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsMergeDataArtist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReportsRedundantData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMiscellaneousDiscography As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMiscellaneousDiscographyAddDiscographyAlbum As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDiscographySeperator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuMiscellaneousDiscographyViewDiscography As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMiscellaneousDiscographyDiscographyReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMiscellaneousWishlist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMiscellaneousWishlistAddWishlistAlbum As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWishlistSeperator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuMiscellaneousWishlistWishlistReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMiscellaneousWishlistViewWishlist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsMergeDataSong As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpCheckForUpdates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpWEbsite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpReportError As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpUpdateFromFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabArtists As System.Windows.Forms.TabControl
    Friend WithEvents tabArtistPageAlbum As System.Windows.Forms.TabPage

End Class
