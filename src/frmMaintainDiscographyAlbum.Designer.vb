<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaintainDiscographyAlbum
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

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
        Me.cmsRichTextBox = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.fraMaintainDiscographyAlbum = New QuataBex.JBGroupBox()
        Me.btnAddGrouping = New System.Windows.Forms.Button()
        Me.lblGrouping = New System.Windows.Forms.Label()
        Me.cmbGrouping = New System.Windows.Forms.ComboBox()
        Me.cmbRating = New System.Windows.Forms.ComboBox()
        Me.fraAssociatedAlbum = New QuataBex.JBGroupBox()
        Me.lblAssociatedAlbumMedia = New System.Windows.Forms.Label()
        Me.lblAssociatedAlbumReleaseYear = New System.Windows.Forms.Label()
        Me.txtAssociatedAlbumMedia = New System.Windows.Forms.TextBox()
        Me.txtAssociatedAlbumReleaseYear = New System.Windows.Forms.TextBox()
        Me.lblAssociatedAlbumArtist = New System.Windows.Forms.Label()
        Me.lblAssociatedAlbumName = New System.Windows.Forms.Label()
        Me.txtAssociatedAlbumArtist = New System.Windows.Forms.TextBox()
        Me.txtAssociatedAlbumName = New System.Windows.Forms.TextBox()
        Me.btnAssociateAlbum = New System.Windows.Forms.Button()
        Me.fraNotes = New QuataBex.JBGroupBox()
        Me.rtbNotes = New System.Windows.Forms.RichTextBox()
        Me.fraCheckboxes = New QuataBex.JBGroupBox()
        Me.chkLive = New System.Windows.Forms.CheckBox()
        Me.chkCompilation = New System.Windows.Forms.CheckBox()
        Me.pctRating = New System.Windows.Forms.PictureBox()
        Me.lblRating = New System.Windows.Forms.Label()
        Me.lblReleaseYear = New System.Windows.Forms.Label()
        Me.txtRatingBorder = New System.Windows.Forms.TextBox()
        Me.btnAddFormat = New System.Windows.Forms.Button()
        Me.lblFormat = New System.Windows.Forms.Label()
        Me.cmbFormat = New System.Windows.Forms.ComboBox()
        Me.cmbReleaseYear = New System.Windows.Forms.ComboBox()
        Me.fraArtists = New QuataBex.JBGroupBox()
        Me.dgvArtistsHeading = New System.Windows.Forms.DataGridView()
        Me.pnlArtists = New System.Windows.Forms.Panel()
        Me.dgvArtists = New System.Windows.Forms.DataGridView()
        Me.btnArtistMoveUp = New System.Windows.Forms.Button()
        Me.btnArtistAdd = New System.Windows.Forms.Button()
        Me.btnArtistMoveDown = New System.Windows.Forms.Button()
        Me.btnArtistRemove = New System.Windows.Forms.Button()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.fraMaintainDiscographyAlbum.SuspendLayout()
        Me.fraAssociatedAlbum.SuspendLayout()
        Me.fraNotes.SuspendLayout()
        Me.fraCheckboxes.SuspendLayout()
        CType(Me.pctRating, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraArtists.SuspendLayout()
        CType(Me.dgvArtistsHeading, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlArtists.SuspendLayout()
        CType(Me.dgvArtists, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(434, 656)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(62, 29)
        Me.btnSave.TabIndex = 12
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnSaveAdd
        '
        Me.btnSaveAdd.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveAdd.Location = New System.Drawing.Point(511, 656)
        Me.btnSaveAdd.Name = "btnSaveAdd"
        Me.btnSaveAdd.Size = New System.Drawing.Size(98, 29)
        Me.btnSaveAdd.TabIndex = 13
        Me.btnSaveAdd.Text = "Save &+"
        Me.btnSaveAdd.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(625, 656)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(79, 29)
        Me.btnCancel.TabIndex = 14
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'cmsRichTextBox
        '
        Me.cmsRichTextBox.Name = "cmsRichTextBox"
        Me.cmsRichTextBox.Size = New System.Drawing.Size(61, 4)
        '
        'fraMaintainDiscographyAlbum
        '
        Me.fraMaintainDiscographyAlbum._BorderColor = System.Drawing.Color.Black
        Me.fraMaintainDiscographyAlbum.Controls.Add(Me.btnAddGrouping)
        Me.fraMaintainDiscographyAlbum.Controls.Add(Me.lblGrouping)
        Me.fraMaintainDiscographyAlbum.Controls.Add(Me.cmbGrouping)
        Me.fraMaintainDiscographyAlbum.Controls.Add(Me.cmbRating)
        Me.fraMaintainDiscographyAlbum.Controls.Add(Me.fraAssociatedAlbum)
        Me.fraMaintainDiscographyAlbum.Controls.Add(Me.fraNotes)
        Me.fraMaintainDiscographyAlbum.Controls.Add(Me.fraCheckboxes)
        Me.fraMaintainDiscographyAlbum.Controls.Add(Me.pctRating)
        Me.fraMaintainDiscographyAlbum.Controls.Add(Me.lblRating)
        Me.fraMaintainDiscographyAlbum.Controls.Add(Me.lblReleaseYear)
        Me.fraMaintainDiscographyAlbum.Controls.Add(Me.txtRatingBorder)
        Me.fraMaintainDiscographyAlbum.Controls.Add(Me.btnAddFormat)
        Me.fraMaintainDiscographyAlbum.Controls.Add(Me.lblFormat)
        Me.fraMaintainDiscographyAlbum.Controls.Add(Me.cmbFormat)
        Me.fraMaintainDiscographyAlbum.Controls.Add(Me.cmbReleaseYear)
        Me.fraMaintainDiscographyAlbum.Controls.Add(Me.fraArtists)
        Me.fraMaintainDiscographyAlbum.Controls.Add(Me.lblName)
        Me.fraMaintainDiscographyAlbum.Controls.Add(Me.txtName)
        Me.fraMaintainDiscographyAlbum.Location = New System.Drawing.Point(12, 12)
        Me.fraMaintainDiscographyAlbum.Name = "fraMaintainDiscographyAlbum"
        Me.fraMaintainDiscographyAlbum.Size = New System.Drawing.Size(1148, 638)
        Me.fraMaintainDiscographyAlbum.TabIndex = 108
        Me.fraMaintainDiscographyAlbum.TabStop = False
        '
        'btnAddGrouping
        '
        Me.btnAddGrouping.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddGrouping.Location = New System.Drawing.Point(276, 367)
        Me.btnAddGrouping.Name = "btnAddGrouping"
        Me.btnAddGrouping.Size = New System.Drawing.Size(24, 26)
        Me.btnAddGrouping.TabIndex = 8
        Me.btnAddGrouping.Tag = "Add"
        Me.btnAddGrouping.UseVisualStyleBackColor = True
        '
        'lblGrouping
        '
        Me.lblGrouping.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrouping.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblGrouping.Location = New System.Drawing.Point(11, 367)
        Me.lblGrouping.Name = "lblGrouping"
        Me.lblGrouping.Size = New System.Drawing.Size(93, 14)
        Me.lblGrouping.TabIndex = 121
        Me.lblGrouping.Text = "Grouping"
        '
        'cmbGrouping
        '
        Me.cmbGrouping.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGrouping.FormattingEnabled = True
        Me.cmbGrouping.Location = New System.Drawing.Point(128, 367)
        Me.cmbGrouping.Name = "cmbGrouping"
        Me.cmbGrouping.Size = New System.Drawing.Size(142, 22)
        Me.cmbGrouping.TabIndex = 7
        '
        'cmbRating
        '
        Me.cmbRating.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRating.FormattingEnabled = True
        Me.cmbRating.Location = New System.Drawing.Point(288, 273)
        Me.cmbRating.Name = "cmbRating"
        Me.cmbRating.Size = New System.Drawing.Size(73, 22)
        Me.cmbRating.TabIndex = 6
        '
        'fraAssociatedAlbum
        '
        Me.fraAssociatedAlbum._BorderColor = System.Drawing.Color.Black
        Me.fraAssociatedAlbum.Controls.Add(Me.lblAssociatedAlbumMedia)
        Me.fraAssociatedAlbum.Controls.Add(Me.lblAssociatedAlbumReleaseYear)
        Me.fraAssociatedAlbum.Controls.Add(Me.txtAssociatedAlbumMedia)
        Me.fraAssociatedAlbum.Controls.Add(Me.txtAssociatedAlbumReleaseYear)
        Me.fraAssociatedAlbum.Controls.Add(Me.lblAssociatedAlbumArtist)
        Me.fraAssociatedAlbum.Controls.Add(Me.lblAssociatedAlbumName)
        Me.fraAssociatedAlbum.Controls.Add(Me.txtAssociatedAlbumArtist)
        Me.fraAssociatedAlbum.Controls.Add(Me.txtAssociatedAlbumName)
        Me.fraAssociatedAlbum.Controls.Add(Me.btnAssociateAlbum)
        Me.fraAssociatedAlbum.Location = New System.Drawing.Point(6, 415)
        Me.fraAssociatedAlbum.Name = "fraAssociatedAlbum"
        Me.fraAssociatedAlbum.Size = New System.Drawing.Size(1142, 200)
        Me.fraAssociatedAlbum.TabIndex = 118
        Me.fraAssociatedAlbum.TabStop = False
        Me.fraAssociatedAlbum.Text = "Associated Album"
        '
        'lblAssociatedAlbumMedia
        '
        Me.lblAssociatedAlbumMedia.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAssociatedAlbumMedia.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblAssociatedAlbumMedia.Location = New System.Drawing.Point(48, 89)
        Me.lblAssociatedAlbumMedia.Name = "lblAssociatedAlbumMedia"
        Me.lblAssociatedAlbumMedia.Size = New System.Drawing.Size(93, 24)
        Me.lblAssociatedAlbumMedia.TabIndex = 125
        Me.lblAssociatedAlbumMedia.Text = "Media"
        '
        'lblAssociatedAlbumReleaseYear
        '
        Me.lblAssociatedAlbumReleaseYear.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAssociatedAlbumReleaseYear.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblAssociatedAlbumReleaseYear.Location = New System.Drawing.Point(48, 113)
        Me.lblAssociatedAlbumReleaseYear.Name = "lblAssociatedAlbumReleaseYear"
        Me.lblAssociatedAlbumReleaseYear.Size = New System.Drawing.Size(93, 24)
        Me.lblAssociatedAlbumReleaseYear.TabIndex = 124
        Me.lblAssociatedAlbumReleaseYear.Text = "Year"
        '
        'txtAssociatedAlbumMedia
        '
        Me.txtAssociatedAlbumMedia.AccessibleDescription = "ReadOnly"
        Me.txtAssociatedAlbumMedia.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAssociatedAlbumMedia.Location = New System.Drawing.Point(166, 86)
        Me.txtAssociatedAlbumMedia.Multiline = True
        Me.txtAssociatedAlbumMedia.Name = "txtAssociatedAlbumMedia"
        Me.txtAssociatedAlbumMedia.Size = New System.Drawing.Size(442, 21)
        Me.txtAssociatedAlbumMedia.TabIndex = 123
        Me.txtAssociatedAlbumMedia.TabStop = False
        Me.txtAssociatedAlbumMedia.Tag = ""
        '
        'txtAssociatedAlbumReleaseYear
        '
        Me.txtAssociatedAlbumReleaseYear.AccessibleDescription = "ReadOnly"
        Me.txtAssociatedAlbumReleaseYear.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAssociatedAlbumReleaseYear.Location = New System.Drawing.Point(166, 113)
        Me.txtAssociatedAlbumReleaseYear.Multiline = True
        Me.txtAssociatedAlbumReleaseYear.Name = "txtAssociatedAlbumReleaseYear"
        Me.txtAssociatedAlbumReleaseYear.Size = New System.Drawing.Size(442, 23)
        Me.txtAssociatedAlbumReleaseYear.TabIndex = 122
        Me.txtAssociatedAlbumReleaseYear.TabStop = False
        Me.txtAssociatedAlbumReleaseYear.Tag = ""
        '
        'lblAssociatedAlbumArtist
        '
        Me.lblAssociatedAlbumArtist.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAssociatedAlbumArtist.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblAssociatedAlbumArtist.Location = New System.Drawing.Point(48, 33)
        Me.lblAssociatedAlbumArtist.Name = "lblAssociatedAlbumArtist"
        Me.lblAssociatedAlbumArtist.Size = New System.Drawing.Size(93, 24)
        Me.lblAssociatedAlbumArtist.TabIndex = 121
        Me.lblAssociatedAlbumArtist.Text = "Artist"
        '
        'lblAssociatedAlbumName
        '
        Me.lblAssociatedAlbumName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAssociatedAlbumName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblAssociatedAlbumName.Location = New System.Drawing.Point(48, 57)
        Me.lblAssociatedAlbumName.Name = "lblAssociatedAlbumName"
        Me.lblAssociatedAlbumName.Size = New System.Drawing.Size(93, 24)
        Me.lblAssociatedAlbumName.TabIndex = 120
        Me.lblAssociatedAlbumName.Text = "Album"
        '
        'txtAssociatedAlbumArtist
        '
        Me.txtAssociatedAlbumArtist.AccessibleDescription = "ReadOnly"
        Me.txtAssociatedAlbumArtist.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAssociatedAlbumArtist.Location = New System.Drawing.Point(166, 30)
        Me.txtAssociatedAlbumArtist.Multiline = True
        Me.txtAssociatedAlbumArtist.Name = "txtAssociatedAlbumArtist"
        Me.txtAssociatedAlbumArtist.Size = New System.Drawing.Size(442, 21)
        Me.txtAssociatedAlbumArtist.TabIndex = 119
        Me.txtAssociatedAlbumArtist.TabStop = False
        Me.txtAssociatedAlbumArtist.Tag = ""
        '
        'txtAssociatedAlbumName
        '
        Me.txtAssociatedAlbumName.AccessibleDescription = "ReadOnly"
        Me.txtAssociatedAlbumName.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAssociatedAlbumName.Location = New System.Drawing.Point(166, 57)
        Me.txtAssociatedAlbumName.Multiline = True
        Me.txtAssociatedAlbumName.Name = "txtAssociatedAlbumName"
        Me.txtAssociatedAlbumName.Size = New System.Drawing.Size(442, 23)
        Me.txtAssociatedAlbumName.TabIndex = 118
        Me.txtAssociatedAlbumName.TabStop = False
        Me.txtAssociatedAlbumName.Tag = ""
        '
        'btnAssociateAlbum
        '
        Me.btnAssociateAlbum.Location = New System.Drawing.Point(31, 153)
        Me.btnAssociateAlbum.Name = "btnAssociateAlbum"
        Me.btnAssociateAlbum.Size = New System.Drawing.Size(127, 28)
        Me.btnAssociateAlbum.TabIndex = 11
        Me.btnAssociateAlbum.Text = "&Associate Album"
        Me.btnAssociateAlbum.UseVisualStyleBackColor = True
        '
        'fraNotes
        '
        Me.fraNotes._BorderColor = System.Drawing.Color.Black
        Me.fraNotes.Controls.Add(Me.rtbNotes)
        Me.fraNotes.Location = New System.Drawing.Point(355, 17)
        Me.fraNotes.Name = "fraNotes"
        Me.fraNotes.Size = New System.Drawing.Size(687, 309)
        Me.fraNotes.TabIndex = 116
        Me.fraNotes.TabStop = False
        Me.fraNotes.Text = "Notes"
        '
        'rtbNotes
        '
        Me.rtbNotes.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbNotes.Location = New System.Drawing.Point(12, 19)
        Me.rtbNotes.Name = "rtbNotes"
        Me.rtbNotes.Size = New System.Drawing.Size(648, 278)
        Me.rtbNotes.TabIndex = 7
        Me.rtbNotes.Text = ""
        Me.rtbNotes.WordWrap = False
        '
        'fraCheckboxes
        '
        Me.fraCheckboxes._BorderColor = System.Drawing.Color.Black
        Me.fraCheckboxes.Controls.Add(Me.chkLive)
        Me.fraCheckboxes.Controls.Add(Me.chkCompilation)
        Me.fraCheckboxes.Location = New System.Drawing.Point(31, 320)
        Me.fraCheckboxes.Name = "fraCheckboxes"
        Me.fraCheckboxes.Size = New System.Drawing.Size(268, 52)
        Me.fraCheckboxes.TabIndex = 9
        Me.fraCheckboxes.TabStop = False
        '
        'chkLive
        '
        Me.chkLive.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkLive.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLive.Location = New System.Drawing.Point(6, 12)
        Me.chkLive.Name = "chkLive"
        Me.chkLive.Size = New System.Drawing.Size(85, 18)
        Me.chkLive.TabIndex = 9
        Me.chkLive.Text = "Live"
        Me.chkLive.UseVisualStyleBackColor = True
        '
        'chkCompilation
        '
        Me.chkCompilation.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCompilation.Location = New System.Drawing.Point(97, 12)
        Me.chkCompilation.Name = "chkCompilation"
        Me.chkCompilation.Size = New System.Drawing.Size(85, 18)
        Me.chkCompilation.TabIndex = 10
        Me.chkCompilation.Text = "Compilation"
        Me.chkCompilation.UseVisualStyleBackColor = True
        '
        'pctRating
        '
        Me.pctRating.BackColor = System.Drawing.Color.White
        Me.pctRating.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctRating.ErrorImage = Nothing
        Me.pctRating.Location = New System.Drawing.Point(147, 295)
        Me.pctRating.Name = "pctRating"
        Me.pctRating.Size = New System.Drawing.Size(142, 19)
        Me.pctRating.TabIndex = 113
        Me.pctRating.TabStop = False
        Me.pctRating.Tag = "clrControlBack"
        '
        'lblRating
        '
        Me.lblRating.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRating.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblRating.Location = New System.Drawing.Point(30, 271)
        Me.lblRating.Name = "lblRating"
        Me.lblRating.Size = New System.Drawing.Size(93, 24)
        Me.lblRating.TabIndex = 112
        Me.lblRating.Text = "Rating"
        '
        'lblReleaseYear
        '
        Me.lblReleaseYear.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReleaseYear.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblReleaseYear.Location = New System.Drawing.Point(28, 248)
        Me.lblReleaseYear.Name = "lblReleaseYear"
        Me.lblReleaseYear.Size = New System.Drawing.Size(93, 24)
        Me.lblReleaseYear.TabIndex = 111
        Me.lblReleaseYear.Text = "Release Year"
        '
        'txtRatingBorder
        '
        Me.txtRatingBorder.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRatingBorder.Location = New System.Drawing.Point(147, 272)
        Me.txtRatingBorder.Name = "txtRatingBorder"
        Me.txtRatingBorder.Size = New System.Drawing.Size(112, 20)
        Me.txtRatingBorder.TabIndex = 114
        Me.txtRatingBorder.TabStop = False
        Me.txtRatingBorder.Tag = ""
        '
        'btnAddFormat
        '
        Me.btnAddFormat.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddFormat.Location = New System.Drawing.Point(293, 223)
        Me.btnAddFormat.Name = "btnAddFormat"
        Me.btnAddFormat.Size = New System.Drawing.Size(24, 26)
        Me.btnAddFormat.TabIndex = 2
        Me.btnAddFormat.Tag = "Add"
        Me.btnAddFormat.UseVisualStyleBackColor = True
        '
        'lblFormat
        '
        Me.lblFormat.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormat.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblFormat.Location = New System.Drawing.Point(28, 223)
        Me.lblFormat.Name = "lblFormat"
        Me.lblFormat.Size = New System.Drawing.Size(93, 14)
        Me.lblFormat.TabIndex = 112
        Me.lblFormat.Text = "Format"
        '
        'cmbFormat
        '
        Me.cmbFormat.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFormat.FormattingEnabled = True
        Me.cmbFormat.Location = New System.Drawing.Point(145, 223)
        Me.cmbFormat.Name = "cmbFormat"
        Me.cmbFormat.Size = New System.Drawing.Size(142, 22)
        Me.cmbFormat.TabIndex = 1
        '
        'cmbReleaseYear
        '
        Me.cmbReleaseYear.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbReleaseYear.FormattingEnabled = True
        Me.cmbReleaseYear.Location = New System.Drawing.Point(145, 248)
        Me.cmbReleaseYear.Name = "cmbReleaseYear"
        Me.cmbReleaseYear.Size = New System.Drawing.Size(73, 22)
        Me.cmbReleaseYear.TabIndex = 3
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
        Me.fraArtists.Location = New System.Drawing.Point(6, 19)
        Me.fraArtists.Name = "fraArtists"
        Me.fraArtists.Size = New System.Drawing.Size(270, 163)
        Me.fraArtists.TabIndex = 105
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
        'lblName
        '
        Me.lblName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblName.Location = New System.Drawing.Point(28, 194)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(93, 24)
        Me.lblName.TabIndex = 107
        Me.lblName.Text = "Name"
        '
        'txtName
        '
        Me.txtName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.Location = New System.Drawing.Point(145, 197)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(112, 20)
        Me.txtName.TabIndex = 0
        '
        'frmMaintainDiscographyAlbum
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1189, 697)
        Me.Controls.Add(Me.btnSaveAdd)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.fraMaintainDiscographyAlbum)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMaintainDiscographyAlbum"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmMaintainDiscographyAlbum"
        Me.fraMaintainDiscographyAlbum.ResumeLayout(False)
        Me.fraMaintainDiscographyAlbum.PerformLayout()
        Me.fraAssociatedAlbum.ResumeLayout(False)
        Me.fraAssociatedAlbum.PerformLayout()
        Me.fraNotes.ResumeLayout(False)
        Me.fraCheckboxes.ResumeLayout(False)
        CType(Me.pctRating, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraArtists.ResumeLayout(False)
        CType(Me.dgvArtistsHeading, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlArtists.ResumeLayout(False)
        CType(Me.dgvArtists, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fraArtists As JBGroupBox
    Friend WithEvents dgvArtistsHeading As DataGridView
    Friend WithEvents pnlArtists As Panel
    Friend WithEvents dgvArtists As DataGridView
    Friend WithEvents btnArtistMoveUp As Button
    Friend WithEvents btnArtistAdd As Button
    Friend WithEvents btnArtistMoveDown As Button
    Friend WithEvents btnArtistRemove As Button
    Friend WithEvents lblName As Label
    Friend WithEvents txtName As TextBox
    Friend WithEvents fraMaintainDiscographyAlbum As JBGroupBox
    Friend WithEvents btnSave As Button
    Friend WithEvents btnSaveAdd As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents lblReleaseYear As Label
    Friend WithEvents btnAddFormat As Button
    Friend WithEvents lblFormat As Label
    Friend WithEvents cmbFormat As ComboBox
    Friend WithEvents cmbReleaseYear As ComboBox
    Friend WithEvents pctRating As PictureBox
    Friend WithEvents lblRating As Label
    Friend WithEvents txtRatingBorder As TextBox
    Friend WithEvents ttp As ToolTip
    Friend WithEvents fraCheckboxes As JBGroupBox
    Friend WithEvents chkLive As CheckBox
    Friend WithEvents chkCompilation As CheckBox
    Friend WithEvents fraNotes As JBGroupBox
    Friend WithEvents rtbNotes As RichTextBox
    Friend WithEvents cmsRichTextBox As ContextMenuStrip
    Friend WithEvents btnAssociateAlbum As Button
    Friend WithEvents fraAssociatedAlbum As JBGroupBox
    Friend WithEvents txtAssociatedAlbumArtist As TextBox
    Friend WithEvents txtAssociatedAlbumName As TextBox
    Friend WithEvents lblAssociatedAlbumArtist As Label
    Friend WithEvents lblAssociatedAlbumName As Label
    Friend WithEvents lblAssociatedAlbumMedia As Label
    Friend WithEvents lblAssociatedAlbumReleaseYear As Label
    Friend WithEvents txtAssociatedAlbumMedia As TextBox
    Friend WithEvents txtAssociatedAlbumReleaseYear As TextBox
    Friend WithEvents cmbRating As ComboBox
    Friend WithEvents btnAddGrouping As Button
    Friend WithEvents lblGrouping As Label
    Friend WithEvents cmbGrouping As ComboBox
End Class
