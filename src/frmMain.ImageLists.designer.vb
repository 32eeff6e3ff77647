Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents tbrTreeviewAlphabeticFilterbtnFilterM As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrTreeviewAlphabeticFilterbtnFilterN As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrTreeviewAlphabeticFilterbtnFilterO As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrTreeviewAlphabeticFilterbtnFilterP As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrTreeviewAlphabeticFilterbtnFilterQ As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrTreeviewAlphabeticFilterbtnFilterR As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrTreeviewAlphabeticFilterbtnFilterS As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrTreeviewAlphabeticFilterbtnFilterT As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrTreeviewAlphabeticFilterbtnFilterU As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrTreeviewAlphabeticFilterbtnFilterV As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrTreeviewAlphabeticFilterbtnFilterW As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrTreeviewAlphabeticFilterbtnFilterX As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrTreeviewAlphabeticFilterbtnFilterY As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrTreeviewAlphabeticFilterbtnFilterZ As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrTreeviewbtnGo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrTreeviewbtnShowAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuFileSeperator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileExit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents imgPicture As System.Windows.Forms.ImageList
    Friend WithEvents cmsDgvAlbumsWithSameSongColumnHeader As System.Windows.Forms.ContextMenuStrip
    Public WithEvents imgPictureThumbnail As System.Windows.Forms.ImageList
    Friend WithEvents cmsControlCell As System.Windows.Forms.ContextMenuStrip
    Public WithEvents imgIcon As System.Windows.Forms.ImageList
    Friend WithEvents cmsDgvTrackDetailsColumnHeader As System.Windows.Forms.ContextMenuStrip
    Public WithEvents imgTreeview As System.Windows.Forms.ImageList
    Friend WithEvents mnuDataArtistRole As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDataArtistType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDataComposer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDataCountry As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDataMedia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDataMerchant As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDataPackaging As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDataRecordLabel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuArtistAddArtist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuArtistMaintainArtist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuArtistSelectArtist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAlbumMaintainAlbum As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAlbumDeleteAlbum As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAlbumSeperator1 As System.Windows.Forms.ToolStripSeparator
End Class
