<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaintainWishlistAlbum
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
        Me.btnSaveAdd = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmsRichTextBox = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.fraMaintainWishlistAlbum = New QuataBex.JBGroupBox()
        Me.txtArtistName = New System.Windows.Forms.TextBox()
        Me.lblArtistName = New System.Windows.Forms.Label()
        Me.fraNotes = New QuataBex.JBGroupBox()
        Me.rtbNotes = New System.Windows.Forms.RichTextBox()
        Me.fraCheckboxes = New QuataBex.JBGroupBox()
        Me.chkLive = New System.Windows.Forms.CheckBox()
        Me.chkCompilation = New System.Windows.Forms.CheckBox()
        Me.lblReleaseYear = New System.Windows.Forms.Label()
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
        Me.lblAlbumName = New System.Windows.Forms.Label()
        Me.txtAlbumName = New System.Windows.Forms.TextBox()
        Me.fraMaintainWishlistAlbum.SuspendLayout()
        Me.fraNotes.SuspendLayout()
        Me.fraCheckboxes.SuspendLayout()
        Me.fraArtists.SuspendLayout()
        CType(Me.dgvArtistsHeading, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlArtists.SuspendLayout()
        CType(Me.dgvArtists, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSaveAdd
        '
        Me.btnSaveAdd.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveAdd.Location = New System.Drawing.Point(564, 501)
        Me.btnSaveAdd.Name = "btnSaveAdd"
        Me.btnSaveAdd.Size = New System.Drawing.Size(98, 29)
        Me.btnSaveAdd.TabIndex = 9
        Me.btnSaveAdd.Text = "Save &+"
        Me.btnSaveAdd.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(487, 501)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(62, 29)
        Me.btnSave.TabIndex = 8
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(678, 501)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(79, 29)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'cmsRichTextBox
        '
        Me.cmsRichTextBox.Name = "cmsRichTextBox"
        Me.cmsRichTextBox.Size = New System.Drawing.Size(61, 4)
        '
        'fraMaintainWishlistAlbum
        '
        Me.fraMaintainWishlistAlbum._BorderColor = System.Drawing.Color.Black
        Me.fraMaintainWishlistAlbum.Controls.Add(Me.txtArtistName)
        Me.fraMaintainWishlistAlbum.Controls.Add(Me.lblArtistName)
        Me.fraMaintainWishlistAlbum.Controls.Add(Me.fraNotes)
        Me.fraMaintainWishlistAlbum.Controls.Add(Me.fraCheckboxes)
        Me.fraMaintainWishlistAlbum.Controls.Add(Me.lblReleaseYear)
        Me.fraMaintainWishlistAlbum.Controls.Add(Me.btnAddFormat)
        Me.fraMaintainWishlistAlbum.Controls.Add(Me.lblFormat)
        Me.fraMaintainWishlistAlbum.Controls.Add(Me.cmbFormat)
        Me.fraMaintainWishlistAlbum.Controls.Add(Me.cmbReleaseYear)
        Me.fraMaintainWishlistAlbum.Controls.Add(Me.fraArtists)
        Me.fraMaintainWishlistAlbum.Controls.Add(Me.lblAlbumName)
        Me.fraMaintainWishlistAlbum.Controls.Add(Me.txtAlbumName)
        Me.fraMaintainWishlistAlbum.Location = New System.Drawing.Point(24, 12)
        Me.fraMaintainWishlistAlbum.Name = "fraMaintainWishlistAlbum"
        Me.fraMaintainWishlistAlbum.Size = New System.Drawing.Size(1148, 435)
        Me.fraMaintainWishlistAlbum.TabIndex = 109
        Me.fraMaintainWishlistAlbum.TabStop = False
        '
        'txtArtistName
        '
        Me.txtArtistName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtArtistName.Location = New System.Drawing.Point(150, 276)
        Me.txtArtistName.Name = "txtArtistName"
        Me.txtArtistName.Size = New System.Drawing.Size(112, 20)
        Me.txtArtistName.TabIndex = 0
        '
        'lblArtistName
        '
        Me.lblArtistName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArtistName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblArtistName.Location = New System.Drawing.Point(34, 272)
        Me.lblArtistName.Name = "lblArtistName"
        Me.lblArtistName.Size = New System.Drawing.Size(93, 24)
        Me.lblArtistName.TabIndex = 119
        Me.lblArtistName.Text = "Artist Name"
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
        Me.fraCheckboxes.Location = New System.Drawing.Point(31, 350)
        Me.fraCheckboxes.Name = "fraCheckboxes"
        Me.fraCheckboxes.Size = New System.Drawing.Size(268, 52)
        Me.fraCheckboxes.TabIndex = 5
        Me.fraCheckboxes.TabStop = False
        '
        'chkLive
        '
        Me.chkLive.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkLive.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLive.Location = New System.Drawing.Point(6, 12)
        Me.chkLive.Name = "chkLive"
        Me.chkLive.Size = New System.Drawing.Size(85, 18)
        Me.chkLive.TabIndex = 5
        Me.chkLive.Text = "Live"
        Me.chkLive.UseVisualStyleBackColor = True
        '
        'chkCompilation
        '
        Me.chkCompilation.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCompilation.Location = New System.Drawing.Point(97, 12)
        Me.chkCompilation.Name = "chkCompilation"
        Me.chkCompilation.Size = New System.Drawing.Size(85, 18)
        Me.chkCompilation.TabIndex = 6
        Me.chkCompilation.Text = "Compilation"
        Me.chkCompilation.UseVisualStyleBackColor = True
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
        'btnAddFormat
        '
        Me.btnAddFormat.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddFormat.Location = New System.Drawing.Point(293, 223)
        Me.btnAddFormat.Name = "btnAddFormat"
        Me.btnAddFormat.Size = New System.Drawing.Size(24, 26)
        Me.btnAddFormat.TabIndex = 3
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
        Me.cmbFormat.TabIndex = 2
        '
        'cmbReleaseYear
        '
        Me.cmbReleaseYear.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbReleaseYear.FormattingEnabled = True
        Me.cmbReleaseYear.Location = New System.Drawing.Point(145, 248)
        Me.cmbReleaseYear.Name = "cmbReleaseYear"
        Me.cmbReleaseYear.Size = New System.Drawing.Size(73, 22)
        Me.cmbReleaseYear.TabIndex = 4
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
        'lblAlbumName
        '
        Me.lblAlbumName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlbumName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblAlbumName.Location = New System.Drawing.Point(28, 194)
        Me.lblAlbumName.Name = "lblAlbumName"
        Me.lblAlbumName.Size = New System.Drawing.Size(93, 24)
        Me.lblAlbumName.TabIndex = 107
        Me.lblAlbumName.Text = "Album Name"
        '
        'txtAlbumName
        '
        Me.txtAlbumName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAlbumName.Location = New System.Drawing.Point(145, 199)
        Me.txtAlbumName.Name = "txtAlbumName"
        Me.txtAlbumName.Size = New System.Drawing.Size(112, 20)
        Me.txtAlbumName.TabIndex = 1
        '
        'frmMaintainWishlistAlbum
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1231, 542)
        Me.Controls.Add(Me.btnSaveAdd)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.fraMaintainWishlistAlbum)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMaintainWishlistAlbum"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmMaintainWishlistAlbum"
        Me.fraMaintainWishlistAlbum.ResumeLayout(False)
        Me.fraMaintainWishlistAlbum.PerformLayout()
        Me.fraNotes.ResumeLayout(False)
        Me.fraCheckboxes.ResumeLayout(False)
        Me.fraArtists.ResumeLayout(False)
        CType(Me.dgvArtistsHeading, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlArtists.ResumeLayout(False)
        CType(Me.dgvArtists, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fraMaintainWishlistAlbum As JBGroupBox
    Friend WithEvents fraNotes As JBGroupBox
    Friend WithEvents rtbNotes As System.Windows.Forms.RichTextBox
    Friend WithEvents fraCheckboxes As JBGroupBox
    Friend WithEvents chkLive As System.Windows.Forms.CheckBox
    Friend WithEvents chkCompilation As System.Windows.Forms.CheckBox
    Friend WithEvents lblReleaseYear As System.Windows.Forms.Label
    Friend WithEvents btnAddFormat As System.Windows.Forms.Button
    Friend WithEvents lblFormat As System.Windows.Forms.Label
    Friend WithEvents cmbFormat As System.Windows.Forms.ComboBox
    Friend WithEvents cmbReleaseYear As System.Windows.Forms.ComboBox
    Friend WithEvents fraArtists As JBGroupBox
    Friend WithEvents dgvArtistsHeading As System.Windows.Forms.DataGridView
    Friend WithEvents pnlArtists As System.Windows.Forms.Panel
    Friend WithEvents dgvArtists As System.Windows.Forms.DataGridView
    Friend WithEvents btnArtistMoveUp As System.Windows.Forms.Button
    Friend WithEvents btnArtistAdd As System.Windows.Forms.Button
    Friend WithEvents btnArtistMoveDown As System.Windows.Forms.Button
    Friend WithEvents btnArtistRemove As System.Windows.Forms.Button
    Friend WithEvents lblAlbumName As System.Windows.Forms.Label
    Friend WithEvents txtAlbumName As System.Windows.Forms.TextBox
    Friend WithEvents btnSaveAdd As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
    Friend WithEvents cmsRichTextBox As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents txtArtistName As System.Windows.Forms.TextBox
    Friend WithEvents lblArtistName As System.Windows.Forms.Label
End Class
