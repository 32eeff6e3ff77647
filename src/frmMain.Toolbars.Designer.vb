Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents tbrMain As System.Windows.Forms.ToolStrip
    Friend WithEvents sptMain As System.Windows.Forms.SplitContainer
    Friend WithEvents tvwMain As System.Windows.Forms.TreeView
    Friend WithEvents tbrTreeviewAlphabeticFilter As System.Windows.Forms.ToolStrip

    Friend WithEvents tbrTreeview As System.Windows.Forms.ToolStrip

    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnuData As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnuArtist As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnuAlbum As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnuTrack As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnuSong As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnuReports As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents tbrMainbtnExit As System.Windows.Forms.ToolStripButton

    Friend WithEvents tbrMainSeperator1 As System.Windows.Forms.ToolStripSeparator

    Friend WithEvents tbrMainbtnArtistAdd As System.Windows.Forms.ToolStripButton

    Friend WithEvents tbrMainbtnArtistMaintain As System.Windows.Forms.ToolStripButton

    Friend WithEvents tbrMainbtnArtistSelect As System.Windows.Forms.ToolStripButton

    Friend WithEvents tbrMainSeperator2 As System.Windows.Forms.ToolStripSeparator

    Friend WithEvents tbrMainbtnAlbumAdd As System.Windows.Forms.ToolStripButton

    Friend WithEvents tbrMainbtnAlbumMaintain As System.Windows.Forms.ToolStripButton

    Friend WithEvents tbrMainbtnAlbumSelect As System.Windows.Forms.ToolStripButton

    Friend WithEvents tbrMainSeperator3 As System.Windows.Forms.ToolStripSeparator

    Friend WithEvents tbrMainbtnTrackMaintain As System.Windows.Forms.ToolStripButton

    Friend WithEvents tbrMainSeperator4 As System.Windows.Forms.ToolStripSeparator

    Friend WithEvents tbrMainbtnSongAdd As System.Windows.Forms.ToolStripButton

    Friend WithEvents tbrMainbtnSongMaintain As System.Windows.Forms.ToolStripButton

    Friend WithEvents tbrMainbtnSongSelect As System.Windows.Forms.ToolStripButton

    Friend WithEvents tbrTreeviewAlphabeticFilterbtnFilterA As System.Windows.Forms.ToolStripButton

    Friend WithEvents tbrTreeviewAlphabeticFilterbtnFilterB As System.Windows.Forms.ToolStripButton

    Friend WithEvents tbrTreeviewAlphabeticFilterbtnFilterC As System.Windows.Forms.ToolStripButton

    Friend WithEvents tbrTreeviewAlphabeticFilterbtnFilterD As System.Windows.Forms.ToolStripButton

    Friend WithEvents tbrTreeviewAlphabeticFilterbtnFilterE As System.Windows.Forms.ToolStripButton

    Friend WithEvents tbrTreeviewAlphabeticFilterbtnFilterF As System.Windows.Forms.ToolStripButton

    Friend WithEvents tbrTreeviewAlphabeticFilterbtnFilterG As System.Windows.Forms.ToolStripButton

    Friend WithEvents tbrTreeviewAlphabeticFilterbtnFilterH As System.Windows.Forms.ToolStripButton

    Friend WithEvents tbrTreeviewAlphabeticFilterbtnFilterI As System.Windows.Forms.ToolStripButton

    Friend WithEvents tbrTreeviewAlphabeticFilterbtnFilterJ As System.Windows.Forms.ToolStripButton

    Friend WithEvents tbrTreeviewAlphabeticFilterbtnFilterK As System.Windows.Forms.ToolStripButton

    Friend WithEvents tbrTreeviewAlphabeticFilterbtnFilterL As System.Windows.Forms.ToolStripButton
End Class
