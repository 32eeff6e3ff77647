<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmError
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblError = New System.Windows.Forms.Label
        Me.txtErrorDetails = New System.Windows.Forms.TextBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblError
        '
        Me.lblError.Location = New System.Drawing.Point(7, 7)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(570, 20)
        Me.lblError.Text = "A fatal error has occurred and the program will now close."
        '
        'txtErrorDetails
        '
        Me.txtErrorDetails.Location = New System.Drawing.Point(7, 30)
        Me.txtErrorDetails.Multiline = True
        Me.txtErrorDetails.Name = "txtErrorDetails"
        Me.txtErrorDetails.ReadOnly = True
        Me.txtErrorDetails.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtErrorDetails.Size = New System.Drawing.Size(570, 300)
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(499, 340)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(78, 27)
        Me.btnClose.Text = "&Close"
        '
        'frmError
        '
        Me.AcceptButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(584, 374)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.txtErrorDetails)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmError"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents txtErrorDetails As System.Windows.Forms.TextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
