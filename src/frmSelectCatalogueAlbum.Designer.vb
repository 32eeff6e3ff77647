<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectCatalogueAlbum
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
        Me.btnExit = New System.Windows.Forms.Button()
        Me.cmsItunesAlbum = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsDgvItunesAlbum = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnMaintain = New System.Windows.Forms.Button()
        Me.btnLoad = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.fraFilter = New JBGroupBox()
        Me.btnShowAll = New System.Windows.Forms.Button()
        Me.fraSelectAlbum = New JBGroupBox()
        Me.dgvSelectCatalogueAlbum = New System.Windows.Forms.DataGridView()
        Me.lblFilterArtistName = New System.Windows.Forms.Label()
        Me.txtFilterArtistName = New System.Windows.Forms.TextBox()
        Me.lblFilterName = New System.Windows.Forms.Label()
        Me.txtFilterName = New System.Windows.Forms.TextBox()
        Me.fraFilter.SuspendLayout()
        Me.fraSelectAlbum.SuspendLayout()
        CType(Me.dgvSelectCatalogueAlbum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(430, 410)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(43, 27)
        Me.btnExit.TabIndex = 6
        Me.btnExit.Text = "&Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'cmsItunesAlbum
        '
        Me.cmsItunesAlbum.Name = "cmsSelectSong"
        Me.cmsItunesAlbum.Size = New System.Drawing.Size(61, 4)
        '
        'cmsDgvItunesAlbum
        '
        Me.cmsDgvItunesAlbum.Name = "cmsDgvSelectAlbum"
        Me.cmsDgvItunesAlbum.Size = New System.Drawing.Size(61, 4)
        '
        'btnMaintain
        '
        Me.btnMaintain.Location = New System.Drawing.Point(289, 409)
        Me.btnMaintain.Name = "btnMaintain"
        Me.btnMaintain.Size = New System.Drawing.Size(66, 27)
        Me.btnMaintain.TabIndex = 4
        Me.btnMaintain.Text = "&Process"
        Me.btnMaintain.UseVisualStyleBackColor = True
        '
        'btnLoad
        '
        Me.btnLoad.Location = New System.Drawing.Point(230, 409)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(53, 27)
        Me.btnLoad.TabIndex = 3
        Me.btnLoad.Text = "&Load iTunes Library"
        Me.btnLoad.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(358, 410)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(66, 27)
        Me.btnDelete.TabIndex = 5
        Me.btnDelete.Text = "&Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'fraFilter
        '
        Me.fraFilter._BorderColor = System.Drawing.Color.Black
        Me.fraFilter.Controls.Add(Me.lblFilterArtistName)
        Me.fraFilter.Controls.Add(Me.txtFilterArtistName)
        Me.fraFilter.Controls.Add(Me.lblFilterName)
        Me.fraFilter.Controls.Add(Me.txtFilterName)
        Me.fraFilter.Controls.Add(Me.btnShowAll)
        Me.fraFilter.Location = New System.Drawing.Point(48, 283)
        Me.fraFilter.Name = "fraFilter"
        Me.fraFilter.Size = New System.Drawing.Size(350, 91)
        Me.fraFilter.TabIndex = 1
        Me.fraFilter.TabStop = False
        Me.fraFilter.Text = "Filter"
        '
        'btnShowAll
        '
        Me.btnShowAll.Location = New System.Drawing.Point(250, 31)
        Me.btnShowAll.Name = "btnShowAll"
        Me.btnShowAll.Size = New System.Drawing.Size(75, 25)
        Me.btnShowAll.TabIndex = 2
        Me.btnShowAll.Text = "&Show All"
        Me.btnShowAll.UseVisualStyleBackColor = True
        '
        'fraSelectAlbum
        '
        Me.fraSelectAlbum._BorderColor = System.Drawing.Color.Black
        Me.fraSelectAlbum.Controls.Add(Me.dgvSelectCatalogueAlbum)
        Me.fraSelectAlbum.Location = New System.Drawing.Point(12, 12)
        Me.fraSelectAlbum.Name = "fraSelectAlbum"
        Me.fraSelectAlbum.Size = New System.Drawing.Size(640, 245)
        Me.fraSelectAlbum.TabIndex = 0
        Me.fraSelectAlbum.TabStop = False
        '
        'dgvSelectCatalogueAlbum
        '
        Me.dgvSelectCatalogueAlbum.AllowUserToAddRows = False
        Me.dgvSelectCatalogueAlbum.AllowUserToDeleteRows = False
        Me.dgvSelectCatalogueAlbum.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSelectCatalogueAlbum.Location = New System.Drawing.Point(36, 19)
        Me.dgvSelectCatalogueAlbum.Name = "dgvSelectCatalogueAlbum"
        Me.dgvSelectCatalogueAlbum.ReadOnly = True
        Me.dgvSelectCatalogueAlbum.Size = New System.Drawing.Size(568, 199)
        Me.dgvSelectCatalogueAlbum.StandardTab = True
        Me.dgvSelectCatalogueAlbum.TabIndex = 0
        Me.dgvSelectCatalogueAlbum.TabStop = False
        '
        'lblFilterArtistName
        '
        Me.lblFilterArtistName.Location = New System.Drawing.Point(6, 53)
        Me.lblFilterArtistName.Name = "lblFilterArtistName"
        Me.lblFilterArtistName.Size = New System.Drawing.Size(80, 13)
        Me.lblFilterArtistName.TabIndex = 9
        Me.lblFilterArtistName.Text = "Artist Name"
        '
        'txtFilterArtistName
        '
        Me.txtFilterArtistName.Location = New System.Drawing.Point(92, 50)
        Me.txtFilterArtistName.Name = "txtFilterArtistName"
        Me.txtFilterArtistName.Size = New System.Drawing.Size(104, 20)
        Me.txtFilterArtistName.TabIndex = 1
        '
        'lblFilterName
        '
        Me.lblFilterName.Location = New System.Drawing.Point(18, 22)
        Me.lblFilterName.Name = "lblFilterName"
        Me.lblFilterName.Size = New System.Drawing.Size(39, 13)
        Me.lblFilterName.TabIndex = 8
        Me.lblFilterName.Text = "Name"
        '
        'txtFilterName
        '
        Me.txtFilterName.Location = New System.Drawing.Point(63, 19)
        Me.txtFilterName.Name = "txtFilterName"
        Me.txtFilterName.Size = New System.Drawing.Size(104, 20)
        Me.txtFilterName.TabIndex = 0
        '
        'frmSelectCatalogueAlbum
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(789, 507)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnLoad)
        Me.Controls.Add(Me.fraFilter)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnMaintain)
        Me.Controls.Add(Me.fraSelectAlbum)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectCatalogueAlbum"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Catalogue iTunes Album"
        Me.fraFilter.ResumeLayout(False)
        Me.fraFilter.PerformLayout()
        Me.fraSelectAlbum.ResumeLayout(False)
        CType(Me.dgvSelectCatalogueAlbum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fraSelectAlbum As JBGroupBox
    Friend WithEvents dgvSelectCatalogueAlbum As System.Windows.Forms.DataGridView
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents cmsItunesAlbum As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsDgvItunesAlbum As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
    Friend WithEvents fraFilter As JBGroupBox
    Friend WithEvents btnShowAll As System.Windows.Forms.Button
    Friend WithEvents btnMaintain As System.Windows.Forms.Button
    Friend WithEvents btnLoad As System.Windows.Forms.Button
    Friend WithEvents btnDelete As Button
    Friend WithEvents lblFilterArtistName As Label
    Friend WithEvents txtFilterArtistName As TextBox
    Friend WithEvents lblFilterName As Label
    Friend WithEvents txtFilterName As TextBox
End Class
