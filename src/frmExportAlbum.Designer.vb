<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExportAlbum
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
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        Me.dlgSaveFile = New System.Windows.Forms.SaveFileDialog()
        Me.cmsdgvExportAlbum = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.fraFilter = New QuataBex.JBGroupBox()
        Me.lblFilterName = New System.Windows.Forms.Label()
        Me.lblFilterArtistName = New System.Windows.Forms.Label()
        Me.txtFilterArtistName = New System.Windows.Forms.TextBox()
        Me.btnShowAll = New System.Windows.Forms.Button()
        Me.txtFilterName = New System.Windows.Forms.TextBox()
        Me.fraExport = New QuataBex.JBGroupBox()
        Me.btnClearAll = New System.Windows.Forms.Button()
        Me.btnSelectAll = New System.Windows.Forms.Button()
        Me.dgvExportAlbum = New System.Windows.Forms.DataGridView()
        Me.fraFilter.SuspendLayout()
        Me.fraExport.SuspendLayout()
        CType(Me.dgvExportAlbum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(581, 480)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(55, 24)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnExport
        '
        Me.btnExport.Location = New System.Drawing.Point(520, 480)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(55, 24)
        Me.btnExport.TabIndex = 3
        Me.btnExport.Text = "&Export"
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'cmsdgvExportAlbum
        '
        Me.cmsdgvExportAlbum.Name = "cmsdgvExportAlbum"
        Me.cmsdgvExportAlbum.Size = New System.Drawing.Size(61, 4)
        '
        'fraFilter
        '
        Me.fraFilter._BorderColor = System.Drawing.Color.Black
        Me.fraFilter.Controls.Add(Me.lblFilterName)
        Me.fraFilter.Controls.Add(Me.lblFilterArtistName)
        Me.fraFilter.Controls.Add(Me.txtFilterArtistName)
        Me.fraFilter.Controls.Add(Me.btnShowAll)
        Me.fraFilter.Controls.Add(Me.txtFilterName)
        Me.fraFilter.Location = New System.Drawing.Point(112, 384)
        Me.fraFilter.Name = "fraFilter"
        Me.fraFilter.Size = New System.Drawing.Size(585, 78)
        Me.fraFilter.TabIndex = 0
        Me.fraFilter.TabStop = False
        Me.fraFilter.Text = "Filter"
        '
        'lblFilterName
        '
        Me.lblFilterName.Location = New System.Drawing.Point(273, 33)
        Me.lblFilterName.Name = "lblFilterName"
        Me.lblFilterName.Size = New System.Drawing.Size(39, 13)
        Me.lblFilterName.TabIndex = 8
        Me.lblFilterName.Text = "Name"
        '
        'lblFilterArtistName
        '
        Me.lblFilterArtistName.Location = New System.Drawing.Point(231, 19)
        Me.lblFilterArtistName.Name = "lblFilterArtistName"
        Me.lblFilterArtistName.Size = New System.Drawing.Size(80, 13)
        Me.lblFilterArtistName.TabIndex = 7
        Me.lblFilterArtistName.Text = "Artist Name"
        '
        'txtFilterArtistName
        '
        Me.txtFilterArtistName.Location = New System.Drawing.Point(317, 16)
        Me.txtFilterArtistName.Name = "txtFilterArtistName"
        Me.txtFilterArtistName.Size = New System.Drawing.Size(104, 20)
        Me.txtFilterArtistName.TabIndex = 1
        '
        'btnShowAll
        '
        Me.btnShowAll.Location = New System.Drawing.Point(128, 16)
        Me.btnShowAll.Name = "btnShowAll"
        Me.btnShowAll.Size = New System.Drawing.Size(75, 25)
        Me.btnShowAll.TabIndex = 2
        Me.btnShowAll.Text = "&Show All"
        Me.btnShowAll.UseVisualStyleBackColor = True
        '
        'txtFilterName
        '
        Me.txtFilterName.Location = New System.Drawing.Point(6, 19)
        Me.txtFilterName.Name = "txtFilterName"
        Me.txtFilterName.Size = New System.Drawing.Size(104, 20)
        Me.txtFilterName.TabIndex = 0
        '
        'fraExport
        '
        Me.fraExport._BorderColor = System.Drawing.Color.Black
        Me.fraExport.Controls.Add(Me.btnClearAll)
        Me.fraExport.Controls.Add(Me.btnSelectAll)
        Me.fraExport.Controls.Add(Me.dgvExportAlbum)
        Me.fraExport.Location = New System.Drawing.Point(21, 28)
        Me.fraExport.Name = "fraExport"
        Me.fraExport.Size = New System.Drawing.Size(1000, 271)
        Me.fraExport.TabIndex = 5
        Me.fraExport.TabStop = False
        '
        'btnClearAll
        '
        Me.btnClearAll.Location = New System.Drawing.Point(288, 244)
        Me.btnClearAll.Name = "btnClearAll"
        Me.btnClearAll.Size = New System.Drawing.Size(30, 26)
        Me.btnClearAll.TabIndex = 6
        Me.btnClearAll.UseVisualStyleBackColor = True
        '
        'btnSelectAll
        '
        Me.btnSelectAll.Location = New System.Drawing.Point(232, 244)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(27, 21)
        Me.btnSelectAll.TabIndex = 5
        Me.btnSelectAll.UseVisualStyleBackColor = True
        '
        'dgvExportAlbum
        '
        Me.dgvExportAlbum.AllowUserToAddRows = False
        Me.dgvExportAlbum.AllowUserToDeleteRows = False
        Me.dgvExportAlbum.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvExportAlbum.Location = New System.Drawing.Point(81, 10)
        Me.dgvExportAlbum.Name = "dgvExportAlbum"
        Me.dgvExportAlbum.ReadOnly = True
        Me.dgvExportAlbum.Size = New System.Drawing.Size(568, 199)
        Me.dgvExportAlbum.StandardTab = True
        Me.dgvExportAlbum.TabIndex = 27
        Me.dgvExportAlbum.TabStop = False
        '
        'frmExportAlbum
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1070, 534)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.fraFilter)
        Me.Controls.Add(Me.fraExport)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExportAlbum"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmExport"
        Me.fraFilter.ResumeLayout(False)
        Me.fraFilter.PerformLayout()
        Me.fraExport.ResumeLayout(False)
        CType(Me.dgvExportAlbum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents fraExport As QuataBex.JBGroupBox
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
    Friend WithEvents dlgSaveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents dgvExportAlbum As System.Windows.Forms.DataGridView
    Friend WithEvents cmsdgvExportAlbum As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents fraFilter As QuataBex.JBGroupBox
    Friend WithEvents btnShowAll As System.Windows.Forms.Button
    Friend WithEvents txtFilterName As System.Windows.Forms.TextBox
    Friend WithEvents btnClearAll As System.Windows.Forms.Button
    Friend WithEvents btnSelectAll As System.Windows.Forms.Button
    Friend WithEvents lblFilterArtistName As System.Windows.Forms.Label
    Friend WithEvents txtFilterArtistName As System.Windows.Forms.TextBox
    Friend WithEvents lblFilterName As System.Windows.Forms.Label
End Class
