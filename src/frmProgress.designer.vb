<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProgress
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
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        Me.fraProgress = New QuataBex.JBGroupBox
        Me.txtWorkListCheck = New System.Windows.Forms.TextBox
        Me.txtWorkList = New System.Windows.Forms.TextBox
        Me.lblProgress = New System.Windows.Forms.Label
        Me.pbrProgress = New System.Windows.Forms.ProgressBar
        Me.fraProgress.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(297, 159)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'fraProgress
        '
        Me.fraProgress._BorderColor = System.Drawing.Color.Black
        Me.fraProgress.Controls.Add(Me.txtWorkListCheck)
        Me.fraProgress.Controls.Add(Me.txtWorkList)
        Me.fraProgress.Controls.Add(Me.lblProgress)
        Me.fraProgress.Controls.Add(Me.pbrProgress)
        Me.fraProgress.Location = New System.Drawing.Point(12, 23)
        Me.fraProgress.Name = "fraProgress"
        Me.fraProgress.Size = New System.Drawing.Size(456, 136)
        Me.fraProgress.TabIndex = 2
        Me.fraProgress.TabStop = False
        '
        'txtWorkListCheck
        '
        Me.txtWorkListCheck.AccessibleDescription = "ReadOnly"
        Me.txtWorkListCheck.Enabled = False
        Me.txtWorkListCheck.Location = New System.Drawing.Point(54, 36)
        Me.txtWorkListCheck.Multiline = True
        Me.txtWorkListCheck.Name = "txtWorkListCheck"
        Me.txtWorkListCheck.Size = New System.Drawing.Size(102, 18)
        Me.txtWorkListCheck.TabIndex = 7
        '
        'txtWorkList
        '
        Me.txtWorkList.AccessibleDescription = "ReadOnly"
        Me.txtWorkList.Enabled = False
        Me.txtWorkList.Location = New System.Drawing.Point(173, 36)
        Me.txtWorkList.Multiline = True
        Me.txtWorkList.Name = "txtWorkList"
        Me.txtWorkList.Size = New System.Drawing.Size(102, 18)
        Me.txtWorkList.TabIndex = 6
        '
        'lblProgress
        '
        Me.lblProgress.Location = New System.Drawing.Point(186, 84)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(139, 17)
        Me.lblProgress.TabIndex = 5
        '
        'pbrProgress
        '
        Me.pbrProgress.Location = New System.Drawing.Point(208, 54)
        Me.pbrProgress.Name = "pbrProgress"
        Me.pbrProgress.Size = New System.Drawing.Size(195, 19)
        Me.pbrProgress.TabIndex = 4
        '
        'frmProgress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(494, 194)
        Me.Controls.Add(Me.fraProgress)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProgress"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmProgress"
        Me.fraProgress.ResumeLayout(False)
        Me.fraProgress.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
    Friend WithEvents fraProgress As QuataBex.JBGroupBox
    Friend WithEvents txtWorkListCheck As System.Windows.Forms.TextBox
    Friend WithEvents txtWorkList As System.Windows.Forms.TextBox
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents pbrProgress As System.Windows.Forms.ProgressBar

End Class
