<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaintainComposer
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
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnSaveAdd = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        Me.fraMaintainComposer = New QuataBex.JBGroupBox
        Me.btnSortNameSame = New System.Windows.Forms.Button
        Me.lblName = New System.Windows.Forms.Label
        Me.lblDisplayName = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblSortName = New System.Windows.Forms.Label
        Me.txtSortName = New System.Windows.Forms.TextBox
        Me.txtDisplayName = New System.Windows.Forms.TextBox
        Me.fraMaintainComposer.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(27, 149)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(62, 29)
        Me.btnSave.TabIndex = 4
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnSaveAdd
        '
        Me.btnSaveAdd.Location = New System.Drawing.Point(95, 149)
        Me.btnSaveAdd.Name = "btnSaveAdd"
        Me.btnSaveAdd.Size = New System.Drawing.Size(98, 29)
        Me.btnSaveAdd.TabIndex = 5
        Me.btnSaveAdd.Text = "Save &+"
        Me.btnSaveAdd.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(199, 149)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(79, 29)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'fraMaintainComposer
        '
        Me.fraMaintainComposer._BorderColor = System.Drawing.Color.Black
        Me.fraMaintainComposer.Controls.Add(Me.btnSortNameSame)
        Me.fraMaintainComposer.Controls.Add(Me.lblName)
        Me.fraMaintainComposer.Controls.Add(Me.lblDisplayName)
        Me.fraMaintainComposer.Controls.Add(Me.txtName)
        Me.fraMaintainComposer.Controls.Add(Me.lblSortName)
        Me.fraMaintainComposer.Controls.Add(Me.txtSortName)
        Me.fraMaintainComposer.Controls.Add(Me.txtDisplayName)
        Me.fraMaintainComposer.Location = New System.Drawing.Point(11, 12)
        Me.fraMaintainComposer.Name = "fraMaintainComposer"
        Me.fraMaintainComposer.Size = New System.Drawing.Size(299, 131)
        Me.fraMaintainComposer.TabIndex = 7
        Me.fraMaintainComposer.TabStop = False
        '
        'btnSortNameSame
        '
        Me.btnSortNameSame.Location = New System.Drawing.Point(105, 33)
        Me.btnSortNameSame.Name = "btnSortNameSame"
        Me.btnSortNameSame.Size = New System.Drawing.Size(35, 25)
        Me.btnSortNameSame.TabIndex = 1
        Me.btnSortNameSame.Tag = "ArrowDown"
        Me.btnSortNameSame.UseVisualStyleBackColor = True
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(20, 17)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(79, 13)
        Me.lblName.TabIndex = 3
        Me.lblName.Text = "Name"
        '
        'lblDisplayName
        '
        Me.lblDisplayName.Location = New System.Drawing.Point(4, 75)
        Me.lblDisplayName.Name = "lblDisplayName"
        Me.lblDisplayName.Size = New System.Drawing.Size(79, 13)
        Me.lblDisplayName.TabIndex = 5
        Me.lblDisplayName.Text = "Display Name"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(164, 14)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(107, 20)
        Me.txtName.TabIndex = 0
        '
        'lblSortName
        '
        Me.lblSortName.Location = New System.Drawing.Point(20, 45)
        Me.lblSortName.Name = "lblSortName"
        Me.lblSortName.Size = New System.Drawing.Size(79, 13)
        Me.lblSortName.TabIndex = 4
        Me.lblSortName.Text = "Sort Name"
        '
        'txtSortName
        '
        Me.txtSortName.Location = New System.Drawing.Point(164, 42)
        Me.txtSortName.Name = "txtSortName"
        Me.txtSortName.Size = New System.Drawing.Size(107, 20)
        Me.txtSortName.TabIndex = 2
        '
        'txtDisplayName
        '
        Me.txtDisplayName.Location = New System.Drawing.Point(164, 75)
        Me.txtDisplayName.Name = "txtDisplayName"
        Me.txtDisplayName.Size = New System.Drawing.Size(107, 20)
        Me.txtDisplayName.TabIndex = 3
        '
        'frmMaintainComposer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(322, 186)
        Me.Controls.Add(Me.fraMaintainComposer)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnSaveAdd)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMaintainComposer"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmMaintainComposer"
        Me.fraMaintainComposer.ResumeLayout(False)
        Me.fraMaintainComposer.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblDisplayName As System.Windows.Forms.Label
    Friend WithEvents lblSortName As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtDisplayName As System.Windows.Forms.TextBox
    Friend WithEvents txtSortName As System.Windows.Forms.TextBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents btnSortNameSame As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnSaveAdd As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
    Friend WithEvents fraMaintainComposer As QuataBex.JBGroupBox
End Class
