<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDonate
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
        Me.btnDonate = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.fraDonate = New JBGroupBox
        Me.lblDonateCentre = New System.Windows.Forms.Label
        Me.lblDonate = New System.Windows.Forms.Label
        Me.fraDonate.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnDonate
        '
        Me.btnDonate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnDonate.Location = New System.Drawing.Point(285, 498)
        Me.btnDonate.Name = "btnDonate"
        Me.btnDonate.Size = New System.Drawing.Size(78, 27)
        Me.btnDonate.TabIndex = 1
        Me.btnDonate.Text = "&Donate"
        Me.btnDonate.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnClose.Location = New System.Drawing.Point(383, 498)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(78, 27)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'fraDonate
        '
        Me.fraDonate._BorderColor = System.Drawing.Color.Black
        Me.fraDonate.Controls.Add(Me.lblDonateCentre)
        Me.fraDonate.Controls.Add(Me.lblDonate)
        Me.fraDonate.Location = New System.Drawing.Point(124, 29)
        Me.fraDonate.Name = "fraDonate"
        Me.fraDonate.Size = New System.Drawing.Size(549, 439)
        Me.fraDonate.TabIndex = 21
        Me.fraDonate.TabStop = False
        '
        'lblDonateCentre
        '
        Me.lblDonateCentre.Location = New System.Drawing.Point(164, 158)
        Me.lblDonateCentre.Name = "lblDonateCentre"
        Me.lblDonateCentre.Size = New System.Drawing.Size(220, 122)
        Me.lblDonateCentre.TabIndex = 1
        '
        'lblDonate
        '
        Me.lblDonate.Location = New System.Drawing.Point(100, 64)
        Me.lblDonate.Name = "lblDonate"
        Me.lblDonate.Size = New System.Drawing.Size(220, 122)
        Me.lblDonate.TabIndex = 0
        '
        'frmDonate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(797, 552)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnDonate)
        Me.Controls.Add(Me.fraDonate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDonate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Please Donate"
        Me.fraDonate.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fraDonate As JBGroupBox
    Friend WithEvents btnDonate As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblDonate As System.Windows.Forms.Label
    Friend WithEvents lblDonateCentre As System.Windows.Forms.Label
End Class
