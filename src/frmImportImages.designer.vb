<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportImages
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
        Me.btnImport = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.dlgFileBrowser = New System.Windows.Forms.FolderBrowserDialog
        Me.fraImportImages = New QuataBex.JBGroupBox
        Me.btnBrowseDirectory = New System.Windows.Forms.Button
        Me.dgvImageKey = New System.Windows.Forms.DataGridView
        Me.txtDirectoryToImport = New System.Windows.Forms.TextBox
        Me.lblDirectoryToImport = New System.Windows.Forms.Label
        Me.txtNumberOfDigitsToRemove = New System.Windows.Forms.TextBox
        Me.lblMediaType = New System.Windows.Forms.Label
        Me.lblNumberDigitsToRemove = New System.Windows.Forms.Label
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        Me.fraImportImages.SuspendLayout()
        CType(Me.dgvImageKey, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnImport
        '
        Me.btnImport.Location = New System.Drawing.Point(155, 154)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(55, 24)
        Me.btnImport.TabIndex = 4
        Me.btnImport.Text = "&Import"
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(216, 154)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(55, 24)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'fraImportImages
        '
        Me.fraImportImages._BorderColor = System.Drawing.Color.Black
        Me.fraImportImages.Controls.Add(Me.btnBrowseDirectory)
        Me.fraImportImages.Controls.Add(Me.dgvImageKey)
        Me.fraImportImages.Controls.Add(Me.txtDirectoryToImport)
        Me.fraImportImages.Controls.Add(Me.lblDirectoryToImport)
        Me.fraImportImages.Controls.Add(Me.txtNumberOfDigitsToRemove)
        Me.fraImportImages.Controls.Add(Me.lblMediaType)
        Me.fraImportImages.Controls.Add(Me.lblNumberDigitsToRemove)
        Me.fraImportImages.Location = New System.Drawing.Point(12, 12)
        Me.fraImportImages.Name = "fraImportImages"
        Me.fraImportImages.Size = New System.Drawing.Size(372, 136)
        Me.fraImportImages.TabIndex = 0
        Me.fraImportImages.TabStop = False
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
        Me.dgvImageKey.Location = New System.Drawing.Point(176, 68)
        Me.dgvImageKey.Name = "dgvImageKey"
        Me.dgvImageKey.Size = New System.Drawing.Size(155, 40)
        Me.dgvImageKey.TabIndex = 3
        '
        'txtDirectoryToImport
        '
        Me.txtDirectoryToImport.AccessibleDescription = "ReadOnlyControlBackground"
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
        Me.lblDirectoryToImport.Text = "Directory To Import"
        '
        'txtNumberOfDigitsToRemove
        '
        Me.txtNumberOfDigitsToRemove.Location = New System.Drawing.Point(176, 39)
        Me.txtNumberOfDigitsToRemove.Name = "txtNumberOfDigitsToRemove"
        Me.txtNumberOfDigitsToRemove.Size = New System.Drawing.Size(63, 20)
        Me.txtNumberOfDigitsToRemove.TabIndex = 2
        '
        'lblMediaType
        '
        Me.lblMediaType.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMediaType.Location = New System.Drawing.Point(18, 70)
        Me.lblMediaType.Name = "lblMediaType"
        Me.lblMediaType.Size = New System.Drawing.Size(79, 13)
        Me.lblMediaType.TabIndex = 9
        Me.lblMediaType.Text = "Media Type"
        '
        'lblNumberDigitsToRemove
        '
        Me.lblNumberDigitsToRemove.Location = New System.Drawing.Point(18, 42)
        Me.lblNumberDigitsToRemove.Name = "lblNumberDigitsToRemove"
        Me.lblNumberDigitsToRemove.Size = New System.Drawing.Size(180, 23)
        Me.lblNumberDigitsToRemove.TabIndex = 0
        Me.lblNumberDigitsToRemove.Text = "Number Of Digits To Remove"
        '
        'frmImportImages
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(396, 191)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.fraImportImages)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportImages"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmImportImages"
        Me.fraImportImages.ResumeLayout(False)
        Me.fraImportImages.PerformLayout()
        CType(Me.dgvImageKey, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fraImportImages As QuataBex.JBGroupBox
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtNumberOfDigitsToRemove As System.Windows.Forms.TextBox
    Friend WithEvents lblNumberDigitsToRemove As System.Windows.Forms.Label
    Friend WithEvents lblMediaType As System.Windows.Forms.Label
    Friend WithEvents txtDirectoryToImport As System.Windows.Forms.TextBox
    Friend WithEvents lblDirectoryToImport As System.Windows.Forms.Label
    Friend WithEvents dgvImageKey As System.Windows.Forms.DataGridView
    Friend WithEvents btnBrowseDirectory As System.Windows.Forms.Button
    Friend WithEvents dlgFileBrowser As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
End Class
