<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportBug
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
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.fraReportError = New QuataBex.JBGroupBox
        Me.rtbReportError = New System.Windows.Forms.RichTextBox
        Me.fraReportError.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnSave.Location = New System.Drawing.Point(285, 498)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(78, 27)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = "&Send"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnCancel.Location = New System.Drawing.Point(383, 498)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(78, 27)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'fraReportError
        '
        Me.fraReportError._BorderColor = System.Drawing.Color.Black
        Me.fraReportError.Controls.Add(Me.rtbReportError)
        Me.fraReportError.Location = New System.Drawing.Point(124, 29)
        Me.fraReportError.Name = "fraReportError"
        Me.fraReportError.Size = New System.Drawing.Size(549, 439)
        Me.fraReportError.TabIndex = 21
        Me.fraReportError.TabStop = False
        Me.fraReportError.Text = "Details"
        '
        'rtbReportError
        '
        Me.rtbReportError.EnableAutoDragDrop = True
        Me.rtbReportError.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbReportError.Location = New System.Drawing.Point(13, 74)
        Me.rtbReportError.Name = "rtbReportError"
        Me.rtbReportError.Size = New System.Drawing.Size(540, 326)
        Me.rtbReportError.TabIndex = 0
        Me.rtbReportError.Text = ""
        '
        'frmReportBug
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(797, 552)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.fraReportError)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReportBug"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Report Error"
        Me.fraReportError.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fraReportError As QuataBex.JBGroupBox
    Friend WithEvents rtbReportError As System.Windows.Forms.RichTextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
