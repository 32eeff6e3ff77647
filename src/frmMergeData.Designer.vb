<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMergeData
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
        Me.btnMerge = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        Me.fraMergeData = New QuataBex.JBGroupBox()
        Me.chkDeleteMerged = New System.Windows.Forms.CheckBox()
        Me.btnComposerToRemove = New System.Windows.Forms.Button()
        Me.btnComposerFromRemove = New System.Windows.Forms.Button()
        Me.btnComposerTo = New System.Windows.Forms.Button()
        Me.btnComposerFrom = New System.Windows.Forms.Button()
        Me.fraMergeGrid = New QuataBex.JBGroupBox()
        Me.fraFilter = New QuataBex.JBGroupBox()
        Me.btnShowAll = New System.Windows.Forms.Button()
        Me.txtFilter = New System.Windows.Forms.TextBox()
        Me.dgvMergeData = New System.Windows.Forms.DataGridView()
        Me.txtFrom = New System.Windows.Forms.TextBox()
        Me.lblComposerFrom = New System.Windows.Forms.Label()
        Me.txtTo = New System.Windows.Forms.TextBox()
        Me.lblComposerTo = New System.Windows.Forms.Label()
        Me.cmsMergeData = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.fraMergeData.SuspendLayout()
        Me.fraMergeGrid.SuspendLayout()
        Me.fraFilter.SuspendLayout()
        CType(Me.dgvMergeData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnMerge
        '
        Me.btnMerge.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMerge.Location = New System.Drawing.Point(354, 671)
        Me.btnMerge.Name = "btnMerge"
        Me.btnMerge.Size = New System.Drawing.Size(62, 29)
        Me.btnMerge.TabIndex = 7
        Me.btnMerge.Text = "&Merge"
        Me.btnMerge.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(441, 671)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(79, 29)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'fraMergeData
        '
        Me.fraMergeData._BorderColor = System.Drawing.Color.Black
        Me.fraMergeData.Controls.Add(Me.chkDeleteMerged)
        Me.fraMergeData.Controls.Add(Me.btnComposerToRemove)
        Me.fraMergeData.Controls.Add(Me.btnComposerFromRemove)
        Me.fraMergeData.Controls.Add(Me.btnComposerTo)
        Me.fraMergeData.Controls.Add(Me.btnComposerFrom)
        Me.fraMergeData.Controls.Add(Me.fraMergeGrid)
        Me.fraMergeData.Controls.Add(Me.txtFrom)
        Me.fraMergeData.Controls.Add(Me.lblComposerFrom)
        Me.fraMergeData.Controls.Add(Me.txtTo)
        Me.fraMergeData.Controls.Add(Me.lblComposerTo)
        Me.fraMergeData.Location = New System.Drawing.Point(25, 25)
        Me.fraMergeData.Name = "fraMergeData"
        Me.fraMergeData.Size = New System.Drawing.Size(751, 568)
        Me.fraMergeData.TabIndex = 18
        Me.fraMergeData.TabStop = False
        '
        'chkDeleteMerged
        '
        Me.chkDeleteMerged.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDeleteMerged.Location = New System.Drawing.Point(391, 396)
        Me.chkDeleteMerged.Name = "chkDeleteMerged"
        Me.chkDeleteMerged.Size = New System.Drawing.Size(77, 16)
        Me.chkDeleteMerged.TabIndex = 6
        Me.chkDeleteMerged.Text = "Delete Merged Composer"
        Me.chkDeleteMerged.UseVisualStyleBackColor = True
        '
        'btnComposerToRemove
        '
        Me.btnComposerToRemove.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnComposerToRemove.Location = New System.Drawing.Point(431, 263)
        Me.btnComposerToRemove.Name = "btnComposerToRemove"
        Me.btnComposerToRemove.Size = New System.Drawing.Size(38, 43)
        Me.btnComposerToRemove.TabIndex = 5
        Me.btnComposerToRemove.Tag = "Delete"
        Me.btnComposerToRemove.UseVisualStyleBackColor = True
        '
        'btnComposerFromRemove
        '
        Me.btnComposerFromRemove.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnComposerFromRemove.Location = New System.Drawing.Point(356, 140)
        Me.btnComposerFromRemove.Name = "btnComposerFromRemove"
        Me.btnComposerFromRemove.Size = New System.Drawing.Size(38, 43)
        Me.btnComposerFromRemove.TabIndex = 3
        Me.btnComposerFromRemove.Tag = "Delete"
        Me.btnComposerFromRemove.UseVisualStyleBackColor = True
        '
        'btnComposerTo
        '
        Me.btnComposerTo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnComposerTo.Location = New System.Drawing.Point(356, 263)
        Me.btnComposerTo.Name = "btnComposerTo"
        Me.btnComposerTo.Size = New System.Drawing.Size(38, 43)
        Me.btnComposerTo.TabIndex = 4
        Me.btnComposerTo.Tag = "ArrowRight"
        Me.btnComposerTo.UseVisualStyleBackColor = True
        '
        'btnComposerFrom
        '
        Me.btnComposerFrom.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnComposerFrom.Location = New System.Drawing.Point(353, 88)
        Me.btnComposerFrom.Name = "btnComposerFrom"
        Me.btnComposerFrom.Size = New System.Drawing.Size(38, 43)
        Me.btnComposerFrom.TabIndex = 2
        Me.btnComposerFrom.Tag = "ArrowRight"
        Me.btnComposerFrom.UseVisualStyleBackColor = True
        '
        'fraMergeGrid
        '
        Me.fraMergeGrid._BorderColor = System.Drawing.Color.Black
        Me.fraMergeGrid.Controls.Add(Me.fraFilter)
        Me.fraMergeGrid.Controls.Add(Me.dgvMergeData)
        Me.fraMergeGrid.Location = New System.Drawing.Point(18, 17)
        Me.fraMergeGrid.Name = "fraMergeGrid"
        Me.fraMergeGrid.Size = New System.Drawing.Size(291, 551)
        Me.fraMergeGrid.TabIndex = 0
        Me.fraMergeGrid.TabStop = False
        Me.fraMergeGrid.Text = "Merge Grid"
        '
        'fraFilter
        '
        Me.fraFilter._BorderColor = System.Drawing.Color.Black
        Me.fraFilter.Controls.Add(Me.btnShowAll)
        Me.fraFilter.Controls.Add(Me.txtFilter)
        Me.fraFilter.Location = New System.Drawing.Point(17, 384)
        Me.fraFilter.Name = "fraFilter"
        Me.fraFilter.Size = New System.Drawing.Size(283, 70)
        Me.fraFilter.TabIndex = 0
        Me.fraFilter.TabStop = False
        Me.fraFilter.Text = "Filter"
        '
        'btnShowAll
        '
        Me.btnShowAll.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowAll.Location = New System.Drawing.Point(157, 21)
        Me.btnShowAll.Name = "btnShowAll"
        Me.btnShowAll.Size = New System.Drawing.Size(75, 25)
        Me.btnShowAll.TabIndex = 1
        Me.btnShowAll.Text = "Show All"
        Me.btnShowAll.UseVisualStyleBackColor = True
        '
        'txtFilter
        '
        Me.txtFilter.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilter.Location = New System.Drawing.Point(35, 24)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(104, 20)
        Me.txtFilter.TabIndex = 0
        '
        'dgvMergeData
        '
        Me.dgvMergeData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMergeData.Location = New System.Drawing.Point(41, 20)
        Me.dgvMergeData.Name = "dgvMergeData"
        Me.dgvMergeData.Size = New System.Drawing.Size(221, 352)
        Me.dgvMergeData.TabIndex = 100
        Me.dgvMergeData.TabStop = False
        '
        'txtFrom
        '
        Me.txtFrom.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFrom.Location = New System.Drawing.Point(556, 91)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Size = New System.Drawing.Size(112, 20)
        Me.txtFrom.TabIndex = 0
        Me.txtFrom.TabStop = False
        '
        'lblComposerFrom
        '
        Me.lblComposerFrom.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComposerFrom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblComposerFrom.Location = New System.Drawing.Point(439, 88)
        Me.lblComposerFrom.Name = "lblComposerFrom"
        Me.lblComposerFrom.Size = New System.Drawing.Size(93, 24)
        Me.lblComposerFrom.TabIndex = 3
        Me.lblComposerFrom.Text = "From"
        '
        'txtTo
        '
        Me.txtTo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTo.Location = New System.Drawing.Point(556, 151)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Size = New System.Drawing.Size(107, 20)
        Me.txtTo.TabIndex = 2
        Me.txtTo.TabStop = False
        '
        'lblComposerTo
        '
        Me.lblComposerTo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComposerTo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblComposerTo.Location = New System.Drawing.Point(428, 154)
        Me.lblComposerTo.Name = "lblComposerTo"
        Me.lblComposerTo.Size = New System.Drawing.Size(79, 13)
        Me.lblComposerTo.TabIndex = 7
        Me.lblComposerTo.Text = "To"
        '
        'cmsMergeData
        '
        Me.cmsMergeData.Name = "cmsMergeData"
        Me.cmsMergeData.Size = New System.Drawing.Size(153, 26)
        '
        'frmMergeData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(825, 725)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.fraMergeData)
        Me.Controls.Add(Me.btnMerge)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(0, 25)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMergeData"
        Me.ShowInTaskbar = False
        Me.Text = "Merge Data"
        Me.fraMergeData.ResumeLayout(False)
        Me.fraMergeData.PerformLayout()
        Me.fraMergeGrid.ResumeLayout(False)
        Me.fraFilter.ResumeLayout(False)
        Me.fraFilter.PerformLayout()
        CType(Me.dgvMergeData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fraMergeData As JBGroupBox
    Friend WithEvents fraMergeGrid As JBGroupBox
    Friend WithEvents fraFilter As JBGroupBox
    Friend WithEvents btnShowAll As System.Windows.Forms.Button
    Friend WithEvents txtFilter As System.Windows.Forms.TextBox
    Friend WithEvents btnComposerFrom As System.Windows.Forms.Button
    Friend WithEvents dgvMergeData As System.Windows.Forms.DataGridView
    Friend WithEvents txtFrom As System.Windows.Forms.TextBox
    Friend WithEvents lblComposerFrom As System.Windows.Forms.Label
    Friend WithEvents txtTo As System.Windows.Forms.TextBox
    Friend WithEvents lblComposerTo As System.Windows.Forms.Label
    Friend WithEvents btnMerge As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnComposerTo As System.Windows.Forms.Button
    Friend WithEvents btnComposerToRemove As System.Windows.Forms.Button
    Friend WithEvents btnComposerFromRemove As System.Windows.Forms.Button
    Friend WithEvents chkDeleteMerged As System.Windows.Forms.CheckBox
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
    Friend WithEvents cmsMergeData As System.Windows.Forms.ContextMenuStrip
End Class
