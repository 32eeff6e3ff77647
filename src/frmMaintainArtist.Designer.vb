<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaintainArtist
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
        Me.dlgOpenPicture = New System.Windows.Forms.OpenFileDialog()
        Me.cmsRichTextBox = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmspctArtistRightClick = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.fraMaintainArtist = New JBGroupBox()
        Me.lblWebsite = New System.Windows.Forms.Label()
        Me.rtbWebsite = New System.Windows.Forms.RichTextBox()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.fraNotes = New JBGroupBox()
        Me.rtbNotes = New System.Windows.Forms.RichTextBox()
        Me.cmbArtistType = New System.Windows.Forms.ComboBox()
        Me.btnMorePictures = New System.Windows.Forms.Button()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.btnAddArtistType = New System.Windows.Forms.Button()
        Me.txtSortName = New System.Windows.Forms.TextBox()
        Me.btnAddCountry = New System.Windows.Forms.Button()
        Me.lblName = New System.Windows.Forms.Label()
        Me.pctArtist = New System.Windows.Forms.PictureBox()
        Me.lblSortName = New System.Windows.Forms.Label()
        Me.cmbCountry = New System.Windows.Forms.ComboBox()
        Me.btnSortNameSame = New System.Windows.Forms.Button()
        Me.lblCountry = New System.Windows.Forms.Label()
        Me.lblArtistType = New System.Windows.Forms.Label()
        Me.fraMaintainArtist.SuspendLayout()
        Me.fraNotes.SuspendLayout()
        CType(Me.pctArtist, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(168, 592)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(62, 29)
        Me.btnSave.TabIndex = 9
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnSaveAdd
        '
        Me.btnSaveAdd.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveAdd.Location = New System.Drawing.Point(236, 592)
        Me.btnSaveAdd.Name = "btnSaveAdd"
        Me.btnSaveAdd.Size = New System.Drawing.Size(98, 29)
        Me.btnSaveAdd.TabIndex = 10
        Me.btnSaveAdd.Text = "Save &+"
        Me.btnSaveAdd.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(340, 592)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(79, 29)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'dlgOpenPicture
        '
        Me.dlgOpenPicture.FileName = "OpenFileDialog1"
        '
        'cmsRichTextBox
        '
        Me.cmsRichTextBox.Name = "cmsRichTextBox"
        Me.cmsRichTextBox.Size = New System.Drawing.Size(61, 4)
        '
        'cmspctArtistRightClick
        '
        Me.cmspctArtistRightClick.Name = "cmspctArtistRightClick"
        Me.cmspctArtistRightClick.Size = New System.Drawing.Size(61, 4)
        '
        'fraMaintainArtist
        '
        Me.fraMaintainArtist._BorderColor = System.Drawing.Color.Black
        Me.fraMaintainArtist.Controls.Add(Me.lblWebsite)
        Me.fraMaintainArtist.Controls.Add(Me.rtbWebsite)
        Me.fraMaintainArtist.Controls.Add(Me.btnAdd)
        Me.fraMaintainArtist.Controls.Add(Me.fraNotes)
        Me.fraMaintainArtist.Controls.Add(Me.cmbArtistType)
        Me.fraMaintainArtist.Controls.Add(Me.btnMorePictures)
        Me.fraMaintainArtist.Controls.Add(Me.txtName)
        Me.fraMaintainArtist.Controls.Add(Me.btnAddArtistType)
        Me.fraMaintainArtist.Controls.Add(Me.txtSortName)
        Me.fraMaintainArtist.Controls.Add(Me.btnAddCountry)
        Me.fraMaintainArtist.Controls.Add(Me.lblName)
        Me.fraMaintainArtist.Controls.Add(Me.pctArtist)
        Me.fraMaintainArtist.Controls.Add(Me.lblSortName)
        Me.fraMaintainArtist.Controls.Add(Me.cmbCountry)
        Me.fraMaintainArtist.Controls.Add(Me.btnSortNameSame)
        Me.fraMaintainArtist.Controls.Add(Me.lblCountry)
        Me.fraMaintainArtist.Controls.Add(Me.lblArtistType)
        Me.fraMaintainArtist.Location = New System.Drawing.Point(12, 12)
        Me.fraMaintainArtist.Name = "fraMaintainArtist"
        Me.fraMaintainArtist.Size = New System.Drawing.Size(550, 553)
        Me.fraMaintainArtist.TabIndex = 32
        Me.fraMaintainArtist.TabStop = False
        '
        'lblWebsite
        '
        Me.lblWebsite.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWebsite.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblWebsite.Location = New System.Drawing.Point(23, 309)
        Me.lblWebsite.Name = "lblWebsite"
        Me.lblWebsite.Size = New System.Drawing.Size(79, 13)
        Me.lblWebsite.TabIndex = 31
        Me.lblWebsite.Text = "Websites"
        '
        'rtbWebsite
        '
        Me.rtbWebsite.Location = New System.Drawing.Point(108, 309)
        Me.rtbWebsite.Name = "rtbWebsite"
        Me.rtbWebsite.Size = New System.Drawing.Size(387, 22)
        Me.rtbWebsite.TabIndex = 7
        Me.rtbWebsite.Text = ""
        '
        'btnAdd
        '
        Me.btnAdd.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd.Location = New System.Drawing.Point(337, 214)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(79, 24)
        Me.btnAdd.TabIndex = 9
        Me.btnAdd.TabStop = False
        Me.btnAdd.Text = "&Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'fraNotes
        '
        Me.fraNotes._BorderColor = System.Drawing.Color.Black
        Me.fraNotes.Controls.Add(Me.rtbNotes)
        Me.fraNotes.Location = New System.Drawing.Point(27, 376)
        Me.fraNotes.Name = "fraNotes"
        Me.fraNotes.Size = New System.Drawing.Size(536, 205)
        Me.fraNotes.TabIndex = 8
        Me.fraNotes.TabStop = False
        Me.fraNotes.Text = "Notes"
        '
        'rtbNotes
        '
        Me.rtbNotes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rtbNotes.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbNotes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.rtbNotes.Location = New System.Drawing.Point(6, 19)
        Me.rtbNotes.Name = "rtbNotes"
        Me.rtbNotes.Size = New System.Drawing.Size(511, 152)
        Me.rtbNotes.TabIndex = 8
        Me.rtbNotes.Text = ""
        Me.rtbNotes.WordWrap = False
        '
        'cmbArtistType
        '
        Me.cmbArtistType.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbArtistType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbArtistType.FormattingEnabled = True
        Me.cmbArtistType.Location = New System.Drawing.Point(117, 117)
        Me.cmbArtistType.Name = "cmbArtistType"
        Me.cmbArtistType.Size = New System.Drawing.Size(158, 22)
        Me.cmbArtistType.TabIndex = 0
        '
        'btnMorePictures
        '
        Me.btnMorePictures.Location = New System.Drawing.Point(322, 244)
        Me.btnMorePictures.Name = "btnMorePictures"
        Me.btnMorePictures.Size = New System.Drawing.Size(111, 22)
        Me.btnMorePictures.TabIndex = 30
        Me.btnMorePictures.TabStop = False
        Me.btnMorePictures.Text = "&More Pictures"
        Me.btnMorePictures.UseVisualStyleBackColor = True
        '
        'txtName
        '
        Me.txtName.AcceptsReturn = True
        Me.txtName.AcceptsTab = True
        Me.txtName.AccessibleDescription = ""
        Me.txtName.CausesValidation = False
        Me.txtName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtName.Location = New System.Drawing.Point(139, 157)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(107, 20)
        Me.txtName.TabIndex = 2
        Me.txtName.WordWrap = False
        '
        'btnAddArtistType
        '
        Me.btnAddArtistType.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddArtistType.Location = New System.Drawing.Point(281, 117)
        Me.btnAddArtistType.Name = "btnAddArtistType"
        Me.btnAddArtistType.Size = New System.Drawing.Size(24, 24)
        Me.btnAddArtistType.TabIndex = 1
        Me.btnAddArtistType.Tag = "ArtistTypeAdd"
        Me.btnAddArtistType.UseVisualStyleBackColor = True
        '
        'txtSortName
        '
        Me.txtSortName.AcceptsReturn = True
        Me.txtSortName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSortName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSortName.Location = New System.Drawing.Point(139, 216)
        Me.txtSortName.Name = "txtSortName"
        Me.txtSortName.Size = New System.Drawing.Size(107, 20)
        Me.txtSortName.TabIndex = 4
        '
        'btnAddCountry
        '
        Me.btnAddCountry.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddCountry.Location = New System.Drawing.Point(277, 265)
        Me.btnAddCountry.Name = "btnAddCountry"
        Me.btnAddCountry.Size = New System.Drawing.Size(24, 24)
        Me.btnAddCountry.TabIndex = 6
        Me.btnAddCountry.Tag = "CountryAdd"
        Me.btnAddCountry.UseVisualStyleBackColor = True
        '
        'lblName
        '
        Me.lblName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblName.Location = New System.Drawing.Point(32, 157)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(79, 13)
        Me.lblName.TabIndex = 3
        Me.lblName.Text = "Name"
        '
        'pctArtist
        '
        Me.pctArtist.ErrorImage = Nothing
        Me.pctArtist.Location = New System.Drawing.Point(337, 6)
        Me.pctArtist.Name = "pctArtist"
        Me.pctArtist.Size = New System.Drawing.Size(193, 202)
        Me.pctArtist.TabIndex = 29
        Me.pctArtist.TabStop = False
        '
        'lblSortName
        '
        Me.lblSortName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSortName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSortName.Location = New System.Drawing.Point(32, 220)
        Me.lblSortName.Name = "lblSortName"
        Me.lblSortName.Size = New System.Drawing.Size(79, 13)
        Me.lblSortName.TabIndex = 4
        Me.lblSortName.Text = "Sort Name"
        '
        'cmbCountry
        '
        Me.cmbCountry.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCountry.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbCountry.FormattingEnabled = True
        Me.cmbCountry.Location = New System.Drawing.Point(108, 265)
        Me.cmbCountry.Name = "cmbCountry"
        Me.cmbCountry.Size = New System.Drawing.Size(158, 22)
        Me.cmbCountry.TabIndex = 5
        '
        'btnSortNameSame
        '
        Me.btnSortNameSame.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSortNameSame.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnSortNameSame.Location = New System.Drawing.Point(165, 183)
        Me.btnSortNameSame.Name = "btnSortNameSame"
        Me.btnSortNameSame.Size = New System.Drawing.Size(35, 25)
        Me.btnSortNameSame.TabIndex = 3
        Me.btnSortNameSame.Tag = "ArrowDown"
        Me.btnSortNameSame.UseVisualStyleBackColor = True
        '
        'lblCountry
        '
        Me.lblCountry.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCountry.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCountry.Location = New System.Drawing.Point(23, 265)
        Me.lblCountry.Name = "lblCountry"
        Me.lblCountry.Size = New System.Drawing.Size(79, 13)
        Me.lblCountry.TabIndex = 7
        Me.lblCountry.Text = "Country"
        '
        'lblArtistType
        '
        Me.lblArtistType.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArtistType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblArtistType.Location = New System.Drawing.Point(32, 117)
        Me.lblArtistType.Name = "lblArtistType"
        Me.lblArtistType.Size = New System.Drawing.Size(79, 13)
        Me.lblArtistType.TabIndex = 5
        Me.lblArtistType.Text = "Type"
        '
        'frmMaintainArtist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(574, 633)
        Me.Controls.Add(Me.fraMaintainArtist)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnSaveAdd)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMaintainArtist"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmMaintainArtist"
        Me.fraMaintainArtist.ResumeLayout(False)
        Me.fraMaintainArtist.PerformLayout()
        Me.fraNotes.ResumeLayout(False)
        CType(Me.pctArtist, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnSaveAdd As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
    Friend WithEvents dlgOpenPicture As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmsRichTextBox As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents fraMaintainArtist As JBGroupBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents fraNotes As JBGroupBox
    Friend WithEvents rtbNotes As System.Windows.Forms.RichTextBox
    Friend WithEvents cmbArtistType As System.Windows.Forms.ComboBox
    Friend WithEvents btnMorePictures As System.Windows.Forms.Button
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents btnAddArtistType As System.Windows.Forms.Button
    Friend WithEvents txtSortName As System.Windows.Forms.TextBox
    Friend WithEvents btnAddCountry As System.Windows.Forms.Button
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents pctArtist As System.Windows.Forms.PictureBox
    Friend WithEvents lblSortName As System.Windows.Forms.Label
    Friend WithEvents cmbCountry As System.Windows.Forms.ComboBox
    Friend WithEvents btnSortNameSame As System.Windows.Forms.Button
    Friend WithEvents lblCountry As System.Windows.Forms.Label
    Friend WithEvents lblArtistType As System.Windows.Forms.Label
    Friend WithEvents cmspctArtistRightClick As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents lblWebsite As System.Windows.Forms.Label
    Friend WithEvents rtbWebsite As System.Windows.Forms.RichTextBox

End Class
