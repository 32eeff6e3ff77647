<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportStatus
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
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnViewLog = New System.Windows.Forms.Button
        Me.fraImportStatus = New JBGroupBox
        Me.lblProgress = New System.Windows.Forms.Label
        Me.fraNotImported = New JBGroupBox
        Me.rtbNotImported = New System.Windows.Forms.RichTextBox
        Me.fraImported = New JBGroupBox
        Me.rtbImported = New System.Windows.Forms.RichTextBox
        Me.pbrImportProgress = New System.Windows.Forms.ProgressBar
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        Me.fraImportStatus.SuspendLayout()
        Me.fraNotImported.SuspendLayout()
        Me.fraImported.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(294, 365)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(143, 22)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(443, 365)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(143, 22)
        Me.btnExit.TabIndex = 1
        Me.btnExit.Text = "&Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnViewLog
        '
        Me.btnViewLog.Location = New System.Drawing.Point(611, 372)
        Me.btnViewLog.Name = "btnViewLog"
        Me.btnViewLog.Size = New System.Drawing.Size(85, 22)
        Me.btnViewLog.TabIndex = 2
        Me.btnViewLog.Text = "&View Log"
        Me.btnViewLog.UseVisualStyleBackColor = True
        '
        'fraImportStatus
        '
        Me.fraImportStatus._BorderColor = System.Drawing.Color.Black
        Me.fraImportStatus.Controls.Add(Me.lblProgress)
        Me.fraImportStatus.Controls.Add(Me.fraNotImported)
        Me.fraImportStatus.Controls.Add(Me.fraImported)
        Me.fraImportStatus.Controls.Add(Me.pbrImportProgress)
        Me.fraImportStatus.Location = New System.Drawing.Point(12, 12)
        Me.fraImportStatus.Name = "fraImportStatus"
        Me.fraImportStatus.Size = New System.Drawing.Size(740, 347)
        Me.fraImportStatus.TabIndex = 0
        Me.fraImportStatus.TabStop = False
        '
        'lblProgress
        '
        Me.lblProgress.Location = New System.Drawing.Point(318, 31)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(144, 21)
        Me.lblProgress.TabIndex = 13
        '
        'fraNotImported
        '
        Me.fraNotImported._BorderColor = System.Drawing.Color.Black
        Me.fraNotImported.Controls.Add(Me.rtbNotImported)
        Me.fraNotImported.Location = New System.Drawing.Point(321, 75)
        Me.fraNotImported.Name = "fraNotImported"
        Me.fraNotImported.Size = New System.Drawing.Size(278, 251)
        Me.fraNotImported.TabIndex = 3
        Me.fraNotImported.TabStop = False
        Me.fraNotImported.Text = "Not Imported"
        '
        'rtbNotImported
        '
        Me.rtbNotImported.AccessibleDescription = "ReadOnly"
        Me.rtbNotImported.Location = New System.Drawing.Point(6, 33)
        Me.rtbNotImported.Name = "rtbNotImported"
        Me.rtbNotImported.Size = New System.Drawing.Size(266, 193)
        Me.rtbNotImported.TabIndex = 3
        Me.rtbNotImported.TabStop = False
        Me.rtbNotImported.Tag = ""
        Me.rtbNotImported.Text = ""
        '
        'fraImported
        '
        Me.fraImported._BorderColor = System.Drawing.Color.Black
        Me.fraImported.Controls.Add(Me.rtbImported)
        Me.fraImported.Location = New System.Drawing.Point(16, 75)
        Me.fraImported.Name = "fraImported"
        Me.fraImported.Size = New System.Drawing.Size(278, 251)
        Me.fraImported.TabIndex = 2
        Me.fraImported.TabStop = False
        Me.fraImported.Text = "Imported"
        '
        'rtbImported
        '
        Me.rtbImported.AccessibleDescription = "ReadOnly"
        Me.rtbImported.Location = New System.Drawing.Point(6, 33)
        Me.rtbImported.Name = "rtbImported"
        Me.rtbImported.Size = New System.Drawing.Size(266, 193)
        Me.rtbImported.TabIndex = 2
        Me.rtbImported.TabStop = False
        Me.rtbImported.Tag = ""
        Me.rtbImported.Text = ""
        '
        'pbrImportProgress
        '
        Me.pbrImportProgress.Location = New System.Drawing.Point(16, 31)
        Me.pbrImportProgress.Name = "pbrImportProgress"
        Me.pbrImportProgress.Size = New System.Drawing.Size(219, 17)
        Me.pbrImportProgress.TabIndex = 0
        '
        'frmImportStatus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(764, 420)
        Me.Controls.Add(Me.btnViewLog)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.fraImportStatus)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportStatus"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import Lyrics"
        Me.fraImportStatus.ResumeLayout(False)
        Me.fraNotImported.ResumeLayout(False)
        Me.fraImported.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fraImportStatus As JBGroupBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents pbrImportProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents fraImported As JBGroupBox
    Friend WithEvents fraNotImported As JBGroupBox
    Friend WithEvents rtbNotImported As System.Windows.Forms.RichTextBox
    Friend WithEvents rtbImported As System.Windows.Forms.RichTextBox
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnViewLog As System.Windows.Forms.Button
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
End Class
