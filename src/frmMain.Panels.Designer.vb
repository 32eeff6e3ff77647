Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuAlbumSelectAlbum As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTrackMaintainTrack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSongAddSong As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSongMaintainSong As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSongMaintainLyrics As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSongSelectSong As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSongSeperator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSongDeleteSong As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsDatabaseUtilities As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsDatabaseUtilitiesBackupDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsDatabaseUtilitiesCompactDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpContents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpSeperator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelpAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsDgvAlbumDetailsColumnHeader As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tbrMainbtnAlbumDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrMainbtnLyricsMaintain As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrMainbtnSongDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuReportsAlbumByArtist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReportsAlbumByArtistDetailed As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReportsArtistByArtistType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReportsPurchasesByMerchant As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReportsPurchasesByYear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReportsSongByComposer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbrTreeviewLblLoading As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tbrTreeviewProgressBar As System.Windows.Forms.ToolStripProgressBar

    'Artist
    Friend WithEvents sptArtist As System.Windows.Forms.SplitContainer
    Friend WithEvents pctArtist As System.Windows.Forms.PictureBox
    Friend WithEvents txtCountry As System.Windows.Forms.TextBox
    Friend WithEvents txtArtistName As System.Windows.Forms.TextBox

    'Track
    Friend WithEvents sptTrack As System.Windows.Forms.SplitContainer
    Friend WithEvents txtTrackComposers As System.Windows.Forms.TextBox
    Friend WithEvents txtTrackName As System.Windows.Forms.TextBox
    Friend WithEvents dgvAlbumsWithSameSong As System.Windows.Forms.DataGridView

    'Main
    Friend WithEvents pnlPictures As System.Windows.Forms.Panel
    Friend WithEvents pnlWishlist As System.Windows.Forms.Panel

    Friend WithEvents pctMain As System.Windows.Forms.PictureBox
    Friend WithEvents pctLogo As System.Windows.Forms.PictureBox

    'Album
    Friend WithEvents sptAlbum As System.Windows.Forms.SplitContainer
    Friend WithEvents txtAlbumName As System.Windows.Forms.TextBox
    Friend WithEvents tabAlbumDiscs As System.Windows.Forms.TabControl
End Class
