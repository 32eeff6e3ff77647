<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectCDDrive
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
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.fraSelectCDDrive = New JBGroupBox()
        Me.cmbDrive = New System.Windows.Forms.ComboBox()
        Me.lblDrive = New System.Windows.Forms.Label()
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        Me.fraSelectCDDrive.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(18, 73)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(62, 29)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "&Ok"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(190, 73)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(79, 29)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'fraSelectCDDrive
        '
        Me.fraSelectCDDrive._BorderColor = System.Drawing.Color.Black
        Me.fraSelectCDDrive.Controls.Add(Me.cmbDrive)
        Me.fraSelectCDDrive.Controls.Add(Me.lblDrive)
        Me.fraSelectCDDrive.Location = New System.Drawing.Point(17, 26)
        Me.fraSelectCDDrive.Name = "fraSelectCDDrive"
        Me.fraSelectCDDrive.Size = New System.Drawing.Size(298, 41)
        Me.fraSelectCDDrive.TabIndex = 7
        Me.fraSelectCDDrive.TabStop = False
        '
        'cmbDrive
        '
        Me.cmbDrive.FormattingEnabled = True
        Me.cmbDrive.Location = New System.Drawing.Point(152, 16)
        Me.cmbDrive.Name = "cmbDrive"
        Me.cmbDrive.Size = New System.Drawing.Size(109, 21)
        Me.cmbDrive.TabIndex = 2
        '
        'lblDrive
        '
        Me.lblDrive.Location = New System.Drawing.Point(-3, 16)
        Me.lblDrive.Name = "lblDrive"
        Me.lblDrive.Size = New System.Drawing.Size(93, 24)
        Me.lblDrive.TabIndex = 1
        Me.lblDrive.Text = "CD Drive"
        '
        'frmSelectCDDrive
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(333, 129)
        Me.Controls.Add(Me.fraSelectCDDrive)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectCDDrive"
        Me.ShowInTaskbar = False
        Me.Text = "Select CD Drive"
        Me.fraSelectCDDrive.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fraSelectCDDrive As JBGroupBox
    Friend WithEvents cmbDrive As System.Windows.Forms.ComboBox
    Friend WithEvents lblDrive As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
End Class
