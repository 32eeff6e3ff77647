Partial Class frmMaintainAlbum
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cmsRichTextBox = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnMaintainDisc = New System.Windows.Forms.Button()
        Me.dlgOpenPicture = New System.Windows.Forms.OpenFileDialog()
        Me.cmsTreeviewRightClick = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmspctThumbnailRightClick = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmspctAlbumRightClick = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnSaveAdd = New System.Windows.Forms.Button()
        Me.fraMaintainAlbum = New QuataBex.JBGroupBox()
        Me.txtCurrentValue = New System.Windows.Forms.TextBox()
        Me.lblCurrentValue = New System.Windows.Forms.Label()
        Me.cmbRating = New System.Windows.Forms.ComboBox()
        Me.fraCheckboxes = New QuataBex.JBGroupBox()
        Me.chkMono = New System.Windows.Forms.CheckBox()
        Me.chkLive = New System.Windows.Forms.CheckBox()
        Me.chkRemastered = New System.Windows.Forms.CheckBox()
        Me.chkBootleg = New System.Windows.Forms.CheckBox()
        Me.chkEnhanced = New System.Windows.Forms.CheckBox()
        Me.chkCompilation = New System.Windows.Forms.CheckBox()
        Me.chkExpanded = New System.Windows.Forms.CheckBox()
        Me.chkSoundtrack = New System.Windows.Forms.CheckBox()
        Me.fraAlbumArt = New QuataBex.JBGroupBox()
        Me.btnMorePictures = New System.Windows.Forms.Button()
        Me.fraAlbumArtThumbnail = New QuataBex.JBGroupBox()
        Me.btnAddThumbnail = New System.Windows.Forms.Button()
        Me.pctAlbumthumbnail = New System.Windows.Forms.PictureBox()
        Me.btnAddPicture = New System.Windows.Forms.Button()
        Me.pctAlbum = New System.Windows.Forms.PictureBox()
        Me.fraArtists = New QuataBex.JBGroupBox()
        Me.dgvArtistsHeading = New System.Windows.Forms.DataGridView()
        Me.pnlArtists = New System.Windows.Forms.Panel()
        Me.dgvArtists = New System.Windows.Forms.DataGridView()
        Me.btnArtistMoveUp = New System.Windows.Forms.Button()
        Me.btnArtistAdd = New System.Windows.Forms.Button()
        Me.btnArtistMoveDown = New System.Windows.Forms.Button()
        Me.btnArtistRemove = New System.Windows.Forms.Button()
        Me.fraNotes = New QuataBex.JBGroupBox()
        Me.rtbNotes = New System.Windows.Forms.RichTextBox()
        Me.tvwDiscs = New System.Windows.Forms.TreeView()
        Me.pctRating = New System.Windows.Forms.PictureBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblRating = New System.Windows.Forms.Label()
        Me.txtRatingBorder = New System.Windows.Forms.TextBox()
        Me.btnAddGenre = New System.Windows.Forms.Button()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.cmbGenre = New System.Windows.Forms.ComboBox()
        Me.lblPurchaseDate = New System.Windows.Forms.Label()
        Me.lblGenre = New System.Windows.Forms.Label()
        Me.lblMerchant = New System.Windows.Forms.Label()
        Me.lblBarcode = New System.Windows.Forms.Label()
        Me.btnAddPackaging = New System.Windows.Forms.Button()
        Me.lblCatalogueNumber = New System.Windows.Forms.Label()
        Me.btnAddMerchant = New System.Windows.Forms.Button()
        Me.lblReleaseYear = New System.Windows.Forms.Label()
        Me.btnAddCountry = New System.Windows.Forms.Button()
        Me.lblRereleaseYear = New System.Windows.Forms.Label()
        Me.btnAddRecordLabel = New System.Windows.Forms.Button()
        Me.lblPackaging = New System.Windows.Forms.Label()
        Me.btnAddMedia = New System.Windows.Forms.Button()
        Me.lblRecordLabel = New System.Windows.Forms.Label()
        Me.lblCountryManufacture = New System.Windows.Forms.Label()
        Me.lblMedia = New System.Windows.Forms.Label()
        Me.txtPurchasePrice = New System.Windows.Forms.TextBox()
        Me.lblPurchasePrice = New System.Windows.Forms.Label()
        Me.dtpPurchaseDate = New System.Windows.Forms.DateTimePicker()
        Me.cmbMedia = New System.Windows.Forms.ComboBox()
        Me.cmbMerchant = New System.Windows.Forms.ComboBox()
        Me.cmbRecordLabel = New System.Windows.Forms.ComboBox()
        Me.txtBarcode = New System.Windows.Forms.TextBox()
        Me.cmbCountryManufacture = New System.Windows.Forms.ComboBox()
        Me.txtCatalogueNumber = New System.Windows.Forms.TextBox()
        Me.cmbPackaging = New System.Windows.Forms.ComboBox()
        Me.cmbReleaseYear = New System.Windows.Forms.ComboBox()
        Me.cmbRereleaseYear = New System.Windows.Forms.ComboBox()
        Me.fraMaintainAlbum.SuspendLayout()
        Me.fraCheckboxes.SuspendLayout()
        Me.fraAlbumArt.SuspendLayout()
        Me.fraAlbumArtThumbnail.SuspendLayout()
        CType(Me.pctAlbumthumbnail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctAlbum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraArtists.SuspendLayout()
        CType(Me.dgvArtistsHeading, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlArtists.SuspendLayout()
        CType(Me.dgvArtists, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraNotes.SuspendLayout()
        CType(Me.pctRating, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmsRichTextBox
        '
        Me.cmsRichTextBox.Name = "cmsRichTextBox"
        Me.cmsRichTextBox.Size = New System.Drawing.Size(61, 4)
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(457, 670)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(62, 29)
        Me.btnSave.TabIndex = 38
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(352, 670)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(79, 29)
        Me.btnCancel.TabIndex = 37
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnMaintainDisc
        '
        Me.btnMaintainDisc.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMaintainDisc.Location = New System.Drawing.Point(248, 670)
        Me.btnMaintainDisc.Name = "btnMaintainDisc"
        Me.btnMaintainDisc.Size = New System.Drawing.Size(98, 29)
        Me.btnMaintainDisc.TabIndex = 36
        Me.btnMaintainDisc.Text = "&Maintain Disc"
        Me.btnMaintainDisc.UseVisualStyleBackColor = True
        '
        'dlgOpenPicture
        '
        Me.dlgOpenPicture.FileName = "OpenFileDialog1"
        '
        'cmsTreeviewRightClick
        '
        Me.cmsTreeviewRightClick.Name = "cmsTreeviewRightClick"
        Me.cmsTreeviewRightClick.Size = New System.Drawing.Size(61, 4)
        '
        'cmspctThumbnailRightClick
        '
        Me.cmspctThumbnailRightClick.Name = "cmsTreeviewRightClick"
        Me.cmspctThumbnailRightClick.Size = New System.Drawing.Size(61, 4)
        '
        'cmspctAlbumRightClick
        '
        Me.cmspctAlbumRightClick.Name = "cmsTreeviewRightClick"
        Me.cmspctAlbumRightClick.Size = New System.Drawing.Size(61, 4)
        '
        'btnSaveAdd
        '
        Me.btnSaveAdd.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveAdd.Location = New System.Drawing.Point(543, 670)
        Me.btnSaveAdd.Name = "btnSaveAdd"
        Me.btnSaveAdd.Size = New System.Drawing.Size(62, 29)
        Me.btnSaveAdd.TabIndex = 39
        Me.btnSaveAdd.Text = "Save &+"
        Me.btnSaveAdd.UseVisualStyleBackColor = True
        '
        'fraMaintainAlbum
        '
        Me.fraMaintainAlbum._BorderColor = System.Drawing.Color.Black
        Me.fraMaintainAlbum.Controls.Add(Me.txtCurrentValue)
        Me.fraMaintainAlbum.Controls.Add(Me.lblCurrentValue)
        Me.fraMaintainAlbum.Controls.Add(Me.cmbRating)
        Me.fraMaintainAlbum.Controls.Add(Me.fraCheckboxes)
        Me.fraMaintainAlbum.Controls.Add(Me.fraAlbumArt)
        Me.fraMaintainAlbum.Controls.Add(Me.fraArtists)
        Me.fraMaintainAlbum.Controls.Add(Me.fraNotes)
        Me.fraMaintainAlbum.Controls.Add(Me.tvwDiscs)
        Me.fraMaintainAlbum.Controls.Add(Me.pctRating)
        Me.fraMaintainAlbum.Controls.Add(Me.lblName)
        Me.fraMaintainAlbum.Controls.Add(Me.lblRating)
        Me.fraMaintainAlbum.Controls.Add(Me.txtRatingBorder)
        Me.fraMaintainAlbum.Controls.Add(Me.btnAddGenre)
        Me.fraMaintainAlbum.Controls.Add(Me.txtName)
        Me.fraMaintainAlbum.Controls.Add(Me.cmbGenre)
        Me.fraMaintainAlbum.Controls.Add(Me.lblPurchaseDate)
        Me.fraMaintainAlbum.Controls.Add(Me.lblGenre)
        Me.fraMaintainAlbum.Controls.Add(Me.lblMerchant)
        Me.fraMaintainAlbum.Controls.Add(Me.lblBarcode)
        Me.fraMaintainAlbum.Controls.Add(Me.btnAddPackaging)
        Me.fraMaintainAlbum.Controls.Add(Me.lblCatalogueNumber)
        Me.fraMaintainAlbum.Controls.Add(Me.btnAddMerchant)
        Me.fraMaintainAlbum.Controls.Add(Me.lblReleaseYear)
        Me.fraMaintainAlbum.Controls.Add(Me.btnAddCountry)
        Me.fraMaintainAlbum.Controls.Add(Me.lblRereleaseYear)
        Me.fraMaintainAlbum.Controls.Add(Me.btnAddRecordLabel)
        Me.fraMaintainAlbum.Controls.Add(Me.lblPackaging)
        Me.fraMaintainAlbum.Controls.Add(Me.btnAddMedia)
        Me.fraMaintainAlbum.Controls.Add(Me.lblRecordLabel)
        Me.fraMaintainAlbum.Controls.Add(Me.lblCountryManufacture)
        Me.fraMaintainAlbum.Controls.Add(Me.lblMedia)
        Me.fraMaintainAlbum.Controls.Add(Me.txtPurchasePrice)
        Me.fraMaintainAlbum.Controls.Add(Me.lblPurchasePrice)
        Me.fraMaintainAlbum.Controls.Add(Me.dtpPurchaseDate)
        Me.fraMaintainAlbum.Controls.Add(Me.cmbMedia)
        Me.fraMaintainAlbum.Controls.Add(Me.cmbMerchant)
        Me.fraMaintainAlbum.Controls.Add(Me.cmbRecordLabel)
        Me.fraMaintainAlbum.Controls.Add(Me.txtBarcode)
        Me.fraMaintainAlbum.Controls.Add(Me.cmbCountryManufacture)
        Me.fraMaintainAlbum.Controls.Add(Me.txtCatalogueNumber)
        Me.fraMaintainAlbum.Controls.Add(Me.cmbPackaging)
        Me.fraMaintainAlbum.Controls.Add(Me.cmbReleaseYear)
        Me.fraMaintainAlbum.Controls.Add(Me.cmbRereleaseYear)
        Me.fraMaintainAlbum.Location = New System.Drawing.Point(12, 8)
        Me.fraMaintainAlbum.Name = "fraMaintainAlbum"
        Me.fraMaintainAlbum.Size = New System.Drawing.Size(994, 656)
        Me.fraMaintainAlbum.TabIndex = 38
        Me.fraMaintainAlbum.TabStop = False
        '
        'txtCurrentValue
        '
        Me.txtCurrentValue.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCurrentValue.Location = New System.Drawing.Point(122, 501)
        Me.txtCurrentValue.Name = "txtCurrentValue"
        Me.txtCurrentValue.Size = New System.Drawing.Size(112, 20)
        Me.txtCurrentValue.TabIndex = 25
        '
        'lblCurrentValue
        '
        Me.lblCurrentValue.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentValue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCurrentValue.Location = New System.Drawing.Point(5, 501)
        Me.lblCurrentValue.Name = "lblCurrentValue"
        Me.lblCurrentValue.Size = New System.Drawing.Size(93, 24)
        Me.lblCurrentValue.TabIndex = 106
        Me.lblCurrentValue.Text = "Current Value"
        '
        'cmbRating
        '
        Me.cmbRating.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRating.FormattingEnabled = True
        Me.cmbRating.Location = New System.Drawing.Point(205, 527)
        Me.cmbRating.Name = "cmbRating"
        Me.cmbRating.Size = New System.Drawing.Size(73, 22)
        Me.cmbRating.TabIndex = 26
        '
        'fraCheckboxes
        '
        Me.fraCheckboxes._BorderColor = System.Drawing.Color.Black
        Me.fraCheckboxes.Controls.Add(Me.chkMono)
        Me.fraCheckboxes.Controls.Add(Me.chkLive)
        Me.fraCheckboxes.Controls.Add(Me.chkRemastered)
        Me.fraCheckboxes.Controls.Add(Me.chkBootleg)
        Me.fraCheckboxes.Controls.Add(Me.chkEnhanced)
        Me.fraCheckboxes.Controls.Add(Me.chkCompilation)
        Me.fraCheckboxes.Controls.Add(Me.chkExpanded)
        Me.fraCheckboxes.Controls.Add(Me.chkSoundtrack)
        Me.fraCheckboxes.Location = New System.Drawing.Point(9, 540)
        Me.fraCheckboxes.Name = "fraCheckboxes"
        Me.fraCheckboxes.Size = New System.Drawing.Size(268, 110)
        Me.fraCheckboxes.TabIndex = 26
        Me.fraCheckboxes.TabStop = False
        '
        'chkMono
        '
        Me.chkMono.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMono.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMono.Location = New System.Drawing.Point(6, 32)
        Me.chkMono.Name = "chkMono"
        Me.chkMono.Size = New System.Drawing.Size(85, 18)
        Me.chkMono.TabIndex = 28
        Me.chkMono.Text = "Mono"
        Me.chkMono.UseVisualStyleBackColor = True
        '
        'chkLive
        '
        Me.chkLive.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkLive.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLive.Location = New System.Drawing.Point(6, 12)
        Me.chkLive.Name = "chkLive"
        Me.chkLive.Size = New System.Drawing.Size(85, 18)
        Me.chkLive.TabIndex = 27
        Me.chkLive.Text = "Live"
        Me.chkLive.UseVisualStyleBackColor = True
        '
        'chkRemastered
        '
        Me.chkRemastered.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkRemastered.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRemastered.Location = New System.Drawing.Point(6, 51)
        Me.chkRemastered.Name = "chkRemastered"
        Me.chkRemastered.Size = New System.Drawing.Size(85, 18)
        Me.chkRemastered.TabIndex = 29
        Me.chkRemastered.Text = "Remastered"
        Me.chkRemastered.UseVisualStyleBackColor = True
        '
        'chkBootleg
        '
        Me.chkBootleg.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkBootleg.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBootleg.Location = New System.Drawing.Point(102, 52)
        Me.chkBootleg.Name = "chkBootleg"
        Me.chkBootleg.Size = New System.Drawing.Size(85, 18)
        Me.chkBootleg.TabIndex = 32
        Me.chkBootleg.Text = "Bootleg"
        Me.chkBootleg.UseVisualStyleBackColor = True
        '
        'chkEnhanced
        '
        Me.chkEnhanced.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEnhanced.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnhanced.Location = New System.Drawing.Point(105, 8)
        Me.chkEnhanced.Name = "chkEnhanced"
        Me.chkEnhanced.Size = New System.Drawing.Size(85, 18)
        Me.chkEnhanced.TabIndex = 30
        Me.chkEnhanced.Text = "Enhanced"
        Me.chkEnhanced.UseVisualStyleBackColor = True
        '
        'chkCompilation
        '
        Me.chkCompilation.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCompilation.Location = New System.Drawing.Point(196, 15)
        Me.chkCompilation.Name = "chkCompilation"
        Me.chkCompilation.Size = New System.Drawing.Size(85, 18)
        Me.chkCompilation.TabIndex = 33
        Me.chkCompilation.Text = "Compilation"
        Me.chkCompilation.UseVisualStyleBackColor = True
        '
        'chkExpanded
        '
        Me.chkExpanded.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkExpanded.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkExpanded.Location = New System.Drawing.Point(102, 32)
        Me.chkExpanded.Name = "chkExpanded"
        Me.chkExpanded.Size = New System.Drawing.Size(85, 18)
        Me.chkExpanded.TabIndex = 31
        Me.chkExpanded.Text = "Expanded"
        Me.chkExpanded.UseVisualStyleBackColor = True
        '
        'chkSoundtrack
        '
        Me.chkSoundtrack.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSoundtrack.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSoundtrack.Location = New System.Drawing.Point(196, 36)
        Me.chkSoundtrack.Name = "chkSoundtrack"
        Me.chkSoundtrack.Size = New System.Drawing.Size(85, 18)
        Me.chkSoundtrack.TabIndex = 34
        Me.chkSoundtrack.Text = "Soundtrack"
        Me.chkSoundtrack.UseVisualStyleBackColor = True
        '
        'fraAlbumArt
        '
        Me.fraAlbumArt._BorderColor = System.Drawing.Color.Black
        Me.fraAlbumArt.Controls.Add(Me.btnMorePictures)
        Me.fraAlbumArt.Controls.Add(Me.fraAlbumArtThumbnail)
        Me.fraAlbumArt.Controls.Add(Me.btnAddPicture)
        Me.fraAlbumArt.Controls.Add(Me.pctAlbum)
        Me.fraAlbumArt.Location = New System.Drawing.Point(301, 25)
        Me.fraAlbumArt.Name = "fraAlbumArt"
        Me.fraAlbumArt.Size = New System.Drawing.Size(409, 192)
        Me.fraAlbumArt.TabIndex = 35
        Me.fraAlbumArt.TabStop = False
        Me.fraAlbumArt.Text = "Album Art"
        '
        'btnMorePictures
        '
        Me.btnMorePictures.Location = New System.Drawing.Point(239, 152)
        Me.btnMorePictures.Name = "btnMorePictures"
        Me.btnMorePictures.Size = New System.Drawing.Size(80, 24)
        Me.btnMorePictures.TabIndex = 103
        Me.btnMorePictures.TabStop = False
        Me.btnMorePictures.Text = "More &Album Art"
        Me.btnMorePictures.UseVisualStyleBackColor = True
        '
        'fraAlbumArtThumbnail
        '
        Me.fraAlbumArtThumbnail._BorderColor = System.Drawing.Color.Black
        Me.fraAlbumArtThumbnail.Controls.Add(Me.btnAddThumbnail)
        Me.fraAlbumArtThumbnail.Controls.Add(Me.pctAlbumthumbnail)
        Me.fraAlbumArtThumbnail.Location = New System.Drawing.Point(6, 19)
        Me.fraAlbumArtThumbnail.Name = "fraAlbumArtThumbnail"
        Me.fraAlbumArtThumbnail.Size = New System.Drawing.Size(129, 167)
        Me.fraAlbumArtThumbnail.TabIndex = 34
        Me.fraAlbumArtThumbnail.TabStop = False
        Me.fraAlbumArtThumbnail.Text = "Thumbnail"
        '
        'btnAddThumbnail
        '
        Me.btnAddThumbnail.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddThumbnail.Location = New System.Drawing.Point(28, 133)
        Me.btnAddThumbnail.Name = "btnAddThumbnail"
        Me.btnAddThumbnail.Size = New System.Drawing.Size(62, 29)
        Me.btnAddThumbnail.TabIndex = 100
        Me.btnAddThumbnail.TabStop = False
        Me.btnAddThumbnail.Text = "Add"
        Me.btnAddThumbnail.UseVisualStyleBackColor = True
        '
        'pctAlbumthumbnail
        '
        Me.pctAlbumthumbnail.ErrorImage = Nothing
        Me.pctAlbumthumbnail.Location = New System.Drawing.Point(25, 19)
        Me.pctAlbumthumbnail.Name = "pctAlbumthumbnail"
        Me.pctAlbumthumbnail.Size = New System.Drawing.Size(98, 112)
        Me.pctAlbumthumbnail.TabIndex = 0
        Me.pctAlbumthumbnail.TabStop = False
        '
        'btnAddPicture
        '
        Me.btnAddPicture.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddPicture.Location = New System.Drawing.Point(242, 113)
        Me.btnAddPicture.Name = "btnAddPicture"
        Me.btnAddPicture.Size = New System.Drawing.Size(62, 29)
        Me.btnAddPicture.TabIndex = 102
        Me.btnAddPicture.TabStop = False
        Me.btnAddPicture.Text = "Add"
        Me.btnAddPicture.UseVisualStyleBackColor = True
        '
        'pctAlbum
        '
        Me.pctAlbum.ErrorImage = Nothing
        Me.pctAlbum.Location = New System.Drawing.Point(230, 0)
        Me.pctAlbum.Name = "pctAlbum"
        Me.pctAlbum.Size = New System.Drawing.Size(98, 112)
        Me.pctAlbum.TabIndex = 15
        Me.pctAlbum.TabStop = False
        '
        'fraArtists
        '
        Me.fraArtists._BorderColor = System.Drawing.Color.Black
        Me.fraArtists.Controls.Add(Me.dgvArtistsHeading)
        Me.fraArtists.Controls.Add(Me.pnlArtists)
        Me.fraArtists.Controls.Add(Me.btnArtistMoveUp)
        Me.fraArtists.Controls.Add(Me.btnArtistAdd)
        Me.fraArtists.Controls.Add(Me.btnArtistMoveDown)
        Me.fraArtists.Controls.Add(Me.btnArtistRemove)
        Me.fraArtists.Location = New System.Drawing.Point(9, 0)
        Me.fraArtists.Name = "fraArtists"
        Me.fraArtists.Size = New System.Drawing.Size(270, 163)
        Me.fraArtists.TabIndex = 104
        Me.fraArtists.TabStop = False
        Me.fraArtists.Text = "Artists"
        '
        'dgvArtistsHeading
        '
        Me.dgvArtistsHeading.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvArtistsHeading.Location = New System.Drawing.Point(49, 34)
        Me.dgvArtistsHeading.Name = "dgvArtistsHeading"
        Me.dgvArtistsHeading.Size = New System.Drawing.Size(151, 21)
        Me.dgvArtistsHeading.TabIndex = 79
        Me.dgvArtistsHeading.TabStop = False
        '
        'pnlArtists
        '
        Me.pnlArtists.AutoScroll = True
        Me.pnlArtists.Controls.Add(Me.dgvArtists)
        Me.pnlArtists.Location = New System.Drawing.Point(8, 62)
        Me.pnlArtists.Name = "pnlArtists"
        Me.pnlArtists.Size = New System.Drawing.Size(192, 57)
        Me.pnlArtists.TabIndex = 22
        Me.pnlArtists.Tag = "NoBorder"
        '
        'dgvArtists
        '
        Me.dgvArtists.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvArtists.Location = New System.Drawing.Point(51, 3)
        Me.dgvArtists.Name = "dgvArtists"
        Me.dgvArtists.Size = New System.Drawing.Size(122, 38)
        Me.dgvArtists.TabIndex = 78
        Me.dgvArtists.TabStop = False
        '
        'btnArtistMoveUp
        '
        Me.btnArtistMoveUp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnArtistMoveUp.Location = New System.Drawing.Point(222, 55)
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
        Me.btnArtistAdd.Location = New System.Drawing.Point(222, 29)
        Me.btnArtistAdd.Name = "btnArtistAdd"
        Me.btnArtistAdd.Size = New System.Drawing.Size(26, 20)
        Me.btnArtistAdd.TabIndex = 91
        Me.btnArtistAdd.TabStop = False
        Me.btnArtistAdd.Tag = "ArtistAdd"
        Me.btnArtistAdd.UseVisualStyleBackColor = True
        '
        'btnArtistMoveDown
        '
        Me.btnArtistMoveDown.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnArtistMoveDown.Location = New System.Drawing.Point(225, 88)
        Me.btnArtistMoveDown.Name = "btnArtistMoveDown"
        Me.btnArtistMoveDown.Size = New System.Drawing.Size(26, 31)
        Me.btnArtistMoveDown.TabIndex = 79
        Me.btnArtistMoveDown.TabStop = False
        Me.btnArtistMoveDown.Tag = "ArrowDown"
        Me.btnArtistMoveDown.UseVisualStyleBackColor = True
        '
        'btnArtistRemove
        '
        Me.btnArtistRemove.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnArtistRemove.Location = New System.Drawing.Point(225, 117)
        Me.btnArtistRemove.Name = "btnArtistRemove"
        Me.btnArtistRemove.Size = New System.Drawing.Size(26, 30)
        Me.btnArtistRemove.TabIndex = 80
        Me.btnArtistRemove.TabStop = False
        Me.btnArtistRemove.Tag = "ArtistDelete"
        Me.btnArtistRemove.UseVisualStyleBackColor = True
        '
        'fraNotes
        '
        Me.fraNotes._BorderColor = System.Drawing.Color.Black
        Me.fraNotes.Controls.Add(Me.rtbNotes)
        Me.fraNotes.Location = New System.Drawing.Point(301, 285)
        Me.fraNotes.Name = "fraNotes"
        Me.fraNotes.Size = New System.Drawing.Size(687, 347)
        Me.fraNotes.TabIndex = 34
        Me.fraNotes.TabStop = False
        Me.fraNotes.Text = "Notes"
        '
        'rtbNotes
        '
        Me.rtbNotes.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbNotes.Location = New System.Drawing.Point(12, 19)
        Me.rtbNotes.Name = "rtbNotes"
        Me.rtbNotes.Size = New System.Drawing.Size(648, 278)
        Me.rtbNotes.TabIndex = 35
        Me.rtbNotes.Text = ""
        Me.rtbNotes.WordWrap = False
        '
        'tvwDiscs
        '
        Me.tvwDiscs.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvwDiscs.Location = New System.Drawing.Point(724, 25)
        Me.tvwDiscs.Name = "tvwDiscs"
        Me.tvwDiscs.Size = New System.Drawing.Size(249, 244)
        Me.tvwDiscs.TabIndex = 0
        Me.tvwDiscs.TabStop = False
        '
        'pctRating
        '
        Me.pctRating.BackColor = System.Drawing.Color.White
        Me.pctRating.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctRating.ErrorImage = Nothing
        Me.pctRating.Location = New System.Drawing.Point(122, 527)
        Me.pctRating.Name = "pctRating"
        Me.pctRating.Size = New System.Drawing.Size(74, 19)
        Me.pctRating.TabIndex = 49
        Me.pctRating.TabStop = False
        Me.pctRating.Tag = "clrControlBack"
        '
        'lblName
        '
        Me.lblName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblName.Location = New System.Drawing.Point(6, 162)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(93, 24)
        Me.lblName.TabIndex = 12
        Me.lblName.Text = "Name"
        '
        'lblRating
        '
        Me.lblRating.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRating.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblRating.Location = New System.Drawing.Point(5, 522)
        Me.lblRating.Name = "lblRating"
        Me.lblRating.Size = New System.Drawing.Size(93, 24)
        Me.lblRating.TabIndex = 47
        Me.lblRating.Text = "Rating"
        '
        'txtRatingBorder
        '
        Me.txtRatingBorder.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRatingBorder.Location = New System.Drawing.Point(123, 519)
        Me.txtRatingBorder.Name = "txtRatingBorder"
        Me.txtRatingBorder.Size = New System.Drawing.Size(53, 20)
        Me.txtRatingBorder.TabIndex = 50
        Me.txtRatingBorder.TabStop = False
        Me.txtRatingBorder.Tag = ""
        '
        'btnAddGenre
        '
        Me.btnAddGenre.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddGenre.Location = New System.Drawing.Point(271, 242)
        Me.btnAddGenre.Name = "btnAddGenre"
        Me.btnAddGenre.Size = New System.Drawing.Size(24, 26)
        Me.btnAddGenre.TabIndex = 12
        Me.btnAddGenre.Tag = "Add"
        Me.btnAddGenre.UseVisualStyleBackColor = True
        '
        'txtName
        '
        Me.txtName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.Location = New System.Drawing.Point(123, 165)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(112, 20)
        Me.txtName.TabIndex = 6
        '
        'cmbGenre
        '
        Me.cmbGenre.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGenre.FormattingEnabled = True
        Me.cmbGenre.ItemHeight = 14
        Me.cmbGenre.Location = New System.Drawing.Point(123, 245)
        Me.cmbGenre.Name = "cmbGenre"
        Me.cmbGenre.Size = New System.Drawing.Size(142, 22)
        Me.cmbGenre.TabIndex = 11
        '
        'lblPurchaseDate
        '
        Me.lblPurchaseDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPurchaseDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblPurchaseDate.Location = New System.Drawing.Point(6, 460)
        Me.lblPurchaseDate.Name = "lblPurchaseDate"
        Me.lblPurchaseDate.Size = New System.Drawing.Size(93, 24)
        Me.lblPurchaseDate.TabIndex = 18
        Me.lblPurchaseDate.Text = "Purchase Date"
        '
        'lblGenre
        '
        Me.lblGenre.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGenre.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblGenre.Location = New System.Drawing.Point(6, 245)
        Me.lblGenre.Name = "lblGenre"
        Me.lblGenre.Size = New System.Drawing.Size(93, 24)
        Me.lblGenre.TabIndex = 46
        Me.lblGenre.Text = "Genre"
        '
        'lblMerchant
        '
        Me.lblMerchant.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMerchant.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblMerchant.Location = New System.Drawing.Point(6, 432)
        Me.lblMerchant.Name = "lblMerchant"
        Me.lblMerchant.Size = New System.Drawing.Size(93, 24)
        Me.lblMerchant.TabIndex = 19
        Me.lblMerchant.Text = "Merchant"
        '
        'lblBarcode
        '
        Me.lblBarcode.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarcode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblBarcode.Location = New System.Drawing.Point(6, 406)
        Me.lblBarcode.Name = "lblBarcode"
        Me.lblBarcode.Size = New System.Drawing.Size(93, 24)
        Me.lblBarcode.TabIndex = 20
        Me.lblBarcode.Text = "Barcode"
        '
        'btnAddPackaging
        '
        Me.btnAddPackaging.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddPackaging.Location = New System.Drawing.Point(271, 216)
        Me.btnAddPackaging.Name = "btnAddPackaging"
        Me.btnAddPackaging.Size = New System.Drawing.Size(24, 26)
        Me.btnAddPackaging.TabIndex = 10
        Me.btnAddPackaging.Tag = "Add"
        Me.btnAddPackaging.UseVisualStyleBackColor = True
        '
        'lblCatalogueNumber
        '
        Me.lblCatalogueNumber.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCatalogueNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCatalogueNumber.Location = New System.Drawing.Point(6, 380)
        Me.lblCatalogueNumber.Name = "lblCatalogueNumber"
        Me.lblCatalogueNumber.Size = New System.Drawing.Size(93, 24)
        Me.lblCatalogueNumber.TabIndex = 21
        Me.lblCatalogueNumber.Text = "Catalogue No"
        '
        'btnAddMerchant
        '
        Me.btnAddMerchant.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddMerchant.Location = New System.Drawing.Point(271, 432)
        Me.btnAddMerchant.Name = "btnAddMerchant"
        Me.btnAddMerchant.Size = New System.Drawing.Size(24, 26)
        Me.btnAddMerchant.TabIndex = 22
        Me.btnAddMerchant.Tag = "Add"
        Me.btnAddMerchant.UseVisualStyleBackColor = True
        '
        'lblReleaseYear
        '
        Me.lblReleaseYear.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReleaseYear.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblReleaseYear.Location = New System.Drawing.Point(6, 324)
        Me.lblReleaseYear.Name = "lblReleaseYear"
        Me.lblReleaseYear.Size = New System.Drawing.Size(93, 24)
        Me.lblReleaseYear.TabIndex = 22
        Me.lblReleaseYear.Text = "Release Year"
        '
        'btnAddCountry
        '
        Me.btnAddCountry.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddCountry.Location = New System.Drawing.Point(271, 299)
        Me.btnAddCountry.Name = "btnAddCountry"
        Me.btnAddCountry.Size = New System.Drawing.Size(24, 26)
        Me.btnAddCountry.TabIndex = 16
        Me.btnAddCountry.Tag = "Add"
        Me.btnAddCountry.UseVisualStyleBackColor = True
        '
        'lblRereleaseYear
        '
        Me.lblRereleaseYear.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRereleaseYear.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblRereleaseYear.Location = New System.Drawing.Point(6, 352)
        Me.lblRereleaseYear.Name = "lblRereleaseYear"
        Me.lblRereleaseYear.Size = New System.Drawing.Size(93, 24)
        Me.lblRereleaseYear.TabIndex = 23
        Me.lblRereleaseYear.Text = "Re-release Year"
        '
        'btnAddRecordLabel
        '
        Me.btnAddRecordLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddRecordLabel.Location = New System.Drawing.Point(271, 271)
        Me.btnAddRecordLabel.Name = "btnAddRecordLabel"
        Me.btnAddRecordLabel.Size = New System.Drawing.Size(24, 26)
        Me.btnAddRecordLabel.TabIndex = 14
        Me.btnAddRecordLabel.Tag = "Add"
        Me.btnAddRecordLabel.UseVisualStyleBackColor = True
        '
        'lblPackaging
        '
        Me.lblPackaging.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPackaging.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblPackaging.Location = New System.Drawing.Point(6, 209)
        Me.lblPackaging.Name = "lblPackaging"
        Me.lblPackaging.Size = New System.Drawing.Size(93, 24)
        Me.lblPackaging.TabIndex = 24
        Me.lblPackaging.Text = "Packaging"
        '
        'btnAddMedia
        '
        Me.btnAddMedia.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddMedia.Location = New System.Drawing.Point(271, 185)
        Me.btnAddMedia.Name = "btnAddMedia"
        Me.btnAddMedia.Size = New System.Drawing.Size(24, 26)
        Me.btnAddMedia.TabIndex = 8
        Me.btnAddMedia.Tag = "Add"
        Me.btnAddMedia.UseVisualStyleBackColor = True
        '
        'lblRecordLabel
        '
        Me.lblRecordLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecordLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblRecordLabel.Location = New System.Drawing.Point(6, 271)
        Me.lblRecordLabel.Name = "lblRecordLabel"
        Me.lblRecordLabel.Size = New System.Drawing.Size(93, 24)
        Me.lblRecordLabel.TabIndex = 25
        Me.lblRecordLabel.Text = "Record Label"
        '
        'lblCountryManufacture
        '
        Me.lblCountryManufacture.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCountryManufacture.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCountryManufacture.Location = New System.Drawing.Point(6, 299)
        Me.lblCountryManufacture.Name = "lblCountryManufacture"
        Me.lblCountryManufacture.Size = New System.Drawing.Size(93, 14)
        Me.lblCountryManufacture.TabIndex = 26
        Me.lblCountryManufacture.Text = "Country Manufacture"
        '
        'lblMedia
        '
        Me.lblMedia.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMedia.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblMedia.Location = New System.Drawing.Point(6, 185)
        Me.lblMedia.Name = "lblMedia"
        Me.lblMedia.Size = New System.Drawing.Size(93, 24)
        Me.lblMedia.TabIndex = 27
        Me.lblMedia.Text = "Media"
        '
        'txtPurchasePrice
        '
        Me.txtPurchasePrice.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPurchasePrice.Location = New System.Drawing.Point(123, 486)
        Me.txtPurchasePrice.Name = "txtPurchasePrice"
        Me.txtPurchasePrice.Size = New System.Drawing.Size(112, 20)
        Me.txtPurchasePrice.TabIndex = 24
        '
        'lblPurchasePrice
        '
        Me.lblPurchasePrice.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPurchasePrice.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblPurchasePrice.Location = New System.Drawing.Point(6, 486)
        Me.lblPurchasePrice.Name = "lblPurchasePrice"
        Me.lblPurchasePrice.Size = New System.Drawing.Size(93, 24)
        Me.lblPurchasePrice.TabIndex = 31
        Me.lblPurchasePrice.Text = "Purchase Price"
        '
        'dtpPurchaseDate
        '
        Me.dtpPurchaseDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpPurchaseDate.Location = New System.Drawing.Point(123, 460)
        Me.dtpPurchaseDate.Name = "dtpPurchaseDate"
        Me.dtpPurchaseDate.ShowCheckBox = True
        Me.dtpPurchaseDate.Size = New System.Drawing.Size(142, 20)
        Me.dtpPurchaseDate.TabIndex = 23
        '
        'cmbMedia
        '
        Me.cmbMedia.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMedia.FormattingEnabled = True
        Me.cmbMedia.ItemHeight = 14
        Me.cmbMedia.Location = New System.Drawing.Point(123, 188)
        Me.cmbMedia.Name = "cmbMedia"
        Me.cmbMedia.Size = New System.Drawing.Size(142, 22)
        Me.cmbMedia.TabIndex = 7
        '
        'cmbMerchant
        '
        Me.cmbMerchant.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMerchant.FormattingEnabled = True
        Me.cmbMerchant.Location = New System.Drawing.Point(123, 432)
        Me.cmbMerchant.Name = "cmbMerchant"
        Me.cmbMerchant.Size = New System.Drawing.Size(142, 22)
        Me.cmbMerchant.TabIndex = 21
        '
        'cmbRecordLabel
        '
        Me.cmbRecordLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRecordLabel.FormattingEnabled = True
        Me.cmbRecordLabel.Location = New System.Drawing.Point(123, 271)
        Me.cmbRecordLabel.Name = "cmbRecordLabel"
        Me.cmbRecordLabel.Size = New System.Drawing.Size(142, 22)
        Me.cmbRecordLabel.TabIndex = 13
        '
        'txtBarcode
        '
        Me.txtBarcode.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBarcode.Location = New System.Drawing.Point(123, 406)
        Me.txtBarcode.Name = "txtBarcode"
        Me.txtBarcode.Size = New System.Drawing.Size(112, 20)
        Me.txtBarcode.TabIndex = 20
        '
        'cmbCountryManufacture
        '
        Me.cmbCountryManufacture.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCountryManufacture.FormattingEnabled = True
        Me.cmbCountryManufacture.Location = New System.Drawing.Point(123, 299)
        Me.cmbCountryManufacture.Name = "cmbCountryManufacture"
        Me.cmbCountryManufacture.Size = New System.Drawing.Size(142, 22)
        Me.cmbCountryManufacture.TabIndex = 15
        '
        'txtCatalogueNumber
        '
        Me.txtCatalogueNumber.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCatalogueNumber.Location = New System.Drawing.Point(123, 380)
        Me.txtCatalogueNumber.Name = "txtCatalogueNumber"
        Me.txtCatalogueNumber.Size = New System.Drawing.Size(112, 20)
        Me.txtCatalogueNumber.TabIndex = 19
        '
        'cmbPackaging
        '
        Me.cmbPackaging.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPackaging.FormattingEnabled = True
        Me.cmbPackaging.Location = New System.Drawing.Point(123, 216)
        Me.cmbPackaging.Name = "cmbPackaging"
        Me.cmbPackaging.Size = New System.Drawing.Size(142, 22)
        Me.cmbPackaging.TabIndex = 9
        '
        'cmbReleaseYear
        '
        Me.cmbReleaseYear.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbReleaseYear.FormattingEnabled = True
        Me.cmbReleaseYear.Location = New System.Drawing.Point(123, 324)
        Me.cmbReleaseYear.Name = "cmbReleaseYear"
        Me.cmbReleaseYear.Size = New System.Drawing.Size(73, 22)
        Me.cmbReleaseYear.TabIndex = 17
        '
        'cmbRereleaseYear
        '
        Me.cmbRereleaseYear.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRereleaseYear.FormattingEnabled = True
        Me.cmbRereleaseYear.Location = New System.Drawing.Point(123, 352)
        Me.cmbRereleaseYear.Name = "cmbRereleaseYear"
        Me.cmbRereleaseYear.Size = New System.Drawing.Size(73, 22)
        Me.cmbRereleaseYear.TabIndex = 18
        '
        'frmMaintainAlbum
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1018, 706)
        Me.Controls.Add(Me.btnSaveAdd)
        Me.Controls.Add(Me.fraMaintainAlbum)
        Me.Controls.Add(Me.btnMaintainDisc)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMaintainAlbum"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmMaintainAlbum"
        Me.fraMaintainAlbum.ResumeLayout(False)
        Me.fraMaintainAlbum.PerformLayout()
        Me.fraCheckboxes.ResumeLayout(False)
        Me.fraAlbumArt.ResumeLayout(False)
        Me.fraAlbumArtThumbnail.ResumeLayout(False)
        CType(Me.pctAlbumthumbnail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctAlbum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraArtists.ResumeLayout(False)
        CType(Me.dgvArtistsHeading, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlArtists.ResumeLayout(False)
        CType(Me.dgvArtists, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraNotes.ResumeLayout(False)
        CType(Me.pctRating, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
