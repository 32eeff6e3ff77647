Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuDataGenre As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReportsStatistics As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dgvAlbumData As System.Windows.Forms.DataGridView
    Friend WithEvents dgvAlbumCheckboxData As System.Windows.Forms.DataGridView
    Friend WithEvents tbrTreeviewbtnChangeFilterAlphaStatus As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgvTrackData As System.Windows.Forms.DataGridView
    Friend WithEvents pctTreeviewBackColor As System.Windows.Forms.PictureBox
    Friend WithEvents mnuReportsSeperator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileOpenCatalogue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileNewCatalogue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReportsArtistMediaSummary As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tbrTreeviewtxtFilter As System.Windows.Forms.ToolStripTextBox
    Private WithEvents lblTemp As System.Windows.Forms.Label
    Friend WithEvents mnuArtistSeperator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAlbumViewAlbumArt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuArtistViewArtistPictures As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTreeview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTreeviewSeperator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pnlArtistThumbnail As System.Windows.Forms.Panel
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewDetails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewSmallThumbnails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttpMain As System.Windows.Forms.ToolTip
    Friend WithEvents mnuReportsMerchantMediaSummary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDataComposerRole As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents imgDefaultRatingImages As System.Windows.Forms.ImageList
    Friend WithEvents mnuToolsOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewLargeThumbnails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rtbTemp As System.Windows.Forms.RichTextBox
    Friend WithEvents mnuViewMediumThumbnails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dgvMultiTrack As System.Windows.Forms.DataGridView
    Friend WithEvents pnlTrackThumbnail As System.Windows.Forms.Panel
    Public WithEvents imgReportRatingImages As System.Windows.Forms.ImageList
    Friend WithEvents mnuReportsAlbumByArtistThumbnail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewMediaFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewSeperator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuViewTreeviewFilterAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsToolbar As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tscMain As System.Windows.Forms.ToolStripContainer
    Friend WithEvents rtbTrackNotes As System.Windows.Forms.RichTextBox
    Friend WithEvents rtbAlbumNotes As System.Windows.Forms.RichTextBox
    Friend WithEvents rtbArtistNotes As System.Windows.Forms.RichTextBox
    Friend WithEvents pctAlbum As System.Windows.Forms.PictureBox
    Friend WithEvents fraSongLyrics As JBGroupBox
    Friend WithEvents rtbSongLyrics As System.Windows.Forms.RichTextBox
    Friend WithEvents fraTrackNotes As JBGroupBox
    Friend WithEvents fraTrackData As JBGroupBox
    Friend WithEvents fraAlbumCheckboxData As JBGroupBox
    Friend WithEvents fraAlbumNotes As JBGroupBox
    Friend WithEvents fraArtistNotes As JBGroupBox
    Friend WithEvents mnuToolsColourScheme As System.Windows.Forms.ToolStripMenuItem

End Class
