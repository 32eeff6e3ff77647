<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaintainGenericSingleField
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
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.btnSaveAdd = New System.Windows.Forms.Button()
		Me.btnSave = New System.Windows.Forms.Button()
		Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
		Me.fraMaintainGenericSingleField = New JBGroupBox()
		Me.lblField = New System.Windows.Forms.Label()
		Me.txtField = New System.Windows.Forms.TextBox()
		Me.fraMaintainGenericSingleField.SuspendLayout
		Me.SuspendLayout
		'
		'btnCancel
		'
		Me.btnCancel.Location = New System.Drawing.Point(185, 59)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(79, 29)
		Me.btnCancel.TabIndex = 3
		Me.btnCancel.Text = "&Cancel"
		Me.btnCancel.UseVisualStyleBackColor = true
		'
		'btnSaveAdd
		'
		Me.btnSaveAdd.Location = New System.Drawing.Point(81, 59)
		Me.btnSaveAdd.Name = "btnSaveAdd"
		Me.btnSaveAdd.Size = New System.Drawing.Size(67, 26)
		Me.btnSaveAdd.TabIndex = 2
		Me.btnSaveAdd.Text = "Save &+"
		Me.btnSaveAdd.UseVisualStyleBackColor = true
		'
		'btnSave
		'
		Me.btnSave.Location = New System.Drawing.Point(13, 59)
		Me.btnSave.Name = "btnSave"
		Me.btnSave.Size = New System.Drawing.Size(62, 29)
		Me.btnSave.TabIndex = 1
		Me.btnSave.Text = "&Save"
		Me.btnSave.UseVisualStyleBackColor = true
		'
		'fraMaintainGenericSingleField
		'
		Me.fraMaintainGenericSingleField._BorderColor = System.Drawing.Color.Black
		Me.fraMaintainGenericSingleField.Controls.Add(Me.lblField)
		Me.fraMaintainGenericSingleField.Controls.Add(Me.txtField)
		Me.fraMaintainGenericSingleField.Location = New System.Drawing.Point(12, 12)
		Me.fraMaintainGenericSingleField.Name = "fraMaintainGenericSingleField"
		Me.fraMaintainGenericSingleField.Size = New System.Drawing.Size(298, 41)
		Me.fraMaintainGenericSingleField.TabIndex = 4
		Me.fraMaintainGenericSingleField.TabStop = false
		'
		'lblField
		'
		Me.lblField.Location = New System.Drawing.Point(-3, 16)
		Me.lblField.Name = "lblField"
		Me.lblField.Size = New System.Drawing.Size(93, 24)
		Me.lblField.TabIndex = 1
		Me.lblField.Text = "Label1"
		'
		'txtField
		'
		Me.txtField.Location = New System.Drawing.Point(114, 19)
		Me.txtField.Name = "txtField"
		Me.txtField.Size = New System.Drawing.Size(112, 20)
		Me.txtField.TabIndex = 0
		'
		'frmMaintainGenericSingleField
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 14!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(322, 97)
		Me.Controls.Add(Me.fraMaintainGenericSingleField)
		Me.Controls.Add(Me.btnSave)
		Me.Controls.Add(Me.btnSaveAdd)
		Me.Controls.Add(Me.btnCancel)
		Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = false
		Me.MinimizeBox = false
		Me.Name = "frmMaintainGenericSingleField"
		Me.ShowInTaskbar = false
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "frmMaintainGenericSingleField"
		Me.fraMaintainGenericSingleField.ResumeLayout(false)
		Me.fraMaintainGenericSingleField.PerformLayout
		Me.ResumeLayout(false)

End Sub
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents lblField As System.Windows.Forms.Label
	Friend WithEvents txtField As System.Windows.Forms.TextBox
	Friend WithEvents btnSaveAdd As System.Windows.Forms.Button
	Friend WithEvents btnSave As System.Windows.Forms.Button
	Friend WithEvents ttp As System.Windows.Forms.ToolTip
	Friend WithEvents fraMaintainGenericSingleField As JBGroupBox
End Class
