<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectAlbum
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
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnMaintain = New System.Windows.Forms.Button()
        Me.btnAddNew = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmsSelectAlbum = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsDgvSelectAlbum = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnOk = New System.Windows.Forms.Button()
        Me.fraSelectAlbum = New QuataBex.JBGroupBox()
        Me.dgvSelectAlbum = New System.Windows.Forms.DataGridView()
        Me.fraFilter = New QuataBex.JBGroupBox()
        Me.lblFilterArtistName = New System.Windows.Forms.Label()
        Me.txtFilterArtistName = New System.Windows.Forms.TextBox()
        Me.lblFilterName = New System.Windows.Forms.Label()
        Me.btnShowAll = New System.Windows.Forms.Button()
        Me.txtFilterName = New System.Windows.Forms.TextBox()
        Me.fraSelectAlbum.SuspendLayout()
        CType(Me.dgvSelectAlbum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraFilter.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(349, 364)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(78, 27)
        Me.btnDelete.TabIndex = 7
        Me.btnDelete.Text = "&Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnMaintain
        '
        Me.btnMaintain.Location = New System.Drawing.Point(265, 364)
        Me.btnMaintain.Name = "btnMaintain"
        Me.btnMaintain.Size = New System.Drawing.Size(78, 27)
        Me.btnMaintain.TabIndex = 6
        Me.btnMaintain.Text = "&Maintain"
        Me.btnMaintain.UseVisualStyleBackColor = True
        '
        'btnAddNew
        '
        Me.btnAddNew.Location = New System.Drawing.Point(178, 364)
        Me.btnAddNew.Name = "btnAddNew"
        Me.btnAddNew.Size = New System.Drawing.Size(78, 27)
        Me.btnAddNew.TabIndex = 5
        Me.btnAddNew.Text = "&Add New"
        Me.btnAddNew.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(433, 364)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(43, 27)
        Me.btnExit.TabIndex = 8
        Me.btnExit.Text = "&Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'cmsSelectAlbum
        '
        Me.cmsSelectAlbum.Name = "cmsSelectSong"
        Me.cmsSelectAlbum.Size = New System.Drawing.Size(61, 4)
        '
        'cmsDgvSelectAlbum
        '
        Me.cmsDgvSelectAlbum.Name = "cmsDgvSelectAlbum"
        Me.cmsDgvSelectAlbum.Size = New System.Drawing.Size(61, 4)
        '
        'btnOk
        '
        Me.btnOk.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnOk.Location = New System.Drawing.Point(94, 364)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(78, 27)
        Me.btnOk.TabIndex = 4
        Me.btnOk.Text = "&Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'fraSelectAlbum
        '
        Me.fraSelectAlbum._BorderColor = System.Drawing.Color.Black
        Me.fraSelectAlbum.Controls.Add(Me.dgvSelectAlbum)
        Me.fraSelectAlbum.Location = New System.Drawing.Point(12, 29)
        Me.fraSelectAlbum.Name = "fraSelectAlbum"
        Me.fraSelectAlbum.Size = New System.Drawing.Size(640, 232)
        Me.fraSelectAlbum.TabIndex = 0
        Me.fraSelectAlbum.TabStop = False
        '
        'dgvSelectAlbum
        '
        Me.dgvSelectAlbum.AllowUserToAddRows = False
        Me.dgvSelectAlbum.AllowUserToDeleteRows = False
        Me.dgvSelectAlbum.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSelectAlbum.Location = New System.Drawing.Point(36, 19)
        Me.dgvSelectAlbum.Name = "dgvSelectAlbum"
        Me.dgvSelectAlbum.ReadOnly = True
        Me.dgvSelectAlbum.Size = New System.Drawing.Size(568, 199)
        Me.dgvSelectAlbum.StandardTab = True
        Me.dgvSelectAlbum.TabIndex = 0
        Me.dgvSelectAlbum.TabStop = False
        '
        'fraFilter
        '
        Me.fraFilter._BorderColor = System.Drawing.Color.Black
        Me.fraFilter.Controls.Add(Me.lblFilterArtistName)
        Me.fraFilter.Controls.Add(Me.txtFilterArtistName)
        Me.fraFilter.Controls.Add(Me.lblFilterName)
        Me.fraFilter.Controls.Add(Me.btnShowAll)
        Me.fraFilter.Controls.Add(Me.txtFilterName)
        Me.fraFilter.Location = New System.Drawing.Point(48, 267)
        Me.fraFilter.Name = "fraFilter"
        Me.fraFilter.Size = New System.Drawing.Size(540, 78)
        Me.fraFilter.TabIndex = 26
        Me.fraFilter.TabStop = False
        Me.fraFilter.Text = "Filter"
        '
        'lblFilterArtistName
        '
        Me.lblFilterArtistName.Location = New System.Drawing.Point(238, 25)
        Me.lblFilterArtistName.Name = "lblFilterArtistName"
        Me.lblFilterArtistName.Size = New System.Drawing.Size(80, 13)
        Me.lblFilterArtistName.TabIndex = 5
        Me.lblFilterArtistName.Text = "Artist Name"
        '
        'txtFilterArtistName
        '
        Me.txtFilterArtistName.Location = New System.Drawing.Point(324, 22)
        Me.txtFilterArtistName.Name = "txtFilterArtistName"
        Me.txtFilterArtistName.Size = New System.Drawing.Size(104, 20)
        Me.txtFilterArtistName.TabIndex = 2
        '
        'lblFilterName
        '
        Me.lblFilterName.Location = New System.Drawing.Point(29, 22)
        Me.lblFilterName.Name = "lblFilterName"
        Me.lblFilterName.Size = New System.Drawing.Size(39, 13)
        Me.lblFilterName.TabIndex = 3
        Me.lblFilterName.Text = "Name"
        '
        'btnShowAll
        '
        Me.btnShowAll.Location = New System.Drawing.Point(434, 20)
        Me.btnShowAll.Name = "btnShowAll"
        Me.btnShowAll.Size = New System.Drawing.Size(75, 25)
        Me.btnShowAll.TabIndex = 3
        Me.btnShowAll.Text = "&Show All"
        Me.btnShowAll.UseVisualStyleBackColor = True
        '
        'txtFilterName
        '
        Me.txtFilterName.Location = New System.Drawing.Point(74, 19)
        Me.txtFilterName.Name = "txtFilterName"
        Me.txtFilterName.Size = New System.Drawing.Size(104, 20)
        Me.txtFilterName.TabIndex = 1
        '
        'frmSelectAlbum
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(690, 406)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.fraSelectAlbum)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnMaintain)
        Me.Controls.Add(Me.fraFilter)
        Me.Controls.Add(Me.btnAddNew)
        Me.Controls.Add(Me.btnExit)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectAlbum"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmSelectAlbum"
        Me.fraSelectAlbum.ResumeLayout(False)
        CType(Me.dgvSelectAlbum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraFilter.ResumeLayout(False)
        Me.fraFilter.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvSelectAlbum As System.Windows.Forms.DataGridView
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnMaintain As System.Windows.Forms.Button
    Friend WithEvents btnAddNew As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnShowAll As System.Windows.Forms.Button
    Friend WithEvents txtFilterName As System.Windows.Forms.TextBox
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
    Friend WithEvents cmsSelectAlbum As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsDgvSelectAlbum As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents fraFilter As JBGroupBox
    Friend WithEvents fraSelectAlbum As JBGroupBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents lblFilterName As System.Windows.Forms.Label
    Friend WithEvents lblFilterArtistName As System.Windows.Forms.Label
    Friend WithEvents txtFilterArtistName As System.Windows.Forms.TextBox
End Class
