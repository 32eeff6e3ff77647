<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportChooseArtists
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
        Me.btnImport = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.fraArtists = New JBGroupBox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.dgvImportImagesArtists = New System.Windows.Forms.DataGridView()
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        Me.fraArtists.SuspendLayout()
        CType(Me.dgvImportImagesArtists, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnImport
        '
        Me.btnImport.Location = New System.Drawing.Point(136, 166)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(55, 24)
        Me.btnImport.TabIndex = 1
        Me.btnImport.Text = "&Import"
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(197, 166)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(55, 24)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'fraArtists
        '
        Me.fraArtists._BorderColor = System.Drawing.Color.Black
        Me.fraArtists.Controls.Add(Me.lblDescription)
        Me.fraArtists.Controls.Add(Me.dgvImportImagesArtists)
        Me.fraArtists.Location = New System.Drawing.Point(12, 12)
        Me.fraArtists.Name = "fraArtists"
        Me.fraArtists.Size = New System.Drawing.Size(372, 136)
        Me.fraArtists.TabIndex = 4
        Me.fraArtists.TabStop = False
        Me.fraArtists.Text = "Artist(s)"
        '
        'lblDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(153, 32)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(144, 21)
        Me.lblDescription.TabIndex = 12
        Me.lblDescription.Text = "Select Artist for image"
        '
        'dgvImportImagesArtists
        '
        Me.dgvImportImagesArtists.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvImportImagesArtists.Location = New System.Drawing.Point(176, 68)
        Me.dgvImportImagesArtists.Name = "dgvImportImagesArtists"
        Me.dgvImportImagesArtists.Size = New System.Drawing.Size(155, 40)
        Me.dgvImportImagesArtists.TabIndex = 0
        '
        'frmImportChooseArtists
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(406, 207)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.fraArtists)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportChooseArtists"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select"
        Me.fraArtists.ResumeLayout(False)
        CType(Me.dgvImportImagesArtists, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents fraArtists As JBGroupBox
    Friend WithEvents dgvImportImagesArtists As System.Windows.Forms.DataGridView
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
End Class
