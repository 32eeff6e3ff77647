<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaintainCatalogueAlbum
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
        Me.components = New System.ComponentModel.Container
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.cmsItunesMaintainAlbum = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnAddToCatalogue = New System.Windows.Forms.Button
        Me.fraMaintainDisc = New QuataBex.JBGroupBox
        Me.btnTrackArtistChange = New System.Windows.Forms.Button
        Me.lblReleaseYear = New System.Windows.Forms.Label
        Me.cmbReleaseYear = New System.Windows.Forms.ComboBox
        Me.lblGenre = New System.Windows.Forms.Label
        Me.txtGenre = New System.Windows.Forms.TextBox
        Me.lblArtistName = New System.Windows.Forms.Label
        Me.txtArtistName = New System.Windows.Forms.TextBox
        Me.lblName = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.tabDiscs = New System.Windows.Forms.TabControl
        Me.fraMaintainDisc.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(483, 615)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(62, 29)
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(415, 615)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(62, 29)
        Me.btnSave.TabIndex = 11
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'cmsItunesMaintainAlbum
        '
        Me.cmsItunesMaintainAlbum.Name = "cmsMaintainDisc"
        Me.cmsItunesMaintainAlbum.Size = New System.Drawing.Size(61, 4)
        '
        'btnAddToCatalogue
        '
        Me.btnAddToCatalogue.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddToCatalogue.Location = New System.Drawing.Point(255, 615)
        Me.btnAddToCatalogue.Name = "btnAddToCatalogue"
        Me.btnAddToCatalogue.Size = New System.Drawing.Size(145, 29)
        Me.btnAddToCatalogue.TabIndex = 10
        Me.btnAddToCatalogue.Text = "&Add To Catalogue"
        Me.btnAddToCatalogue.UseVisualStyleBackColor = True
        '
        'fraMaintainDisc
        '
        Me.fraMaintainDisc._BorderColor = System.Drawing.Color.Black
        Me.fraMaintainDisc.Controls.Add(Me.btnTrackArtistChange)
        Me.fraMaintainDisc.Controls.Add(Me.lblReleaseYear)
        Me.fraMaintainDisc.Controls.Add(Me.cmbReleaseYear)
        Me.fraMaintainDisc.Controls.Add(Me.lblGenre)
        Me.fraMaintainDisc.Controls.Add(Me.txtGenre)
        Me.fraMaintainDisc.Controls.Add(Me.lblArtistName)
        Me.fraMaintainDisc.Controls.Add(Me.txtArtistName)
        Me.fraMaintainDisc.Controls.Add(Me.lblName)
        Me.fraMaintainDisc.Controls.Add(Me.txtName)
        Me.fraMaintainDisc.Controls.Add(Me.tabDiscs)
        Me.fraMaintainDisc.Location = New System.Drawing.Point(12, 12)
        Me.fraMaintainDisc.Name = "fraMaintainDisc"
        Me.fraMaintainDisc.Size = New System.Drawing.Size(810, 578)
        Me.fraMaintainDisc.TabIndex = 19
        Me.fraMaintainDisc.TabStop = False
        '
        'btnTrackArtistChange
        '
        Me.btnTrackArtistChange.Location = New System.Drawing.Point(283, 49)
        Me.btnTrackArtistChange.Name = "btnTrackArtistChange"
        Me.btnTrackArtistChange.Size = New System.Drawing.Size(29, 23)
        Me.btnTrackArtistChange.TabIndex = 2
        Me.btnTrackArtistChange.Tag = "ArrowDown"
        Me.btnTrackArtistChange.UseVisualStyleBackColor = True
        '
        'lblReleaseYear
        '
        Me.lblReleaseYear.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReleaseYear.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblReleaseYear.Location = New System.Drawing.Point(423, 52)
        Me.lblReleaseYear.Name = "lblReleaseYear"
        Me.lblReleaseYear.Size = New System.Drawing.Size(93, 24)
        Me.lblReleaseYear.TabIndex = 24
        Me.lblReleaseYear.Text = "Release Year"
        '
        'cmbReleaseYear
        '
        Me.cmbReleaseYear.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbReleaseYear.FormattingEnabled = True
        Me.cmbReleaseYear.Location = New System.Drawing.Point(540, 52)
        Me.cmbReleaseYear.Name = "cmbReleaseYear"
        Me.cmbReleaseYear.Size = New System.Drawing.Size(73, 22)
        Me.cmbReleaseYear.TabIndex = 4
        '
        'lblGenre
        '
        Me.lblGenre.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGenre.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblGenre.Location = New System.Drawing.Point(423, 19)
        Me.lblGenre.Name = "lblGenre"
        Me.lblGenre.Size = New System.Drawing.Size(93, 24)
        Me.lblGenre.TabIndex = 18
        Me.lblGenre.Text = "Genre"
        '
        'txtGenre
        '
        Me.txtGenre.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGenre.Location = New System.Drawing.Point(540, 22)
        Me.txtGenre.Name = "txtGenre"
        Me.txtGenre.Size = New System.Drawing.Size(112, 20)
        Me.txtGenre.TabIndex = 3
        '
        'lblArtistName
        '
        Me.lblArtistName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArtistName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblArtistName.Location = New System.Drawing.Point(31, 49)
        Me.lblArtistName.Name = "lblArtistName"
        Me.lblArtistName.Size = New System.Drawing.Size(93, 24)
        Me.lblArtistName.TabIndex = 16
        Me.lblArtistName.Text = "Artists"
        '
        'txtArtistName
        '
        Me.txtArtistName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtArtistName.Location = New System.Drawing.Point(148, 52)
        Me.txtArtistName.Name = "txtArtistName"
        Me.txtArtistName.Size = New System.Drawing.Size(112, 20)
        Me.txtArtistName.TabIndex = 1
        '
        'lblName
        '
        Me.lblName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblName.Location = New System.Drawing.Point(31, 16)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(93, 24)
        Me.lblName.TabIndex = 14
        Me.lblName.Text = "Album Name"
        '
        'txtName
        '
        Me.txtName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.Location = New System.Drawing.Point(148, 19)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(112, 20)
        Me.txtName.TabIndex = 0
        '
        'tabDiscs
        '
        Me.tabDiscs.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDiscs.Location = New System.Drawing.Point(22, 93)
        Me.tabDiscs.Name = "tabDiscs"
        Me.tabDiscs.SelectedIndex = 0
        Me.tabDiscs.Size = New System.Drawing.Size(788, 479)
        Me.tabDiscs.TabIndex = 5
        '
        'frmMaintainCatalogueAlbum
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(919, 676)
        Me.Controls.Add(Me.btnAddToCatalogue)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.fraMaintainDisc)
        Me.Controls.Add(Me.btnSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMaintainCatalogueAlbum"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Maintain Catalogue Album"
        Me.fraMaintainDisc.ResumeLayout(False)
        Me.fraMaintainDisc.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents fraMaintainDisc As QuataBex.JBGroupBox
    Friend WithEvents tabDiscs As System.Windows.Forms.TabControl
    Friend WithEvents cmsItunesMaintainAlbum As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
    Friend WithEvents lblGenre As System.Windows.Forms.Label
    Friend WithEvents txtGenre As System.Windows.Forms.TextBox
    Friend WithEvents lblArtistName As System.Windows.Forms.Label
    Friend WithEvents txtArtistName As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblReleaseYear As System.Windows.Forms.Label
    Friend WithEvents cmbReleaseYear As System.Windows.Forms.ComboBox
    Friend WithEvents btnAddToCatalogue As System.Windows.Forms.Button
    Friend WithEvents btnTrackArtistChange As System.Windows.Forms.Button
End Class
