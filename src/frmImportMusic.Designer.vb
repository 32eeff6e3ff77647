<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportMusic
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
        Me.btnImport = New System.Windows.Forms.Button
        Me.dlgFileBrowser = New System.Windows.Forms.FolderBrowserDialog
        Me.fraImportMusic = New QuataBex.JBGroupBox
        Me.dgvMusicFormat = New System.Windows.Forms.DataGridView
        Me.lblMusicFormat = New System.Windows.Forms.Label
        Me.btnBrowseDirectory = New System.Windows.Forms.Button
        Me.dgvImageKey = New System.Windows.Forms.DataGridView
        Me.txtDirectoryToImport = New System.Windows.Forms.TextBox
        Me.lblDirectoryToImport = New System.Windows.Forms.Label
        Me.lblMediaType = New System.Windows.Forms.Label
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        Me.fraImportMusic.SuspendLayout()
        CType(Me.dgvMusicFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvImageKey, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(225, 197)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(55, 24)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnImport
        '
        Me.btnImport.Location = New System.Drawing.Point(164, 197)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(55, 24)
        Me.btnImport.TabIndex = 7
        Me.btnImport.Text = "&Import"
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'fraImportMusic
        '
        Me.fraImportMusic._BorderColor = System.Drawing.Color.Black
        Me.fraImportMusic.Controls.Add(Me.dgvMusicFormat)
        Me.fraImportMusic.Controls.Add(Me.lblMusicFormat)
        Me.fraImportMusic.Controls.Add(Me.btnBrowseDirectory)
        Me.fraImportMusic.Controls.Add(Me.dgvImageKey)
        Me.fraImportMusic.Controls.Add(Me.txtDirectoryToImport)
        Me.fraImportMusic.Controls.Add(Me.lblDirectoryToImport)
        Me.fraImportMusic.Controls.Add(Me.lblMediaType)
        Me.fraImportMusic.Location = New System.Drawing.Point(21, 55)
        Me.fraImportMusic.Name = "fraImportMusic"
        Me.fraImportMusic.Size = New System.Drawing.Size(372, 136)
        Me.fraImportMusic.TabIndex = 6
        Me.fraImportMusic.TabStop = False
        '
        'dgvMusicFormat
        '
        Me.dgvMusicFormat.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMusicFormat.Location = New System.Drawing.Point(188, 48)
        Me.dgvMusicFormat.Name = "dgvMusicFormat"
        Me.dgvMusicFormat.Size = New System.Drawing.Size(155, 40)
        Me.dgvMusicFormat.TabIndex = 11
        '
        'lblMusicFormat
        '
        Me.lblMusicFormat.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMusicFormat.Location = New System.Drawing.Point(30, 50)
        Me.lblMusicFormat.Name = "lblMusicFormat"
        Me.lblMusicFormat.Size = New System.Drawing.Size(79, 13)
        Me.lblMusicFormat.TabIndex = 12
        Me.lblMusicFormat.Text = "Music Format"
        '
        'btnBrowseDirectory
        '
        Me.btnBrowseDirectory.Location = New System.Drawing.Point(337, 12)
        Me.btnBrowseDirectory.Name = "btnBrowseDirectory"
        Me.btnBrowseDirectory.Size = New System.Drawing.Size(27, 24)
        Me.btnBrowseDirectory.TabIndex = 1
        Me.btnBrowseDirectory.Text = "..."
        Me.btnBrowseDirectory.UseVisualStyleBackColor = True
        '
        'dgvImageKey
        '
        Me.dgvImageKey.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvImageKey.Location = New System.Drawing.Point(176, 94)
        Me.dgvImageKey.Name = "dgvImageKey"
        Me.dgvImageKey.Size = New System.Drawing.Size(155, 40)
        Me.dgvImageKey.TabIndex = 3
        '
        'txtDirectoryToImport
        '
        Me.txtDirectoryToImport.AccessibleDescription = ""
        Me.txtDirectoryToImport.Location = New System.Drawing.Point(176, 13)
        Me.txtDirectoryToImport.Name = "txtDirectoryToImport"
        Me.txtDirectoryToImport.Size = New System.Drawing.Size(155, 20)
        Me.txtDirectoryToImport.TabIndex = 0
        '
        'lblDirectoryToImport
        '
        Me.lblDirectoryToImport.Location = New System.Drawing.Point(6, 13)
        Me.lblDirectoryToImport.Name = "lblDirectoryToImport"
        Me.lblDirectoryToImport.Size = New System.Drawing.Size(180, 23)
        Me.lblDirectoryToImport.TabIndex = 10
        Me.lblDirectoryToImport.Text = "Folder To Import"
        '
        'lblMediaType
        '
        Me.lblMediaType.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMediaType.Location = New System.Drawing.Point(18, 96)
        Me.lblMediaType.Name = "lblMediaType"
        Me.lblMediaType.Size = New System.Drawing.Size(79, 13)
        Me.lblMediaType.TabIndex = 9
        Me.lblMediaType.Text = "Media Type"
        '
        'frmImportMusic
        '
        Me.AccessibleDescription = "ReadOnlyControlBackground"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(414, 276)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.fraImportMusic)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportMusic"
        Me.Padding = New System.Windows.Forms.Padding(9)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import Music"
        Me.fraImportMusic.ResumeLayout(False)
        Me.fraImportMusic.PerformLayout()
        CType(Me.dgvMusicFormat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvImageKey, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents fraImportMusic As QuataBex.JBGroupBox
    Friend WithEvents btnBrowseDirectory As System.Windows.Forms.Button
    Friend WithEvents dgvImageKey As System.Windows.Forms.DataGridView
    Friend WithEvents txtDirectoryToImport As System.Windows.Forms.TextBox
    Friend WithEvents lblDirectoryToImport As System.Windows.Forms.Label
    Friend WithEvents lblMediaType As System.Windows.Forms.Label
    Friend WithEvents dlgFileBrowser As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents dgvMusicFormat As System.Windows.Forms.DataGridView
    Friend WithEvents lblMusicFormat As System.Windows.Forms.Label
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
End Class
