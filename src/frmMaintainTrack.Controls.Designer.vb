Partial Class frmMaintainTrack
    Inherits System.Windows.Forms.Form


    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnSaveAdd As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblLength As System.Windows.Forms.Label
    Friend WithEvents txtLength As System.Windows.Forms.TextBox
    Friend WithEvents lblTrackNo As System.Windows.Forms.Label
    Friend WithEvents txtTrackNo As System.Windows.Forms.TextBox
    Friend WithEvents lblTrackSubNo As System.Windows.Forms.Label
    Friend WithEvents txtTrackSubNo As System.Windows.Forms.TextBox
    Friend WithEvents chkDemo As System.Windows.Forms.CheckBox
    Friend WithEvents chkAcoustic As System.Windows.Forms.CheckBox
    Friend WithEvents chkSingle As System.Windows.Forms.CheckBox
    Friend WithEvents chkMono As System.Windows.Forms.CheckBox
    Friend WithEvents chkRemastered As System.Windows.Forms.CheckBox
    Friend WithEvents chkBonusTrack As System.Windows.Forms.CheckBox
    Friend WithEvents chkHidden As System.Windows.Forms.CheckBox
    Friend WithEvents chkRemix As System.Windows.Forms.CheckBox
    Friend WithEvents chkExtended As System.Windows.Forms.CheckBox
    Friend WithEvents chkInstrumental As System.Windows.Forms.CheckBox
    Friend WithEvents chkLive As System.Windows.Forms.CheckBox
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
    Friend WithEvents txtComposers As System.Windows.Forms.TextBox
    Friend WithEvents txtSongName As System.Windows.Forms.TextBox
    Friend WithEvents btnMaintainSong As System.Windows.Forms.Button
    Friend WithEvents btnChangeSong As System.Windows.Forms.Button
    Friend WithEvents lblTemp As System.Windows.Forms.Label
    Friend WithEvents chkVideo As System.Windows.Forms.CheckBox
    Friend WithEvents cmsRichTextBox As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btnComposerRemove As System.Windows.Forms.Button
    Friend WithEvents btnComposerMoveDown As System.Windows.Forms.Button
    Friend WithEvents btnComposerMoveUp As System.Windows.Forms.Button
    Friend WithEvents btnComposerAdd As System.Windows.Forms.Button
    Friend WithEvents pnlAdditionalComposers As System.Windows.Forms.Panel
    Friend WithEvents dgvAdditionalComposers As System.Windows.Forms.DataGridView
    Friend WithEvents dgvAdditionalComposersHeading As System.Windows.Forms.DataGridView
    Friend WithEvents btnMultiTrackAdd As System.Windows.Forms.Button
    Friend WithEvents btnMultiTrackRemove As System.Windows.Forms.Button
    Friend WithEvents dgvMultiTrack As System.Windows.Forms.DataGridView
    Friend WithEvents btnConcatenateTrackName As System.Windows.Forms.Button
    Friend WithEvents cmsdgvMultiTrack As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents dgvArtistsHeading As System.Windows.Forms.DataGridView
    Friend WithEvents pnlArtists As System.Windows.Forms.Panel
    Friend WithEvents dgvArtists As System.Windows.Forms.DataGridView
    Friend WithEvents btnArtistAdd As System.Windows.Forms.Button
End Class
