<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectGenericSingleColumn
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
        Me.cmsDgvSelectionGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnOk = New System.Windows.Forms.Button()
        Me.fraSelectGenericSingleField = New QuataBex.JBGroupBox()
        Me.dgvSelectionGrid = New System.Windows.Forms.DataGridView()
        Me.fraFilter = New QuataBex.JBGroupBox()
        Me.txtFilter = New System.Windows.Forms.TextBox()
        Me.btnShowAll = New System.Windows.Forms.Button()
        Me.fraSelectGenericSingleField.SuspendLayout()
        CType(Me.dgvSelectionGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraFilter.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnDelete
        '
        Me.btnDelete.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnDelete.Location = New System.Drawing.Point(176, 378)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(78, 27)
        Me.btnDelete.TabIndex = 5
        Me.btnDelete.Text = "&Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnMaintain
        '
        Me.btnMaintain.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnMaintain.Location = New System.Drawing.Point(115, 378)
        Me.btnMaintain.Name = "btnMaintain"
        Me.btnMaintain.Size = New System.Drawing.Size(55, 27)
        Me.btnMaintain.TabIndex = 4
        Me.btnMaintain.Text = "&Maintain"
        Me.btnMaintain.UseVisualStyleBackColor = True
        '
        'btnAddNew
        '
        Me.btnAddNew.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnAddNew.Location = New System.Drawing.Point(66, 378)
        Me.btnAddNew.Name = "btnAddNew"
        Me.btnAddNew.Size = New System.Drawing.Size(36, 27)
        Me.btnAddNew.TabIndex = 3
        Me.btnAddNew.Text = "&Add New"
        Me.btnAddNew.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnExit.Location = New System.Drawing.Point(260, 378)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(50, 27)
        Me.btnExit.TabIndex = 6
        Me.btnExit.Text = "&Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'cmsDgvSelectionGrid
        '
        Me.cmsDgvSelectionGrid.Name = "cmsDgvSelectSong"
        Me.cmsDgvSelectionGrid.Size = New System.Drawing.Size(61, 4)
        '
        'btnOk
        '
        Me.btnOk.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnOk.Location = New System.Drawing.Point(12, 378)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(48, 27)
        Me.btnOk.TabIndex = 21
        Me.btnOk.Text = "&Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'fraSelectGenericSingleField
        '
        Me.fraSelectGenericSingleField._BorderColor = System.Drawing.Color.Black
        Me.fraSelectGenericSingleField.Controls.Add(Me.dgvSelectionGrid)
        Me.fraSelectGenericSingleField.Location = New System.Drawing.Point(12, 12)
        Me.fraSelectGenericSingleField.Name = "fraSelectGenericSingleField"
        Me.fraSelectGenericSingleField.Size = New System.Drawing.Size(306, 263)
        Me.fraSelectGenericSingleField.TabIndex = 0
        Me.fraSelectGenericSingleField.TabStop = False
        '
        'dgvSelectionGrid
        '
        Me.dgvSelectionGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSelectionGrid.Location = New System.Drawing.Point(26, 19)
        Me.dgvSelectionGrid.Name = "dgvSelectionGrid"
        Me.dgvSelectionGrid.Size = New System.Drawing.Size(256, 232)
        Me.dgvSelectionGrid.TabIndex = 0
        '
        'fraFilter
        '
        Me.fraFilter._BorderColor = System.Drawing.Color.Black
        Me.fraFilter.Controls.Add(Me.txtFilter)
        Me.fraFilter.Controls.Add(Me.btnShowAll)
        Me.fraFilter.Location = New System.Drawing.Point(12, 281)
        Me.fraFilter.Name = "fraFilter"
        Me.fraFilter.Size = New System.Drawing.Size(298, 70)
        Me.fraFilter.TabIndex = 1
        Me.fraFilter.TabStop = False
        Me.fraFilter.Text = "Filter"
        '
        'txtFilter
        '
        Me.txtFilter.AcceptsReturn = True
        Me.txtFilter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFilter.Location = New System.Drawing.Point(16, 33)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(104, 20)
        Me.txtFilter.TabIndex = 1
        '
        'btnShowAll
        '
        Me.btnShowAll.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnShowAll.Location = New System.Drawing.Point(155, 28)
        Me.btnShowAll.Name = "btnShowAll"
        Me.btnShowAll.Size = New System.Drawing.Size(75, 25)
        Me.btnShowAll.TabIndex = 2
        Me.btnShowAll.Text = "&Show All"
        Me.btnShowAll.UseVisualStyleBackColor = True
        '
        'frmSelectGenericSingleColumn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(330, 430)
        Me.Controls.Add(Me.fraSelectGenericSingleField)
        Me.Controls.Add(Me.fraFilter)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnMaintain)
        Me.Controls.Add(Me.btnAddNew)
        Me.Controls.Add(Me.btnExit)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectGenericSingleColumn"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmSelectGenericSingle"
        Me.fraSelectGenericSingleField.ResumeLayout(False)
        CType(Me.dgvSelectionGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraFilter.ResumeLayout(False)
        Me.fraFilter.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnMaintain As System.Windows.Forms.Button
    Friend WithEvents dgvSelectionGrid As System.Windows.Forms.DataGridView
    Friend WithEvents btnShowAll As System.Windows.Forms.Button
    Friend WithEvents btnAddNew As System.Windows.Forms.Button
    Friend WithEvents txtFilter As System.Windows.Forms.TextBox
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
    Friend WithEvents cmsDgvSelectionGrid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents fraFilter As QuataBex.JBGroupBox
    Friend WithEvents fraSelectGenericSingleField As QuataBex.JBGroupBox
End Class
