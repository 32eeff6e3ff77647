<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectSong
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
        Me.btnOk = New System.Windows.Forms.Button()
        Me.cmsSelectSong = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsDgvSelectSong = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnText = New System.Windows.Forms.Button()
        Me.btnBonusText = New System.Windows.Forms.Button()
        Me.fraFilter = New JBGroupBox()
        Me.lblFilterComposerName = New System.Windows.Forms.Label()
        Me.txtFilterComposerName = New System.Windows.Forms.TextBox()
        Me.lblFilterName = New System.Windows.Forms.Label()
        Me.btnShowAll = New System.Windows.Forms.Button()
        Me.txtFilterName = New System.Windows.Forms.TextBox()
        Me.fraSelectSong = New JBGroupBox()
        Me.dgvSelectSong = New System.Windows.Forms.DataGridView()
        Me.fraFilter.SuspendLayout()
        Me.fraSelectSong.SuspendLayout()
        CType(Me.dgvSelectSong, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnDelete
        '
        Me.btnDelete.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnDelete.Location = New System.Drawing.Point(338, 359)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(78, 27)
        Me.btnDelete.TabIndex = 7
        Me.btnDelete.Text = "&Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnMaintain
        '
        Me.btnMaintain.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnMaintain.Location = New System.Drawing.Point(254, 359)
        Me.btnMaintain.Name = "btnMaintain"
        Me.btnMaintain.Size = New System.Drawing.Size(78, 27)
        Me.btnMaintain.TabIndex = 6
        Me.btnMaintain.Text = "&Maintain"
        Me.btnMaintain.UseVisualStyleBackColor = True
        '
        'btnAddNew
        '
        Me.btnAddNew.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnAddNew.Location = New System.Drawing.Point(167, 359)
        Me.btnAddNew.Name = "btnAddNew"
        Me.btnAddNew.Size = New System.Drawing.Size(78, 27)
        Me.btnAddNew.TabIndex = 5
        Me.btnAddNew.Text = "&Add New"
        Me.btnAddNew.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnExit.Location = New System.Drawing.Point(422, 359)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(43, 27)
        Me.btnExit.TabIndex = 10
        Me.btnExit.Text = "&Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnOk.Location = New System.Drawing.Point(83, 359)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(78, 27)
        Me.btnOk.TabIndex = 4
        Me.btnOk.Text = "&Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'cmsSelectSong
        '
        Me.cmsSelectSong.Name = "cmsSelectSong"
        Me.cmsSelectSong.Size = New System.Drawing.Size(61, 4)
        '
        'cmsDgvSelectSong
        '
        Me.cmsDgvSelectSong.Name = "cmsDgvSelectSong"
        Me.cmsDgvSelectSong.Size = New System.Drawing.Size(61, 4)
        '
        'btnText
        '
        Me.btnText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnText.Location = New System.Drawing.Point(465, 359)
        Me.btnText.Name = "btnText"
        Me.btnText.Size = New System.Drawing.Size(78, 27)
        Me.btnText.TabIndex = 8
        Me.btnText.Text = "&Text"
        Me.btnText.UseVisualStyleBackColor = True
        '
        'btnBonusText
        '
        Me.btnBonusText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnBonusText.Location = New System.Drawing.Point(-1, 359)
        Me.btnBonusText.Name = "btnBonusText"
        Me.btnBonusText.Size = New System.Drawing.Size(78, 27)
        Me.btnBonusText.TabIndex = 9
        Me.btnBonusText.Text = "&Bonus Text"
        Me.btnBonusText.UseVisualStyleBackColor = True
        '
        'fraFilter
        '
        Me.fraFilter._BorderColor = System.Drawing.Color.Black
        Me.fraFilter.Controls.Add(Me.lblFilterComposerName)
        Me.fraFilter.Controls.Add(Me.txtFilterComposerName)
        Me.fraFilter.Controls.Add(Me.lblFilterName)
        Me.fraFilter.Controls.Add(Me.btnShowAll)
        Me.fraFilter.Controls.Add(Me.txtFilterName)
        Me.fraFilter.Location = New System.Drawing.Point(31, 273)
        Me.fraFilter.Name = "fraFilter"
        Me.fraFilter.Size = New System.Drawing.Size(463, 65)
        Me.fraFilter.TabIndex = 32
        Me.fraFilter.TabStop = False
        Me.fraFilter.Text = "Filter"
        '
        'lblFilterComposerName
        '
        Me.lblFilterComposerName.Location = New System.Drawing.Point(17, 47)
        Me.lblFilterComposerName.Name = "lblFilterComposerName"
        Me.lblFilterComposerName.Size = New System.Drawing.Size(80, 13)
        Me.lblFilterComposerName.TabIndex = 9
        Me.lblFilterComposerName.Text = "Composer Name"
        '
        'txtFilterComposerName
        '
        Me.txtFilterComposerName.Location = New System.Drawing.Point(110, 44)
        Me.txtFilterComposerName.Name = "txtFilterComposerName"
        Me.txtFilterComposerName.Size = New System.Drawing.Size(104, 20)
        Me.txtFilterComposerName.TabIndex = 2
        '
        'lblFilterName
        '
        Me.lblFilterName.Location = New System.Drawing.Point(17, 22)
        Me.lblFilterName.Name = "lblFilterName"
        Me.lblFilterName.Size = New System.Drawing.Size(39, 13)
        Me.lblFilterName.TabIndex = 8
        Me.lblFilterName.Text = "Name"
        '
        'btnShowAll
        '
        Me.btnShowAll.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnShowAll.Location = New System.Drawing.Point(260, 22)
        Me.btnShowAll.Name = "btnShowAll"
        Me.btnShowAll.Size = New System.Drawing.Size(75, 25)
        Me.btnShowAll.TabIndex = 3
        Me.btnShowAll.Text = "&Show All"
        Me.btnShowAll.UseVisualStyleBackColor = True
        '
        'txtFilterName
        '
        Me.txtFilterName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFilterName.Location = New System.Drawing.Point(62, 20)
        Me.txtFilterName.Name = "txtFilterName"
        Me.txtFilterName.Size = New System.Drawing.Size(104, 20)
        Me.txtFilterName.TabIndex = 1
        '
        'fraSelectSong
        '
        Me.fraSelectSong._BorderColor = System.Drawing.Color.Black
        Me.fraSelectSong.Controls.Add(Me.dgvSelectSong)
        Me.fraSelectSong.Location = New System.Drawing.Point(12, 12)
        Me.fraSelectSong.Name = "fraSelectSong"
        Me.fraSelectSong.Size = New System.Drawing.Size(531, 244)
        Me.fraSelectSong.TabIndex = 0
        Me.fraSelectSong.TabStop = False
        '
        'dgvSelectSong
        '
        Me.dgvSelectSong.AllowUserToAddRows = False
        Me.dgvSelectSong.AllowUserToDeleteRows = False
        Me.dgvSelectSong.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSelectSong.Location = New System.Drawing.Point(19, 19)
        Me.dgvSelectSong.Name = "dgvSelectSong"
        Me.dgvSelectSong.ReadOnly = True
        Me.dgvSelectSong.Size = New System.Drawing.Size(506, 199)
        Me.dgvSelectSong.TabIndex = 0
        Me.dgvSelectSong.TabStop = False
        '
        'frmSelectSong
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(574, 406)
        Me.Controls.Add(Me.fraFilter)
        Me.Controls.Add(Me.fraSelectSong)
        Me.Controls.Add(Me.btnText)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnBonusText)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnMaintain)
        Me.Controls.Add(Me.btnAddNew)
        Me.Controls.Add(Me.btnExit)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectSong"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmSelectSong"
        Me.fraFilter.ResumeLayout(False)
        Me.fraFilter.PerformLayout()
        Me.fraSelectSong.ResumeLayout(False)
        CType(Me.dgvSelectSong, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnMaintain As System.Windows.Forms.Button
    Friend WithEvents dgvSelectSong As System.Windows.Forms.DataGridView
    Friend WithEvents btnShowAll As System.Windows.Forms.Button
    Friend WithEvents btnAddNew As System.Windows.Forms.Button
    Friend WithEvents txtFilterName As System.Windows.Forms.TextBox
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents cmsSelectSong As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsDgvSelectSong As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents fraFilter As JBGroupBox
    Friend WithEvents fraSelectSong As JBGroupBox
    Friend WithEvents btnText As System.Windows.Forms.Button
    Friend WithEvents btnBonusText As System.Windows.Forms.Button
    Friend WithEvents lblFilterComposerName As System.Windows.Forms.Label
    Friend WithEvents txtFilterComposerName As System.Windows.Forms.TextBox
    Friend WithEvents lblFilterName As System.Windows.Forms.Label
End Class
