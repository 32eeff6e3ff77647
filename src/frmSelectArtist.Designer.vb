<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectArtist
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
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnMaintain = New System.Windows.Forms.Button
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnAddNew = New System.Windows.Forms.Button
        Me.ttpSelectArtist = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnOk = New System.Windows.Forms.Button
        Me.cmsDgvSelectArtist = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.fraSelectArtist = New QuataBex.JBGroupBox
        Me.dgvSelectArtist = New System.Windows.Forms.DataGridView
        Me.fraFilter = New QuataBex.JBGroupBox
        Me.btnShowAll = New System.Windows.Forms.Button
        Me.txtFilter = New System.Windows.Forms.TextBox
        Me.fraSelectArtist.SuspendLayout()
        CType(Me.dgvSelectArtist, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraFilter.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnDelete
        '
        Me.btnDelete.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnDelete.Location = New System.Drawing.Point(178, 337)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(78, 27)
        Me.btnDelete.TabIndex = 6
        Me.btnDelete.Text = "&Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnMaintain
        '
        Me.btnMaintain.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnMaintain.Location = New System.Drawing.Point(94, 337)
        Me.btnMaintain.Name = "btnMaintain"
        Me.btnMaintain.Size = New System.Drawing.Size(78, 27)
        Me.btnMaintain.TabIndex = 5
        Me.btnMaintain.Text = "&Maintain"
        Me.btnMaintain.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnExit.Location = New System.Drawing.Point(262, 337)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(43, 27)
        Me.btnExit.TabIndex = 7
        Me.btnExit.Text = "&Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnAddNew
        '
        Me.btnAddNew.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnAddNew.Location = New System.Drawing.Point(10, 337)
        Me.btnAddNew.Name = "btnAddNew"
        Me.btnAddNew.Size = New System.Drawing.Size(78, 27)
        Me.btnAddNew.TabIndex = 4
        Me.btnAddNew.Text = "&Add New"
        Me.btnAddNew.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnOk.Location = New System.Drawing.Point(10, 370)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(78, 27)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "&Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'cmsDgvSelectArtist
        '
        Me.cmsDgvSelectArtist.Name = "cmsDgvSelectArtist"
        Me.cmsDgvSelectArtist.Size = New System.Drawing.Size(61, 4)
        '
        'fraSelectArtist
        '
        Me.fraSelectArtist._BorderColor = System.Drawing.Color.Black
        Me.fraSelectArtist.Controls.Add(Me.dgvSelectArtist)
        Me.fraSelectArtist.Location = New System.Drawing.Point(18, 12)
        Me.fraSelectArtist.Name = "fraSelectArtist"
        Me.fraSelectArtist.Size = New System.Drawing.Size(290, 262)
        Me.fraSelectArtist.TabIndex = 0
        Me.fraSelectArtist.TabStop = False
        '
        'dgvSelectArtist
        '
        Me.dgvSelectArtist.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSelectArtist.Location = New System.Drawing.Point(16, 24)
        Me.dgvSelectArtist.Name = "dgvSelectArtist"
        Me.dgvSelectArtist.Size = New System.Drawing.Size(256, 232)
        Me.dgvSelectArtist.TabIndex = 0
        '
        'fraFilter
        '
        Me.fraFilter._BorderColor = System.Drawing.Color.Black
        Me.fraFilter.Controls.Add(Me.btnShowAll)
        Me.fraFilter.Controls.Add(Me.txtFilter)
        Me.fraFilter.Location = New System.Drawing.Point(12, 280)
        Me.fraFilter.Name = "fraFilter"
        Me.fraFilter.Size = New System.Drawing.Size(296, 51)
        Me.fraFilter.TabIndex = 27
        Me.fraFilter.TabStop = False
        Me.fraFilter.Text = "Filter"
        '
        'btnShowAll
        '
        Me.btnShowAll.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnShowAll.Location = New System.Drawing.Point(128, 16)
        Me.btnShowAll.Name = "btnShowAll"
        Me.btnShowAll.Size = New System.Drawing.Size(75, 25)
        Me.btnShowAll.TabIndex = 2
        Me.btnShowAll.Text = "&Show All"
        Me.btnShowAll.UseVisualStyleBackColor = True
        '
        'txtFilter
        '
        Me.txtFilter.AcceptsReturn = True
        Me.txtFilter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFilter.Location = New System.Drawing.Point(6, 19)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(104, 20)
        Me.txtFilter.TabIndex = 1
        '
        'frmSelectArtist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(320, 412)
        Me.Controls.Add(Me.fraSelectArtist)
        Me.Controls.Add(Me.fraFilter)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnMaintain)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnAddNew)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectArtist"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmSelectArtist"
        Me.fraSelectArtist.ResumeLayout(False)
        CType(Me.dgvSelectArtist, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraFilter.ResumeLayout(False)
        Me.fraFilter.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnShowAll As System.Windows.Forms.Button
    Friend WithEvents btnMaintain As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnAddNew As System.Windows.Forms.Button
    Friend WithEvents txtFilter As System.Windows.Forms.TextBox
    Friend WithEvents ttpSelectArtist As System.Windows.Forms.ToolTip
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents cmsDgvSelectArtist As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents fraFilter As QuataBex.JBGroupBox
    Friend WithEvents fraSelectArtist As QuataBex.JBGroupBox
    Friend WithEvents dgvSelectArtist As System.Windows.Forms.DataGridView
End Class
