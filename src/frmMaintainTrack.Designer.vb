Partial Class frmMaintainTrack
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnSaveAdd = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtComposers = New System.Windows.Forms.TextBox()
        Me.txtSongName = New System.Windows.Forms.TextBox()
        Me.lblTemp = New System.Windows.Forms.Label()
        Me.cmsRichTextBox = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsdgvMultiTrack = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.fraMaintainTrack = New QuataBex.JBGroupBox()
        Me.btnImportMusic = New System.Windows.Forms.Button()
        Me.fraCheckboxes = New QuataBex.JBGroupBox()
        Me.chkVideo = New System.Windows.Forms.CheckBox()
        Me.chkLive = New System.Windows.Forms.CheckBox()
        Me.chkDemo = New System.Windows.Forms.CheckBox()
        Me.chkInstrumental = New System.Windows.Forms.CheckBox()
        Me.chkAcoustic = New System.Windows.Forms.CheckBox()
        Me.chkExtended = New System.Windows.Forms.CheckBox()
        Me.chkSingle = New System.Windows.Forms.CheckBox()
        Me.chkRemix = New System.Windows.Forms.CheckBox()
        Me.chkMono = New System.Windows.Forms.CheckBox()
        Me.chkHidden = New System.Windows.Forms.CheckBox()
        Me.chkRemastered = New System.Windows.Forms.CheckBox()
        Me.chkBonusTrack = New System.Windows.Forms.CheckBox()
        Me.btnConvert = New System.Windows.Forms.Button()
        Me.btnMaintainLyrics = New System.Windows.Forms.Button()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtTrackSubNo = New System.Windows.Forms.TextBox()
        Me.btnMaintainSong = New System.Windows.Forms.Button()
        Me.lblTrackSubNo = New System.Windows.Forms.Label()
        Me.txtTrackNo = New System.Windows.Forms.TextBox()
        Me.lblTrackNo = New System.Windows.Forms.Label()
        Me.btnChangeSong = New System.Windows.Forms.Button()
        Me.txtLength = New System.Windows.Forms.TextBox()
        Me.lblLength = New System.Windows.Forms.Label()
        Me.fraAdditionalComposers = New QuataBex.JBGroupBox()
        Me.pnlAdditionalComposers = New System.Windows.Forms.Panel()
        Me.dgvAdditionalComposers = New System.Windows.Forms.DataGridView()
        Me.dgvAdditionalComposersHeading = New System.Windows.Forms.DataGridView()
        Me.btnComposerAdd = New System.Windows.Forms.Button()
        Me.btnComposerMoveDown = New System.Windows.Forms.Button()
        Me.btnComposerRemove = New System.Windows.Forms.Button()
        Me.btnComposerMoveUp = New System.Windows.Forms.Button()
        Me.fraArtists = New QuataBex.JBGroupBox()
        Me.btnArtistRoleAdd = New System.Windows.Forms.Button()
        Me.dgvArtistsHeading = New System.Windows.Forms.DataGridView()
        Me.pnlArtists = New System.Windows.Forms.Panel()
        Me.dgvArtists = New System.Windows.Forms.DataGridView()
        Me.btnArtistMoveUp = New System.Windows.Forms.Button()
        Me.btnArtistAdd = New System.Windows.Forms.Button()
        Me.btnArtistMoveDown = New System.Windows.Forms.Button()
        Me.btnArtistRemove = New System.Windows.Forms.Button()
        Me.fraNotes = New QuataBex.JBGroupBox()
        Me.rtbNotes = New System.Windows.Forms.RichTextBox()
        Me.fraMultiTrack = New QuataBex.JBGroupBox()
        Me.btnAutoNumber = New System.Windows.Forms.Button()
        Me.btnMultiTrackTextAdd = New System.Windows.Forms.Button()
        Me.btnMultiTrackMoveDown = New System.Windows.Forms.Button()
        Me.btnMultiTrackAdd = New System.Windows.Forms.Button()
        Me.btnConcatenateTrackName = New System.Windows.Forms.Button()
        Me.btnMultiTrackRemove = New System.Windows.Forms.Button()
        Me.btnMultiTrackMoveUp = New System.Windows.Forms.Button()
        Me.btnMultiTrackAddLengths = New System.Windows.Forms.Button()
        Me.dgvMultiTrack = New System.Windows.Forms.DataGridView()
        Me.fraMaintainTrack.SuspendLayout()
        Me.fraCheckboxes.SuspendLayout()
        Me.fraAdditionalComposers.SuspendLayout()
        Me.pnlAdditionalComposers.SuspendLayout()
        CType(Me.dgvAdditionalComposers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvAdditionalComposersHeading, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraArtists.SuspendLayout()
        CType(Me.dgvArtistsHeading, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlArtists.SuspendLayout()
        CType(Me.dgvArtists, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraNotes.SuspendLayout()
        Me.fraMultiTrack.SuspendLayout()
        CType(Me.dgvMultiTrack, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(275, 784)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(62, 29)
        Me.btnSave.TabIndex = 17
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnSaveAdd
        '
        Me.btnSaveAdd.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveAdd.Location = New System.Drawing.Point(342, 784)
        Me.btnSaveAdd.Name = "btnSaveAdd"
        Me.btnSaveAdd.Size = New System.Drawing.Size(98, 29)
        Me.btnSaveAdd.TabIndex = 18
        Me.btnSaveAdd.Text = "Save &+"
        Me.btnSaveAdd.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(446, 784)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(79, 29)
        Me.btnCancel.TabIndex = 19
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'txtComposers
        '
        Me.txtComposers.AccessibleDescription = "ReadOnly"
        Me.txtComposers.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtComposers.Location = New System.Drawing.Point(34, 30)
        Me.txtComposers.Name = "txtComposers"
        Me.txtComposers.Size = New System.Drawing.Size(560, 20)
        Me.txtComposers.TabIndex = 20
        Me.txtComposers.TabStop = False
        Me.txtComposers.Tag = ""
        '
        'txtSongName
        '
        Me.txtSongName.AccessibleDescription = "ReadOnly"
        Me.txtSongName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSongName.Location = New System.Drawing.Point(34, 2)
        Me.txtSongName.Multiline = True
        Me.txtSongName.Name = "txtSongName"
        Me.txtSongName.Size = New System.Drawing.Size(560, 21)
        Me.txtSongName.TabIndex = 19
        Me.txtSongName.TabStop = False
        Me.txtSongName.Tag = ""
        '
        'lblTemp
        '
        Me.lblTemp.AutoSize = True
        Me.lblTemp.Location = New System.Drawing.Point(607, 24)
        Me.lblTemp.Name = "lblTemp"
        Me.lblTemp.Size = New System.Drawing.Size(0, 13)
        Me.lblTemp.TabIndex = 21
        '
        'cmsRichTextBox
        '
        Me.cmsRichTextBox.Name = "cmsRichTextBox"
        Me.cmsRichTextBox.Size = New System.Drawing.Size(61, 4)
        '
        'cmsdgvMultiTrack
        '
        Me.cmsdgvMultiTrack.Name = "cmsdgvMultiTrack"
        Me.cmsdgvMultiTrack.Size = New System.Drawing.Size(61, 4)
        '
        'fraMaintainTrack
        '
        Me.fraMaintainTrack._BorderColor = System.Drawing.Color.Black
        Me.fraMaintainTrack.Controls.Add(Me.btnImportMusic)
        Me.fraMaintainTrack.Controls.Add(Me.fraCheckboxes)
        Me.fraMaintainTrack.Controls.Add(Me.btnConvert)
        Me.fraMaintainTrack.Controls.Add(Me.btnMaintainLyrics)
        Me.fraMaintainTrack.Controls.Add(Me.txtName)
        Me.fraMaintainTrack.Controls.Add(Me.lblName)
        Me.fraMaintainTrack.Controls.Add(Me.txtTrackSubNo)
        Me.fraMaintainTrack.Controls.Add(Me.btnMaintainSong)
        Me.fraMaintainTrack.Controls.Add(Me.lblTrackSubNo)
        Me.fraMaintainTrack.Controls.Add(Me.txtTrackNo)
        Me.fraMaintainTrack.Controls.Add(Me.lblTrackNo)
        Me.fraMaintainTrack.Controls.Add(Me.btnChangeSong)
        Me.fraMaintainTrack.Controls.Add(Me.txtLength)
        Me.fraMaintainTrack.Controls.Add(Me.lblLength)
        Me.fraMaintainTrack.Controls.Add(Me.fraAdditionalComposers)
        Me.fraMaintainTrack.Controls.Add(Me.fraArtists)
        Me.fraMaintainTrack.Controls.Add(Me.fraNotes)
        Me.fraMaintainTrack.Location = New System.Drawing.Point(13, 56)
        Me.fraMaintainTrack.Name = "fraMaintainTrack"
        Me.fraMaintainTrack.Size = New System.Drawing.Size(1028, 503)
        Me.fraMaintainTrack.TabIndex = 96
        Me.fraMaintainTrack.TabStop = False
        '
        'btnImportMusic
        '
        Me.btnImportMusic.Location = New System.Drawing.Point(360, 409)
        Me.btnImportMusic.Name = "btnImportMusic"
        Me.btnImportMusic.Size = New System.Drawing.Size(98, 34)
        Me.btnImportMusic.TabIndex = 81
        Me.btnImportMusic.TabStop = False
        Me.btnImportMusic.Text = "&Import Music"
        Me.btnImportMusic.UseVisualStyleBackColor = True
        '
        'fraCheckboxes
        '
        Me.fraCheckboxes._BorderColor = System.Drawing.Color.Black
        Me.fraCheckboxes.Controls.Add(Me.chkVideo)
        Me.fraCheckboxes.Controls.Add(Me.chkLive)
        Me.fraCheckboxes.Controls.Add(Me.chkDemo)
        Me.fraCheckboxes.Controls.Add(Me.chkInstrumental)
        Me.fraCheckboxes.Controls.Add(Me.chkAcoustic)
        Me.fraCheckboxes.Controls.Add(Me.chkExtended)
        Me.fraCheckboxes.Controls.Add(Me.chkSingle)
        Me.fraCheckboxes.Controls.Add(Me.chkRemix)
        Me.fraCheckboxes.Controls.Add(Me.chkMono)
        Me.fraCheckboxes.Controls.Add(Me.chkHidden)
        Me.fraCheckboxes.Controls.Add(Me.chkRemastered)
        Me.fraCheckboxes.Controls.Add(Me.chkBonusTrack)
        Me.fraCheckboxes.Location = New System.Drawing.Point(16, 267)
        Me.fraCheckboxes.Name = "fraCheckboxes"
        Me.fraCheckboxes.Size = New System.Drawing.Size(319, 115)
        Me.fraCheckboxes.TabIndex = 74
        Me.fraCheckboxes.TabStop = False
        '
        'chkVideo
        '
        Me.chkVideo.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVideo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVideo.Location = New System.Drawing.Point(192, 79)
        Me.chkVideo.Name = "chkVideo"
        Me.chkVideo.Size = New System.Drawing.Size(85, 18)
        Me.chkVideo.TabIndex = 15
        Me.chkVideo.Text = "Video"
        Me.chkVideo.UseVisualStyleBackColor = True
        '
        'chkLive
        '
        Me.chkLive.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkLive.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLive.Location = New System.Drawing.Point(6, 19)
        Me.chkLive.Name = "chkLive"
        Me.chkLive.Size = New System.Drawing.Size(85, 18)
        Me.chkLive.TabIndex = 4
        Me.chkLive.Text = "Live"
        Me.chkLive.UseVisualStyleBackColor = True
        '
        'chkDemo
        '
        Me.chkDemo.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDemo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDemo.Location = New System.Drawing.Point(192, 60)
        Me.chkDemo.Name = "chkDemo"
        Me.chkDemo.Size = New System.Drawing.Size(85, 18)
        Me.chkDemo.TabIndex = 14
        Me.chkDemo.Text = "Demo"
        Me.chkDemo.UseVisualStyleBackColor = True
        '
        'chkInstrumental
        '
        Me.chkInstrumental.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkInstrumental.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInstrumental.Location = New System.Drawing.Point(92, 39)
        Me.chkInstrumental.Name = "chkInstrumental"
        Me.chkInstrumental.Size = New System.Drawing.Size(90, 18)
        Me.chkInstrumental.TabIndex = 9
        Me.chkInstrumental.Text = "Instrumental"
        Me.chkInstrumental.UseVisualStyleBackColor = True
        '
        'chkAcoustic
        '
        Me.chkAcoustic.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAcoustic.Location = New System.Drawing.Point(192, 39)
        Me.chkAcoustic.Name = "chkAcoustic"
        Me.chkAcoustic.Size = New System.Drawing.Size(85, 18)
        Me.chkAcoustic.TabIndex = 13
        Me.chkAcoustic.Text = "Acoustic"
        Me.chkAcoustic.UseVisualStyleBackColor = True
        '
        'chkExtended
        '
        Me.chkExtended.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkExtended.Location = New System.Drawing.Point(97, 58)
        Me.chkExtended.Name = "chkExtended"
        Me.chkExtended.Size = New System.Drawing.Size(85, 18)
        Me.chkExtended.TabIndex = 10
        Me.chkExtended.Text = "Extended"
        Me.chkExtended.UseVisualStyleBackColor = True
        '
        'chkSingle
        '
        Me.chkSingle.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSingle.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSingle.Location = New System.Drawing.Point(192, 20)
        Me.chkSingle.Name = "chkSingle"
        Me.chkSingle.Size = New System.Drawing.Size(85, 18)
        Me.chkSingle.TabIndex = 12
        Me.chkSingle.Text = "Single"
        Me.chkSingle.UseVisualStyleBackColor = True
        '
        'chkRemix
        '
        Me.chkRemix.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkRemix.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRemix.Location = New System.Drawing.Point(97, 79)
        Me.chkRemix.Name = "chkRemix"
        Me.chkRemix.Size = New System.Drawing.Size(85, 18)
        Me.chkRemix.TabIndex = 11
        Me.chkRemix.Text = "Remix"
        Me.chkRemix.UseVisualStyleBackColor = True
        '
        'chkMono
        '
        Me.chkMono.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMono.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMono.Location = New System.Drawing.Point(6, 39)
        Me.chkMono.Name = "chkMono"
        Me.chkMono.Size = New System.Drawing.Size(85, 18)
        Me.chkMono.TabIndex = 5
        Me.chkMono.Text = "Mono"
        Me.chkMono.UseVisualStyleBackColor = True
        '
        'chkHidden
        '
        Me.chkHidden.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkHidden.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHidden.Location = New System.Drawing.Point(97, 19)
        Me.chkHidden.Name = "chkHidden"
        Me.chkHidden.Size = New System.Drawing.Size(85, 18)
        Me.chkHidden.TabIndex = 8
        Me.chkHidden.Text = "Hidden"
        Me.chkHidden.UseVisualStyleBackColor = True
        '
        'chkRemastered
        '
        Me.chkRemastered.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkRemastered.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRemastered.Location = New System.Drawing.Point(6, 58)
        Me.chkRemastered.Name = "chkRemastered"
        Me.chkRemastered.Size = New System.Drawing.Size(85, 18)
        Me.chkRemastered.TabIndex = 6
        Me.chkRemastered.Text = "Remastered"
        Me.chkRemastered.UseVisualStyleBackColor = True
        '
        'chkBonusTrack
        '
        Me.chkBonusTrack.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkBonusTrack.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBonusTrack.Location = New System.Drawing.Point(6, 81)
        Me.chkBonusTrack.Name = "chkBonusTrack"
        Me.chkBonusTrack.Size = New System.Drawing.Size(85, 18)
        Me.chkBonusTrack.TabIndex = 7
        Me.chkBonusTrack.Text = "Bonus Track"
        Me.chkBonusTrack.UseVisualStyleBackColor = True
        '
        'btnConvert
        '
        Me.btnConvert.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConvert.Location = New System.Drawing.Point(464, 337)
        Me.btnConvert.Name = "btnConvert"
        Me.btnConvert.Size = New System.Drawing.Size(98, 29)
        Me.btnConvert.TabIndex = 72
        Me.btnConvert.TabStop = False
        Me.btnConvert.Text = "Convert"
        Me.btnConvert.UseVisualStyleBackColor = True
        '
        'btnMaintainLyrics
        '
        Me.btnMaintainLyrics.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMaintainLyrics.Location = New System.Drawing.Point(464, 372)
        Me.btnMaintainLyrics.Name = "btnMaintainLyrics"
        Me.btnMaintainLyrics.Size = New System.Drawing.Size(98, 29)
        Me.btnMaintainLyrics.TabIndex = 71
        Me.btnMaintainLyrics.TabStop = False
        Me.btnMaintainLyrics.Text = "Maintain &Lyrics"
        Me.btnMaintainLyrics.UseVisualStyleBackColor = True
        '
        'txtName
        '
        Me.txtName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.Location = New System.Drawing.Point(130, 215)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(112, 20)
        Me.txtName.TabIndex = 2
        '
        'lblName
        '
        Me.lblName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblName.Location = New System.Drawing.Point(13, 212)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(93, 24)
        Me.lblName.TabIndex = 54
        Me.lblName.Text = "Name"
        '
        'txtTrackSubNo
        '
        Me.txtTrackSubNo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTrackSubNo.Location = New System.Drawing.Point(130, 184)
        Me.txtTrackSubNo.Name = "txtTrackSubNo"
        Me.txtTrackSubNo.Size = New System.Drawing.Size(112, 20)
        Me.txtTrackSubNo.TabIndex = 1
        '
        'btnMaintainSong
        '
        Me.btnMaintainSong.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMaintainSong.Location = New System.Drawing.Point(360, 372)
        Me.btnMaintainSong.Name = "btnMaintainSong"
        Me.btnMaintainSong.Size = New System.Drawing.Size(98, 29)
        Me.btnMaintainSong.TabIndex = 21
        Me.btnMaintainSong.TabStop = False
        Me.btnMaintainSong.Text = "&Maintain Song"
        Me.btnMaintainSong.UseVisualStyleBackColor = True
        '
        'lblTrackSubNo
        '
        Me.lblTrackSubNo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrackSubNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTrackSubNo.Location = New System.Drawing.Point(13, 181)
        Me.lblTrackSubNo.Name = "lblTrackSubNo"
        Me.lblTrackSubNo.Size = New System.Drawing.Size(93, 24)
        Me.lblTrackSubNo.TabIndex = 63
        Me.lblTrackSubNo.Text = "Track Sub No"
        '
        'txtTrackNo
        '
        Me.txtTrackNo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTrackNo.Location = New System.Drawing.Point(130, 158)
        Me.txtTrackNo.Name = "txtTrackNo"
        Me.txtTrackNo.Size = New System.Drawing.Size(112, 20)
        Me.txtTrackNo.TabIndex = 0
        '
        'lblTrackNo
        '
        Me.lblTrackNo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrackNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTrackNo.Location = New System.Drawing.Point(13, 155)
        Me.lblTrackNo.Name = "lblTrackNo"
        Me.lblTrackNo.Size = New System.Drawing.Size(93, 24)
        Me.lblTrackNo.TabIndex = 65
        Me.lblTrackNo.Text = "Track No"
        '
        'btnChangeSong
        '
        Me.btnChangeSong.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChangeSong.Location = New System.Drawing.Point(360, 337)
        Me.btnChangeSong.Name = "btnChangeSong"
        Me.btnChangeSong.Size = New System.Drawing.Size(98, 29)
        Me.btnChangeSong.TabIndex = 22
        Me.btnChangeSong.TabStop = False
        Me.btnChangeSong.Text = "C&hange Song"
        Me.btnChangeSong.UseVisualStyleBackColor = True
        '
        'txtLength
        '
        Me.txtLength.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLength.Location = New System.Drawing.Point(130, 241)
        Me.txtLength.Name = "txtLength"
        Me.txtLength.Size = New System.Drawing.Size(112, 20)
        Me.txtLength.TabIndex = 3
        '
        'lblLength
        '
        Me.lblLength.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLength.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblLength.Location = New System.Drawing.Point(13, 238)
        Me.lblLength.Name = "lblLength"
        Me.lblLength.Size = New System.Drawing.Size(93, 24)
        Me.lblLength.TabIndex = 67
        Me.lblLength.Text = "Length (mmss)"
        '
        'fraAdditionalComposers
        '
        Me.fraAdditionalComposers._BorderColor = System.Drawing.Color.Black
        Me.fraAdditionalComposers.Controls.Add(Me.pnlAdditionalComposers)
        Me.fraAdditionalComposers.Controls.Add(Me.dgvAdditionalComposersHeading)
        Me.fraAdditionalComposers.Controls.Add(Me.btnComposerAdd)
        Me.fraAdditionalComposers.Controls.Add(Me.btnComposerMoveDown)
        Me.fraAdditionalComposers.Controls.Add(Me.btnComposerRemove)
        Me.fraAdditionalComposers.Controls.Add(Me.btnComposerMoveUp)
        Me.fraAdditionalComposers.Location = New System.Drawing.Point(360, 38)
        Me.fraAdditionalComposers.Name = "fraAdditionalComposers"
        Me.fraAdditionalComposers.Size = New System.Drawing.Size(314, 293)
        Me.fraAdditionalComposers.TabIndex = 16
        Me.fraAdditionalComposers.TabStop = False
        Me.fraAdditionalComposers.Text = "Additional Composer(s)"
        '
        'pnlAdditionalComposers
        '
        Me.pnlAdditionalComposers.AutoScroll = True
        Me.pnlAdditionalComposers.Controls.Add(Me.dgvAdditionalComposers)
        Me.pnlAdditionalComposers.Location = New System.Drawing.Point(15, 38)
        Me.pnlAdditionalComposers.Name = "pnlAdditionalComposers"
        Me.pnlAdditionalComposers.Size = New System.Drawing.Size(252, 232)
        Me.pnlAdditionalComposers.TabIndex = 22
        Me.pnlAdditionalComposers.Tag = "NoBorder"
        '
        'dgvAdditionalComposers
        '
        Me.dgvAdditionalComposers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAdditionalComposers.Location = New System.Drawing.Point(78, 3)
        Me.dgvAdditionalComposers.Name = "dgvAdditionalComposers"
        Me.dgvAdditionalComposers.Size = New System.Drawing.Size(151, 203)
        Me.dgvAdditionalComposers.TabIndex = 78
        Me.dgvAdditionalComposers.TabStop = False
        '
        'dgvAdditionalComposersHeading
        '
        Me.dgvAdditionalComposersHeading.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAdditionalComposersHeading.Location = New System.Drawing.Point(15, 14)
        Me.dgvAdditionalComposersHeading.Name = "dgvAdditionalComposersHeading"
        Me.dgvAdditionalComposersHeading.Size = New System.Drawing.Size(151, 21)
        Me.dgvAdditionalComposersHeading.TabIndex = 79
        Me.dgvAdditionalComposersHeading.TabStop = False
        '
        'btnComposerAdd
        '
        Me.btnComposerAdd.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnComposerAdd.Location = New System.Drawing.Point(276, 55)
        Me.btnComposerAdd.Name = "btnComposerAdd"
        Me.btnComposerAdd.Size = New System.Drawing.Size(38, 31)
        Me.btnComposerAdd.TabIndex = 91
        Me.btnComposerAdd.TabStop = False
        Me.btnComposerAdd.Tag = "ComposerAdd"
        Me.btnComposerAdd.UseVisualStyleBackColor = True
        '
        'btnComposerMoveDown
        '
        Me.btnComposerMoveDown.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnComposerMoveDown.Location = New System.Drawing.Point(276, 144)
        Me.btnComposerMoveDown.Name = "btnComposerMoveDown"
        Me.btnComposerMoveDown.Size = New System.Drawing.Size(38, 44)
        Me.btnComposerMoveDown.TabIndex = 79
        Me.btnComposerMoveDown.TabStop = False
        Me.btnComposerMoveDown.Tag = "ArrowDown"
        Me.btnComposerMoveDown.UseVisualStyleBackColor = True
        '
        'btnComposerRemove
        '
        Me.btnComposerRemove.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnComposerRemove.Location = New System.Drawing.Point(277, 195)
        Me.btnComposerRemove.Name = "btnComposerRemove"
        Me.btnComposerRemove.Size = New System.Drawing.Size(38, 37)
        Me.btnComposerRemove.TabIndex = 80
        Me.btnComposerRemove.TabStop = False
        Me.btnComposerRemove.Tag = "ComposerDelete"
        Me.btnComposerRemove.UseVisualStyleBackColor = True
        '
        'btnComposerMoveUp
        '
        Me.btnComposerMoveUp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnComposerMoveUp.Location = New System.Drawing.Point(276, 92)
        Me.btnComposerMoveUp.Name = "btnComposerMoveUp"
        Me.btnComposerMoveUp.Size = New System.Drawing.Size(38, 31)
        Me.btnComposerMoveUp.TabIndex = 78
        Me.btnComposerMoveUp.TabStop = False
        Me.btnComposerMoveUp.Tag = "ArrowUp"
        Me.btnComposerMoveUp.UseVisualStyleBackColor = True
        '
        'fraArtists
        '
        Me.fraArtists._BorderColor = System.Drawing.Color.Black
        Me.fraArtists.Controls.Add(Me.btnArtistRoleAdd)
        Me.fraArtists.Controls.Add(Me.dgvArtistsHeading)
        Me.fraArtists.Controls.Add(Me.pnlArtists)
        Me.fraArtists.Controls.Add(Me.btnArtistMoveUp)
        Me.fraArtists.Controls.Add(Me.btnArtistAdd)
        Me.fraArtists.Controls.Add(Me.btnArtistMoveDown)
        Me.fraArtists.Controls.Add(Me.btnArtistRemove)
        Me.fraArtists.Location = New System.Drawing.Point(16, 26)
        Me.fraArtists.Name = "fraArtists"
        Me.fraArtists.Size = New System.Drawing.Size(338, 126)
        Me.fraArtists.TabIndex = 73
        Me.fraArtists.TabStop = False
        Me.fraArtists.Text = "Artist(s)"
        '
        'btnArtistRoleAdd
        '
        Me.btnArtistRoleAdd.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnArtistRoleAdd.Location = New System.Drawing.Point(0, 26)
        Me.btnArtistRoleAdd.Name = "btnArtistRoleAdd"
        Me.btnArtistRoleAdd.Size = New System.Drawing.Size(26, 26)
        Me.btnArtistRoleAdd.TabIndex = 92
        Me.btnArtistRoleAdd.TabStop = False
        Me.btnArtistRoleAdd.Tag = "Add"
        Me.btnArtistRoleAdd.UseVisualStyleBackColor = True
        '
        'dgvArtistsHeading
        '
        Me.dgvArtistsHeading.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvArtistsHeading.Location = New System.Drawing.Point(25, 19)
        Me.dgvArtistsHeading.Name = "dgvArtistsHeading"
        Me.dgvArtistsHeading.Size = New System.Drawing.Size(252, 21)
        Me.dgvArtistsHeading.TabIndex = 79
        Me.dgvArtistsHeading.TabStop = False
        '
        'pnlArtists
        '
        Me.pnlArtists.AutoScroll = True
        Me.pnlArtists.Controls.Add(Me.dgvArtists)
        Me.pnlArtists.Location = New System.Drawing.Point(25, 46)
        Me.pnlArtists.Name = "pnlArtists"
        Me.pnlArtists.Size = New System.Drawing.Size(252, 57)
        Me.pnlArtists.TabIndex = 22
        Me.pnlArtists.Tag = "NoBorder"
        '
        'dgvArtists
        '
        Me.dgvArtists.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvArtists.Location = New System.Drawing.Point(3, 3)
        Me.dgvArtists.Name = "dgvArtists"
        Me.dgvArtists.Size = New System.Drawing.Size(246, 49)
        Me.dgvArtists.TabIndex = 78
        Me.dgvArtists.TabStop = False
        '
        'btnArtistMoveUp
        '
        Me.btnArtistMoveUp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnArtistMoveUp.Location = New System.Drawing.Point(293, 40)
        Me.btnArtistMoveUp.Name = "btnArtistMoveUp"
        Me.btnArtistMoveUp.Size = New System.Drawing.Size(26, 27)
        Me.btnArtistMoveUp.TabIndex = 78
        Me.btnArtistMoveUp.TabStop = False
        Me.btnArtistMoveUp.Tag = "ArrowUp"
        Me.btnArtistMoveUp.UseVisualStyleBackColor = True
        '
        'btnArtistAdd
        '
        Me.btnArtistAdd.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnArtistAdd.Location = New System.Drawing.Point(293, 12)
        Me.btnArtistAdd.Name = "btnArtistAdd"
        Me.btnArtistAdd.Size = New System.Drawing.Size(26, 26)
        Me.btnArtistAdd.TabIndex = 91
        Me.btnArtistAdd.TabStop = False
        Me.btnArtistAdd.Tag = "ArtistAdd"
        Me.btnArtistAdd.UseVisualStyleBackColor = True
        '
        'btnArtistMoveDown
        '
        Me.btnArtistMoveDown.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnArtistMoveDown.Location = New System.Drawing.Point(293, 73)
        Me.btnArtistMoveDown.Name = "btnArtistMoveDown"
        Me.btnArtistMoveDown.Size = New System.Drawing.Size(25, 25)
        Me.btnArtistMoveDown.TabIndex = 79
        Me.btnArtistMoveDown.TabStop = False
        Me.btnArtistMoveDown.Tag = "ArrowDown"
        Me.btnArtistMoveDown.UseVisualStyleBackColor = True
        '
        'btnArtistRemove
        '
        Me.btnArtistRemove.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnArtistRemove.Location = New System.Drawing.Point(292, 104)
        Me.btnArtistRemove.Name = "btnArtistRemove"
        Me.btnArtistRemove.Size = New System.Drawing.Size(26, 22)
        Me.btnArtistRemove.TabIndex = 80
        Me.btnArtistRemove.TabStop = False
        Me.btnArtistRemove.Tag = "ArtistDelete"
        Me.btnArtistRemove.UseVisualStyleBackColor = True
        '
        'fraNotes
        '
        Me.fraNotes._BorderColor = System.Drawing.Color.Black
        Me.fraNotes.Controls.Add(Me.rtbNotes)
        Me.fraNotes.Location = New System.Drawing.Point(688, 38)
        Me.fraNotes.Name = "fraNotes"
        Me.fraNotes.Size = New System.Drawing.Size(340, 423)
        Me.fraNotes.TabIndex = 80
        Me.fraNotes.TabStop = False
        Me.fraNotes.Text = "Notes"
        '
        'rtbNotes
        '
        Me.rtbNotes.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbNotes.Location = New System.Drawing.Point(6, 38)
        Me.rtbNotes.Name = "rtbNotes"
        Me.rtbNotes.Size = New System.Drawing.Size(317, 367)
        Me.rtbNotes.TabIndex = 5
        Me.rtbNotes.Text = ""
        Me.rtbNotes.WordWrap = False
        '
        'fraMultiTrack
        '
        Me.fraMultiTrack._BorderColor = System.Drawing.Color.Black
        Me.fraMultiTrack.Controls.Add(Me.btnAutoNumber)
        Me.fraMultiTrack.Controls.Add(Me.btnMultiTrackTextAdd)
        Me.fraMultiTrack.Controls.Add(Me.btnMultiTrackMoveDown)
        Me.fraMultiTrack.Controls.Add(Me.btnMultiTrackAdd)
        Me.fraMultiTrack.Controls.Add(Me.btnConcatenateTrackName)
        Me.fraMultiTrack.Controls.Add(Me.btnMultiTrackRemove)
        Me.fraMultiTrack.Controls.Add(Me.btnMultiTrackMoveUp)
        Me.fraMultiTrack.Controls.Add(Me.btnMultiTrackAddLengths)
        Me.fraMultiTrack.Controls.Add(Me.dgvMultiTrack)
        Me.fraMultiTrack.Location = New System.Drawing.Point(35, 565)
        Me.fraMultiTrack.Name = "fraMultiTrack"
        Me.fraMultiTrack.Size = New System.Drawing.Size(675, 213)
        Me.fraMultiTrack.TabIndex = 24
        Me.fraMultiTrack.TabStop = False
        '
        'btnAutoNumber
        '
        Me.btnAutoNumber.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAutoNumber.Location = New System.Drawing.Point(582, 154)
        Me.btnAutoNumber.Name = "btnAutoNumber"
        Me.btnAutoNumber.Size = New System.Drawing.Size(33, 30)
        Me.btnAutoNumber.TabIndex = 97
        Me.btnAutoNumber.TabStop = False
        Me.btnAutoNumber.Tag = "AutoNumber"
        Me.btnAutoNumber.UseVisualStyleBackColor = True
        '
        'btnMultiTrackTextAdd
        '
        Me.btnMultiTrackTextAdd.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMultiTrackTextAdd.Location = New System.Drawing.Point(533, 70)
        Me.btnMultiTrackTextAdd.Name = "btnMultiTrackTextAdd"
        Me.btnMultiTrackTextAdd.Size = New System.Drawing.Size(38, 31)
        Me.btnMultiTrackTextAdd.TabIndex = 98
        Me.btnMultiTrackTextAdd.TabStop = False
        Me.btnMultiTrackTextAdd.Tag = "TrackTextAdd"
        Me.btnMultiTrackTextAdd.UseVisualStyleBackColor = True
        '
        'btnMultiTrackMoveDown
        '
        Me.btnMultiTrackMoveDown.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMultiTrackMoveDown.Location = New System.Drawing.Point(533, 144)
        Me.btnMultiTrackMoveDown.Name = "btnMultiTrackMoveDown"
        Me.btnMultiTrackMoveDown.Size = New System.Drawing.Size(38, 33)
        Me.btnMultiTrackMoveDown.TabIndex = 101
        Me.btnMultiTrackMoveDown.TabStop = False
        Me.btnMultiTrackMoveDown.Tag = "ArrowDown"
        Me.btnMultiTrackMoveDown.UseVisualStyleBackColor = True
        '
        'btnMultiTrackAdd
        '
        Me.btnMultiTrackAdd.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMultiTrackAdd.Location = New System.Drawing.Point(533, 33)
        Me.btnMultiTrackAdd.Name = "btnMultiTrackAdd"
        Me.btnMultiTrackAdd.Size = New System.Drawing.Size(38, 31)
        Me.btnMultiTrackAdd.TabIndex = 96
        Me.btnMultiTrackAdd.TabStop = False
        Me.btnMultiTrackAdd.Tag = "TrackAdd"
        Me.btnMultiTrackAdd.UseVisualStyleBackColor = True
        '
        'btnConcatenateTrackName
        '
        Me.btnConcatenateTrackName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConcatenateTrackName.Location = New System.Drawing.Point(577, 33)
        Me.btnConcatenateTrackName.Name = "btnConcatenateTrackName"
        Me.btnConcatenateTrackName.Size = New System.Drawing.Size(38, 35)
        Me.btnConcatenateTrackName.TabIndex = 97
        Me.btnConcatenateTrackName.TabStop = False
        Me.btnConcatenateTrackName.Tag = "TrackConcatenate"
        Me.btnConcatenateTrackName.UseVisualStyleBackColor = True
        '
        'btnMultiTrackRemove
        '
        Me.btnMultiTrackRemove.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMultiTrackRemove.Location = New System.Drawing.Point(575, 111)
        Me.btnMultiTrackRemove.Name = "btnMultiTrackRemove"
        Me.btnMultiTrackRemove.Size = New System.Drawing.Size(38, 37)
        Me.btnMultiTrackRemove.TabIndex = 95
        Me.btnMultiTrackRemove.TabStop = False
        Me.btnMultiTrackRemove.Tag = "TrackDelete"
        Me.btnMultiTrackRemove.UseVisualStyleBackColor = True
        '
        'btnMultiTrackMoveUp
        '
        Me.btnMultiTrackMoveUp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMultiTrackMoveUp.Location = New System.Drawing.Point(533, 107)
        Me.btnMultiTrackMoveUp.Name = "btnMultiTrackMoveUp"
        Me.btnMultiTrackMoveUp.Size = New System.Drawing.Size(38, 31)
        Me.btnMultiTrackMoveUp.TabIndex = 100
        Me.btnMultiTrackMoveUp.TabStop = False
        Me.btnMultiTrackMoveUp.Tag = "ArrowUp"
        Me.btnMultiTrackMoveUp.UseVisualStyleBackColor = True
        '
        'btnMultiTrackAddLengths
        '
        Me.btnMultiTrackAddLengths.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMultiTrackAddLengths.Location = New System.Drawing.Point(577, 70)
        Me.btnMultiTrackAddLengths.Name = "btnMultiTrackAddLengths"
        Me.btnMultiTrackAddLengths.Size = New System.Drawing.Size(38, 35)
        Me.btnMultiTrackAddLengths.TabIndex = 99
        Me.btnMultiTrackAddLengths.TabStop = False
        Me.btnMultiTrackAddLengths.Tag = "LengthAdd"
        Me.btnMultiTrackAddLengths.UseVisualStyleBackColor = True
        '
        'dgvMultiTrack
        '
        Me.dgvMultiTrack.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMultiTrack.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvMultiTrack.Location = New System.Drawing.Point(17, 19)
        Me.dgvMultiTrack.Name = "dgvMultiTrack"
        Me.dgvMultiTrack.Size = New System.Drawing.Size(464, 170)
        Me.dgvMultiTrack.TabIndex = 93
        Me.dgvMultiTrack.TabStop = False
        '
        'frmMaintainTrack
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1053, 818)
        Me.Controls.Add(Me.lblTemp)
        Me.Controls.Add(Me.txtComposers)
        Me.Controls.Add(Me.txtSongName)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSaveAdd)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.fraMaintainTrack)
        Me.Controls.Add(Me.fraMultiTrack)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMaintainTrack"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmMaintainTrack"
        Me.fraMaintainTrack.ResumeLayout(False)
        Me.fraMaintainTrack.PerformLayout()
        Me.fraCheckboxes.ResumeLayout(False)
        Me.fraAdditionalComposers.ResumeLayout(False)
        Me.pnlAdditionalComposers.ResumeLayout(False)
        CType(Me.dgvAdditionalComposers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvAdditionalComposersHeading, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraArtists.ResumeLayout(False)
        CType(Me.dgvArtistsHeading, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlArtists.ResumeLayout(False)
        CType(Me.dgvArtists, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraNotes.ResumeLayout(False)
        Me.fraMultiTrack.ResumeLayout(False)
        CType(Me.dgvMultiTrack, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
