Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuFileSeperator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDataFormat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMiscellaneous As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsdgvDiscographyStudioColumnHeader As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuReportsAlbumCover As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dgvWishlist As System.Windows.Forms.DataGridView
    Friend WithEvents cmsDgvWishlistColumnHeader As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuViewSperator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuViewTreeviewExpandAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewTreeviewCollapseAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbrMusicPlayer As System.Windows.Forms.ToolStrip
    Friend WithEvents tbrMusicPlayerbtnPlayPause As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tbrMusicPlayerbtnStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrMusicPlayerbtnPrevious As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrMusicPlayerbtnNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents tmrMusicPlayer As System.Windows.Forms.Timer
    Friend WithEvents tbrMusicPlayerlblTrack As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tbrMusicPlayerlblLength As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tbrMusicPlayerlblAlbumDetails As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tbrMusicPlayerbtnVolume As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tbrMusicPlayerlblSeperator As System.Windows.Forms.ToolStripLabel
    Friend WithEvents mnuViewMusicFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewMusicFilterWithMusic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewMusicFilterWithoutMusic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewMusicFilterAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewMusicFilterSeperator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuViewTreeviewFilterSeperator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents imgMediaTypes As System.Windows.Forms.ImageList
    Friend WithEvents fraArtistWebsite As JBGroupBox
    Friend WithEvents rtbArtistWebsite As System.Windows.Forms.RichTextBox
    Friend WithEvents tbrMusicPlayerbtnViewVisualisation As System.Windows.Forms.ToolStripButton
    Friend WithEvents MusicPlayer As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents mnuDataMediaType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsSeperator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuToolsSepeerator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileImportImages As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileImportLyrics As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileImportMusic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAlbumAlbumSummary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAlbumSeperator2 As System.Windows.Forms.ToolStripSeparator
End Class
