<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaintainSong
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
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnSaveAdd = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.cmsDgvComposers = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsRichTextBox = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsDgvSelectedComposers = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.fraMaintainSong = New QuataBex.JBGroupBox()
        Me.fraComposers = New QuataBex.JBGroupBox()
        Me.fraFilter = New QuataBex.JBGroupBox()
        Me.btnShowAll = New System.Windows.Forms.Button()
        Me.txtFilter = New System.Windows.Forms.TextBox()
        Me.btnAddComposer = New System.Windows.Forms.Button()
        Me.dgvComposers = New System.Windows.Forms.DataGridView()
        Me.fraSelectedComposers = New QuataBex.JBGroupBox()
        Me.dgvSelectedComposersHeading = New System.Windows.Forms.DataGridView()
        Me.pnlSelectedComposers = New System.Windows.Forms.Panel()
        Me.dgvSelectedComposers = New System.Windows.Forms.DataGridView()
        Me.btnMoveUp = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnMoveDown = New System.Windows.Forms.Button()
        Me.fraNotes = New QuataBex.JBGroupBox()
        Me.rtbNotes = New System.Windows.Forms.RichTextBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.btnMaintainLyrics = New System.Windows.Forms.Button()
        Me.txtSortName = New System.Windows.Forms.TextBox()
        Me.lblInstrumental = New System.Windows.Forms.Label()
        Me.lblSortName = New System.Windows.Forms.Label()
        Me.chkInstrumental = New System.Windows.Forms.CheckBox()
        Me.btnSortNameSame = New System.Windows.Forms.Button()
        Me.fraMaintainSong.SuspendLayout()
        Me.fraComposers.SuspendLayout()
        Me.fraFilter.SuspendLayout()
        CType(Me.dgvComposers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraSelectedComposers.SuspendLayout()
        CType(Me.dgvSelectedComposersHeading, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSelectedComposers.SuspendLayout()
        CType(Me.dgvSelectedComposers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraNotes.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(377, 586)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(62, 29)
        Me.btnSave.TabIndex = 11
        Me.btnSave.TabStop = False
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnSaveAdd
        '
        Me.btnSaveAdd.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveAdd.Location = New System.Drawing.Point(445, 586)
        Me.btnSaveAdd.Name = "btnSaveAdd"
        Me.btnSaveAdd.Size = New System.Drawing.Size(98, 29)
        Me.btnSaveAdd.TabIndex = 13
        Me.btnSaveAdd.TabStop = False
        Me.btnSaveAdd.Text = "Save &+"
        Me.btnSaveAdd.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(549, 586)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(79, 29)
        Me.btnCancel.TabIndex = 14
        Me.btnCancel.TabStop = False
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'cmsDgvComposers
        '
        Me.cmsDgvComposers.Name = "cmsDgvComposers"
        Me.cmsDgvComposers.Size = New System.Drawing.Size(61, 4)
        '
        'cmsRichTextBox
        '
        Me.cmsRichTextBox.Name = "cmsRichTextBox"
        Me.cmsRichTextBox.Size = New System.Drawing.Size(61, 4)
        '
        'cmsDgvSelectedComposers
        '
        Me.cmsDgvSelectedComposers.Name = "cmsDgvComposers"
        Me.cmsDgvSelectedComposers.Size = New System.Drawing.Size(61, 4)
        '
        'fraMaintainSong
        '
        Me.fraMaintainSong._BorderColor = System.Drawing.Color.Black
        Me.fraMaintainSong.Controls.Add(Me.fraComposers)
        Me.fraMaintainSong.Controls.Add(Me.fraSelectedComposers)
        Me.fraMaintainSong.Controls.Add(Me.fraNotes)
        Me.fraMaintainSong.Controls.Add(Me.txtName)
        Me.fraMaintainSong.Controls.Add(Me.lblName)
        Me.fraMaintainSong.Controls.Add(Me.btnMaintainLyrics)
        Me.fraMaintainSong.Controls.Add(Me.txtSortName)
        Me.fraMaintainSong.Controls.Add(Me.lblInstrumental)
        Me.fraMaintainSong.Controls.Add(Me.lblSortName)
        Me.fraMaintainSong.Controls.Add(Me.chkInstrumental)
        Me.fraMaintainSong.Controls.Add(Me.btnSortNameSame)
        Me.fraMaintainSong.Location = New System.Drawing.Point(12, 12)
        Me.fraMaintainSong.Name = "fraMaintainSong"
        Me.fraMaintainSong.Size = New System.Drawing.Size(1005, 568)
        Me.fraMaintainSong.TabIndex = 15
        Me.fraMaintainSong.TabStop = False
        '
        'fraComposers
        '
        Me.fraComposers._BorderColor = System.Drawing.Color.Black
        Me.fraComposers.Controls.Add(Me.fraFilter)
        Me.fraComposers.Controls.Add(Me.btnAddComposer)
        Me.fraComposers.Controls.Add(Me.dgvComposers)
        Me.fraComposers.Location = New System.Drawing.Point(683, 0)
        Me.fraComposers.Name = "fraComposers"
        Me.fraComposers.Size = New System.Drawing.Size(311, 551)
        Me.fraComposers.TabIndex = 10
        Me.fraComposers.TabStop = False
        Me.fraComposers.Text = "Composer(s)"
        '
        'fraFilter
        '
        Me.fraFilter._BorderColor = System.Drawing.Color.Black
        Me.fraFilter.Controls.Add(Me.btnShowAll)
        Me.fraFilter.Controls.Add(Me.txtFilter)
        Me.fraFilter.Location = New System.Drawing.Point(17, 384)
        Me.fraFilter.Name = "fraFilter"
        Me.fraFilter.Size = New System.Drawing.Size(283, 70)
        Me.fraFilter.TabIndex = 16
        Me.fraFilter.TabStop = False
        Me.fraFilter.Text = "Filter"
        '
        'btnShowAll
        '
        Me.btnShowAll.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowAll.Location = New System.Drawing.Point(157, 21)
        Me.btnShowAll.Name = "btnShowAll"
        Me.btnShowAll.Size = New System.Drawing.Size(75, 25)
        Me.btnShowAll.TabIndex = 13
        Me.btnShowAll.TabStop = False
        Me.btnShowAll.Text = "Show All"
        Me.btnShowAll.UseVisualStyleBackColor = True
        '
        'txtFilter
        '
        Me.txtFilter.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilter.Location = New System.Drawing.Point(35, 24)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(104, 20)
        Me.txtFilter.TabIndex = 12
        '
        'btnAddComposer
        '
        Me.btnAddComposer.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddComposer.Location = New System.Drawing.Point(262, 121)
        Me.btnAddComposer.Name = "btnAddComposer"
        Me.btnAddComposer.Size = New System.Drawing.Size(38, 43)
        Me.btnAddComposer.TabIndex = 11
        Me.btnAddComposer.Tag = "ComposerAdd"
        Me.btnAddComposer.UseVisualStyleBackColor = True
        '
        'dgvComposers
        '
        Me.dgvComposers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvComposers.Location = New System.Drawing.Point(41, 20)
        Me.dgvComposers.Name = "dgvComposers"
        Me.dgvComposers.Size = New System.Drawing.Size(221, 352)
        Me.dgvComposers.TabIndex = 10
        '
        'fraSelectedComposers
        '
        Me.fraSelectedComposers._BorderColor = System.Drawing.Color.Black
        Me.fraSelectedComposers.Controls.Add(Me.dgvSelectedComposersHeading)
        Me.fraSelectedComposers.Controls.Add(Me.pnlSelectedComposers)
        Me.fraSelectedComposers.Controls.Add(Me.btnMoveUp)
        Me.fraSelectedComposers.Controls.Add(Me.btnRemove)
        Me.fraSelectedComposers.Controls.Add(Me.btnMoveDown)
        Me.fraSelectedComposers.Location = New System.Drawing.Point(347, 19)
        Me.fraSelectedComposers.Name = "fraSelectedComposers"
        Me.fraSelectedComposers.Size = New System.Drawing.Size(330, 287)
        Me.fraSelectedComposers.TabIndex = 6
        Me.fraSelectedComposers.TabStop = False
        Me.fraSelectedComposers.Text = "Selected Composer(s)"
        '
        'dgvSelectedComposersHeading
        '
        Me.dgvSelectedComposersHeading.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSelectedComposersHeading.Location = New System.Drawing.Point(22, 27)
        Me.dgvSelectedComposersHeading.Name = "dgvSelectedComposersHeading"
        Me.dgvSelectedComposersHeading.Size = New System.Drawing.Size(252, 21)
        Me.dgvSelectedComposersHeading.TabIndex = 79
        Me.dgvSelectedComposersHeading.TabStop = False
        '
        'pnlSelectedComposers
        '
        Me.pnlSelectedComposers.AutoScroll = True
        Me.pnlSelectedComposers.Controls.Add(Me.dgvSelectedComposers)
        Me.pnlSelectedComposers.Location = New System.Drawing.Point(22, 51)
        Me.pnlSelectedComposers.Name = "pnlSelectedComposers"
        Me.pnlSelectedComposers.Size = New System.Drawing.Size(252, 232)
        Me.pnlSelectedComposers.TabIndex = 22
        Me.pnlSelectedComposers.Tag = "NoBorder"
        '
        'dgvSelectedComposers
        '
        Me.dgvSelectedComposers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSelectedComposers.Location = New System.Drawing.Point(3, 3)
        Me.dgvSelectedComposers.Name = "dgvSelectedComposers"
        Me.dgvSelectedComposers.Size = New System.Drawing.Size(244, 226)
        Me.dgvSelectedComposers.TabIndex = 6
        '
        'btnMoveUp
        '
        Me.btnMoveUp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMoveUp.Location = New System.Drawing.Point(283, 64)
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(38, 31)
        Me.btnMoveUp.TabIndex = 700
        Me.btnMoveUp.Tag = "ArrowUp"
        Me.btnMoveUp.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        Me.btnRemove.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemove.Location = New System.Drawing.Point(283, 166)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(38, 37)
        Me.btnRemove.TabIndex = 900
        Me.btnRemove.Tag = "ComposerDelete"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnMoveDown
        '
        Me.btnMoveDown.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMoveDown.Location = New System.Drawing.Point(283, 116)
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(38, 44)
        Me.btnMoveDown.TabIndex = 800
        Me.btnMoveDown.Tag = "ArrowDown"
        Me.btnMoveDown.UseVisualStyleBackColor = True
        '
        'fraNotes
        '
        Me.fraNotes._BorderColor = System.Drawing.Color.Black
        Me.fraNotes.Controls.Add(Me.rtbNotes)
        Me.fraNotes.Location = New System.Drawing.Point(6, 187)
        Me.fraNotes.Name = "fraNotes"
        Me.fraNotes.Size = New System.Drawing.Size(355, 304)
        Me.fraNotes.TabIndex = 5
        Me.fraNotes.TabStop = False
        Me.fraNotes.Text = "Notes"
        '
        'rtbNotes
        '
        Me.rtbNotes.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbNotes.Location = New System.Drawing.Point(6, 38)
        Me.rtbNotes.Name = "rtbNotes"
        Me.rtbNotes.Size = New System.Drawing.Size(317, 229)
        Me.rtbNotes.TabIndex = 5
        Me.rtbNotes.Text = ""
        Me.rtbNotes.WordWrap = False
        '
        'txtName
        '
        Me.txtName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.Location = New System.Drawing.Point(153, 31)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(112, 20)
        Me.txtName.TabIndex = 0
        '
        'lblName
        '
        Me.lblName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblName.Location = New System.Drawing.Point(36, 28)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(93, 24)
        Me.lblName.TabIndex = 3
        Me.lblName.Text = "Name"
        '
        'btnMaintainLyrics
        '
        Me.btnMaintainLyrics.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMaintainLyrics.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnMaintainLyrics.Location = New System.Drawing.Point(251, 123)
        Me.btnMaintainLyrics.Name = "btnMaintainLyrics"
        Me.btnMaintainLyrics.Size = New System.Drawing.Size(62, 29)
        Me.btnMaintainLyrics.TabIndex = 4
        Me.btnMaintainLyrics.Text = "Lyrics"
        Me.btnMaintainLyrics.UseVisualStyleBackColor = True
        '
        'txtSortName
        '
        Me.txtSortName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSortName.Location = New System.Drawing.Point(153, 91)
        Me.txtSortName.Name = "txtSortName"
        Me.txtSortName.Size = New System.Drawing.Size(107, 20)
        Me.txtSortName.TabIndex = 2
        '
        'lblInstrumental
        '
        Me.lblInstrumental.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstrumental.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInstrumental.Location = New System.Drawing.Point(36, 131)
        Me.lblInstrumental.Name = "lblInstrumental"
        Me.lblInstrumental.Size = New System.Drawing.Size(79, 13)
        Me.lblInstrumental.TabIndex = 9
        Me.lblInstrumental.Text = "Instrumental"
        '
        'lblSortName
        '
        Me.lblSortName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSortName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSortName.Location = New System.Drawing.Point(25, 94)
        Me.lblSortName.Name = "lblSortName"
        Me.lblSortName.Size = New System.Drawing.Size(79, 13)
        Me.lblSortName.TabIndex = 7
        Me.lblSortName.Text = "Sort Name"
        '
        'chkInstrumental
        '
        Me.chkInstrumental.AutoSize = True
        Me.chkInstrumental.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInstrumental.Location = New System.Drawing.Point(230, 131)
        Me.chkInstrumental.Name = "chkInstrumental"
        Me.chkInstrumental.Size = New System.Drawing.Size(15, 14)
        Me.chkInstrumental.TabIndex = 3
        Me.chkInstrumental.UseVisualStyleBackColor = True
        '
        'btnSortNameSame
        '
        Me.btnSortNameSame.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSortNameSame.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnSortNameSame.Location = New System.Drawing.Point(120, 59)
        Me.btnSortNameSame.Name = "btnSortNameSame"
        Me.btnSortNameSame.Size = New System.Drawing.Size(35, 25)
        Me.btnSortNameSame.TabIndex = 1
        Me.btnSortNameSame.Tag = "ArrowDown"
        Me.btnSortNameSame.UseVisualStyleBackColor = True
        '
        'frmMaintainSong
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1018, 674)
        Me.Controls.Add(Me.fraMaintainSong)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnSaveAdd)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMaintainSong"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmMaintainSong"
        Me.fraMaintainSong.ResumeLayout(False)
        Me.fraMaintainSong.PerformLayout()
        Me.fraComposers.ResumeLayout(False)
        Me.fraFilter.ResumeLayout(False)
        Me.fraFilter.PerformLayout()
        CType(Me.dgvComposers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraSelectedComposers.ResumeLayout(False)
        CType(Me.dgvSelectedComposersHeading, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSelectedComposers.ResumeLayout(False)
        CType(Me.dgvSelectedComposers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraNotes.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents btnSortNameSame As System.Windows.Forms.Button
    Friend WithEvents lblSortName As System.Windows.Forms.Label
    Friend WithEvents txtSortName As System.Windows.Forms.TextBox
    Friend WithEvents lblInstrumental As System.Windows.Forms.Label
    Friend WithEvents chkInstrumental As System.Windows.Forms.CheckBox
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
    Friend WithEvents btnMaintainLyrics As System.Windows.Forms.Button
    Friend WithEvents dgvComposers As System.Windows.Forms.DataGridView
    Friend WithEvents btnShowAll As System.Windows.Forms.Button
    Friend WithEvents txtFilter As System.Windows.Forms.TextBox
    Friend WithEvents btnAddComposer As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnSaveAdd As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents rtbNotes As System.Windows.Forms.RichTextBox
    Friend WithEvents cmsDgvComposers As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsRichTextBox As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents dgvSelectedComposersHeading As System.Windows.Forms.DataGridView
    Friend WithEvents pnlSelectedComposers As System.Windows.Forms.Panel
    Friend WithEvents dgvSelectedComposers As System.Windows.Forms.DataGridView
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnMoveDown As System.Windows.Forms.Button
    Friend WithEvents btnMoveUp As System.Windows.Forms.Button
    Friend WithEvents cmsDgvSelectedComposers As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents fraMaintainSong As JBGroupBox
    Friend WithEvents fraNotes As JBGroupBox
    Friend WithEvents fraComposers As JBGroupBox
    Friend WithEvents fraFilter As JBGroupBox
    Friend WithEvents fraSelectedComposers As JBGroupBox
End Class
