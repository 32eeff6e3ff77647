<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoadMusicLibrary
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
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnLoad = New System.Windows.Forms.Button()
        Me.dlgOpenFile = New System.Windows.Forms.OpenFileDialog()
        Me.fraItunesLoadLibrary = New QuataBex.JBGroupBox()
        Me.chkAppendOnly = New System.Windows.Forms.CheckBox()
        Me.btnBrowseDirectory = New System.Windows.Forms.Button()
        Me.txtMusicLibraryLocation = New System.Windows.Forms.TextBox()
        Me.lblMusicLibraryLocation = New System.Windows.Forms.Label()
        Me.dlgFileBrowser = New System.Windows.Forms.FolderBrowserDialog()
        Me.fraItunesLoadLibrary.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(208, 154)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(55, 24)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnLoad
        '
        Me.btnLoad.Location = New System.Drawing.Point(147, 154)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(55, 24)
        Me.btnLoad.TabIndex = 9
        Me.btnLoad.Text = "&Load"
        Me.btnLoad.UseVisualStyleBackColor = True
        '
        'dlgOpenFile
        '
        Me.dlgOpenFile.FileName = "OpenFileDialog1"
        '
        'fraItunesLoadLibrary
        '
        Me.fraItunesLoadLibrary._BorderColor = System.Drawing.Color.Black
        Me.fraItunesLoadLibrary.Controls.Add(Me.chkAppendOnly)
        Me.fraItunesLoadLibrary.Controls.Add(Me.btnBrowseDirectory)
        Me.fraItunesLoadLibrary.Controls.Add(Me.txtMusicLibraryLocation)
        Me.fraItunesLoadLibrary.Controls.Add(Me.lblMusicLibraryLocation)
        Me.fraItunesLoadLibrary.Location = New System.Drawing.Point(12, 12)
        Me.fraItunesLoadLibrary.Name = "fraItunesLoadLibrary"
        Me.fraItunesLoadLibrary.Size = New System.Drawing.Size(372, 136)
        Me.fraItunesLoadLibrary.TabIndex = 1
        Me.fraItunesLoadLibrary.TabStop = False
        '
        'chkAppendOnly
        '
        Me.chkAppendOnly.AutoSize = True
        Me.chkAppendOnly.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAppendOnly.Location = New System.Drawing.Point(176, 55)
        Me.chkAppendOnly.Name = "chkAppendOnly"
        Me.chkAppendOnly.Size = New System.Drawing.Size(171, 17)
        Me.chkAppendOnly.TabIndex = 11
        Me.chkAppendOnly.Text = "Load New iTunes Albums Only"
        Me.chkAppendOnly.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAppendOnly.UseVisualStyleBackColor = True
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
        'txtMusicLibraryLocation
        '
        Me.txtMusicLibraryLocation.AccessibleDescription = "ReadOnlyControlBackground"
        Me.txtMusicLibraryLocation.Location = New System.Drawing.Point(176, 13)
        Me.txtMusicLibraryLocation.Name = "txtMusicLibraryLocation"
        Me.txtMusicLibraryLocation.Size = New System.Drawing.Size(155, 20)
        Me.txtMusicLibraryLocation.TabIndex = 0
        '
        'lblMusicLibraryLocation
        '
        Me.lblMusicLibraryLocation.Location = New System.Drawing.Point(6, 12)
        Me.lblMusicLibraryLocation.Name = "lblMusicLibraryLocation"
        Me.lblMusicLibraryLocation.Size = New System.Drawing.Size(164, 23)
        Me.lblMusicLibraryLocation.TabIndex = 10
        Me.lblMusicLibraryLocation.Text = "iTunes Music Library Location"
        '
        'frmLoadMusicLibrary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(413, 215)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnLoad)
        Me.Controls.Add(Me.fraItunesLoadLibrary)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLoadMusicLibrary"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Load iTunes Music Library"
        Me.fraItunesLoadLibrary.ResumeLayout(False)
        Me.fraItunesLoadLibrary.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fraItunesLoadLibrary As JBGroupBox
    Friend WithEvents btnBrowseDirectory As System.Windows.Forms.Button
    Friend WithEvents txtMusicLibraryLocation As System.Windows.Forms.TextBox
    Friend WithEvents lblMusicLibraryLocation As System.Windows.Forms.Label
    Friend WithEvents chkAppendOnly As System.Windows.Forms.CheckBox
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnLoad As System.Windows.Forms.Button
    Friend WithEvents dlgOpenFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents dlgFileBrowser As System.Windows.Forms.FolderBrowserDialog
End Class
