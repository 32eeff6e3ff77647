<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaintainSongLyrics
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
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtSongName = New System.Windows.Forms.TextBox()
        Me.lblTemp = New System.Windows.Forms.Label()
        Me.txtComposers = New System.Windows.Forms.TextBox()
        Me.cmsRichTextBox = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuMaintainLyrics = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileOpenLyrics = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSaveLyricsToFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileImportLyrics = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnImportLyrics = New System.Windows.Forms.Button()
        Me.fraMaintainSongLyrics = New QuataBex.JBGroupBox()
        Me.rtbLyricsSource = New System.Windows.Forms.RichTextBox()
        Me.rtbLyrics = New System.Windows.Forms.RichTextBox()
        Me.lblLyricSource = New System.Windows.Forms.Label()
        Me.chkInstrumental = New System.Windows.Forms.CheckBox()
        Me.mnuMaintainLyrics.SuspendLayout()
        Me.fraMaintainSongLyrics.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnSave.Location = New System.Drawing.Point(207, 549)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(62, 29)
        Me.btnSave.TabIndex = 3
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnCancel.Location = New System.Drawing.Point(294, 549)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(79, 29)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'txtSongName
        '
        Me.txtSongName.AccessibleDescription = "ReadOnly"
        Me.txtSongName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSongName.Location = New System.Drawing.Point(4, 27)
        Me.txtSongName.Multiline = True
        Me.txtSongName.Name = "txtSongName"
        Me.txtSongName.Size = New System.Drawing.Size(559, 20)
        Me.txtSongName.TabIndex = 0
        Me.txtSongName.TabStop = False
        Me.txtSongName.Tag = ""
        '
        'lblTemp
        '
        Me.lblTemp.AutoSize = True
        Me.lblTemp.Location = New System.Drawing.Point(214, 24)
        Me.lblTemp.Name = "lblTemp"
        Me.lblTemp.Size = New System.Drawing.Size(0, 14)
        Me.lblTemp.TabIndex = 17
        '
        'txtComposers
        '
        Me.txtComposers.AccessibleDescription = "ReadOnly"
        Me.txtComposers.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtComposers.Location = New System.Drawing.Point(3, 53)
        Me.txtComposers.Name = "txtComposers"
        Me.txtComposers.Size = New System.Drawing.Size(560, 20)
        Me.txtComposers.TabIndex = 0
        Me.txtComposers.TabStop = False
        Me.txtComposers.Tag = ""
        '
        'cmsRichTextBox
        '
        Me.cmsRichTextBox.Name = "cmsRichTextBox"
        Me.cmsRichTextBox.Size = New System.Drawing.Size(61, 4)
        '
        'mnuMaintainLyrics
        '
        Me.mnuMaintainLyrics.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile})
        Me.mnuMaintainLyrics.Location = New System.Drawing.Point(0, 0)
        Me.mnuMaintainLyrics.Name = "mnuMaintainLyrics"
        Me.mnuMaintainLyrics.Size = New System.Drawing.Size(574, 24)
        Me.mnuMaintainLyrics.TabIndex = 19
        Me.mnuMaintainLyrics.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileOpenLyrics, Me.mnuFileSaveLyricsToFile, Me.mnuFileImportLyrics})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "File"
        '
        'mnuFileOpenLyrics
        '
        Me.mnuFileOpenLyrics.Name = "mnuFileOpenLyrics"
        Me.mnuFileOpenLyrics.Size = New System.Drawing.Size(169, 22)
        Me.mnuFileOpenLyrics.Text = "&Open Lyrics"
        '
        'mnuFileSaveLyricsToFile
        '
        Me.mnuFileSaveLyricsToFile.Name = "mnuFileSaveLyricsToFile"
        Me.mnuFileSaveLyricsToFile.Size = New System.Drawing.Size(169, 22)
        Me.mnuFileSaveLyricsToFile.Text = "&Save Lyrics To File"
        '
        'mnuFileImportLyrics
        '
        Me.mnuFileImportLyrics.Name = "mnuFileImportLyrics"
        Me.mnuFileImportLyrics.Size = New System.Drawing.Size(169, 22)
        Me.mnuFileImportLyrics.Text = "Import Lyrics"
        '
        'btnImportLyrics
        '
        Me.btnImportLyrics.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImportLyrics.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnImportLyrics.Location = New System.Drawing.Point(391, 549)
        Me.btnImportLyrics.Name = "btnImportLyrics"
        Me.btnImportLyrics.Size = New System.Drawing.Size(62, 29)
        Me.btnImportLyrics.TabIndex = 2
        Me.btnImportLyrics.Text = "&Import"
        Me.btnImportLyrics.UseVisualStyleBackColor = True
        '
        'fraMaintainSongLyrics
        '
        Me.fraMaintainSongLyrics._BorderColor = System.Drawing.Color.Black
        Me.fraMaintainSongLyrics.Controls.Add(Me.rtbLyricsSource)
        Me.fraMaintainSongLyrics.Controls.Add(Me.rtbLyrics)
        Me.fraMaintainSongLyrics.Controls.Add(Me.lblLyricSource)
        Me.fraMaintainSongLyrics.Controls.Add(Me.chkInstrumental)
        Me.fraMaintainSongLyrics.Location = New System.Drawing.Point(4, 92)
        Me.fraMaintainSongLyrics.Name = "fraMaintainSongLyrics"
        Me.fraMaintainSongLyrics.Size = New System.Drawing.Size(549, 439)
        Me.fraMaintainSongLyrics.TabIndex = 20
        Me.fraMaintainSongLyrics.TabStop = False
        '
        'rtbLyricsSource
        '
        Me.rtbLyricsSource.Location = New System.Drawing.Point(236, 410)
        Me.rtbLyricsSource.Multiline = False
        Me.rtbLyricsSource.Name = "rtbLyricsSource"
        Me.rtbLyricsSource.Size = New System.Drawing.Size(133, 23)
        Me.rtbLyricsSource.TabIndex = 20
        Me.rtbLyricsSource.Text = ""
        '
        'rtbLyrics
        '
        Me.rtbLyrics.EnableAutoDragDrop = True
        Me.rtbLyrics.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbLyrics.Location = New System.Drawing.Point(13, 74)
        Me.rtbLyrics.Name = "rtbLyrics"
        Me.rtbLyrics.Size = New System.Drawing.Size(540, 326)
        Me.rtbLyrics.TabIndex = 0
        Me.rtbLyrics.Text = ""
        '
        'lblLyricSource
        '
        Me.lblLyricSource.Location = New System.Drawing.Point(33, 403)
        Me.lblLyricSource.Name = "lblLyricSource"
        Me.lblLyricSource.Size = New System.Drawing.Size(67, 14)
        Me.lblLyricSource.TabIndex = 19
        Me.lblLyricSource.Text = "Source"
        '
        'chkInstrumental
        '
        Me.chkInstrumental.AutoSize = True
        Me.chkInstrumental.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkInstrumental.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInstrumental.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkInstrumental.Location = New System.Drawing.Point(163, 47)
        Me.chkInstrumental.Name = "chkInstrumental"
        Me.chkInstrumental.Size = New System.Drawing.Size(84, 18)
        Me.chkInstrumental.TabIndex = 0
        Me.chkInstrumental.Text = "Instrumental"
        Me.chkInstrumental.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkInstrumental.UseVisualStyleBackColor = True
        '
        'frmMaintainSongLyrics
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(574, 590)
        Me.Controls.Add(Me.btnImportLyrics)
        Me.Controls.Add(Me.mnuMaintainLyrics)
        Me.Controls.Add(Me.fraMaintainSongLyrics)
        Me.Controls.Add(Me.lblTemp)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.txtComposers)
        Me.Controls.Add(Me.txtSongName)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainMenuStrip = Me.mnuMaintainLyrics
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(580, 620)
        Me.Name = "frmMaintainSongLyrics"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Maintain Song Lyrics"
        Me.mnuMaintainLyrics.ResumeLayout(False)
        Me.mnuMaintainLyrics.PerformLayout()
        Me.fraMaintainSongLyrics.ResumeLayout(False)
        Me.fraMaintainSongLyrics.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rtbLyrics As System.Windows.Forms.RichTextBox
    Friend WithEvents chkInstrumental As System.Windows.Forms.CheckBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
    Friend WithEvents txtSongName As System.Windows.Forms.TextBox
    Friend WithEvents lblTemp As System.Windows.Forms.Label
    Friend WithEvents txtComposers As System.Windows.Forms.TextBox
    Friend WithEvents lblLyricSource As System.Windows.Forms.Label
    Friend WithEvents cmsRichTextBox As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuMaintainLyrics As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileOpenLyrics As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSaveLyricsToFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents fraMaintainSongLyrics As QuataBex.JBGroupBox
    Friend WithEvents mnuFileImportLyrics As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnImportLyrics As System.Windows.Forms.Button
    Friend WithEvents rtbLyricsSource As System.Windows.Forms.RichTextBox
End Class
