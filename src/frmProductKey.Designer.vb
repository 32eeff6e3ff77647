<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProductKey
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
        Me.btnValidate = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.fraProductKey = New JBGroupBox
        Me.lblKeySplitter4 = New System.Windows.Forms.Label
        Me.lblKeySplitter3 = New System.Windows.Forms.Label
        Me.lblKeySplitter2 = New System.Windows.Forms.Label
        Me.lblKeySplitter1 = New System.Windows.Forms.Label
        Me.txtKeyPart5 = New System.Windows.Forms.TextBox
        Me.txtKeyPart4 = New System.Windows.Forms.TextBox
        Me.txtKeyPart3 = New System.Windows.Forms.TextBox
        Me.txtKeyPart2 = New System.Windows.Forms.TextBox
        Me.txtKeyPart1 = New System.Windows.Forms.TextBox
        Me.lblProductKey = New System.Windows.Forms.Label
        Me.fraProductKey.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnValidate
        '
        Me.btnValidate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnValidate.Location = New System.Drawing.Point(285, 498)
        Me.btnValidate.Name = "btnValidate"
        Me.btnValidate.Size = New System.Drawing.Size(78, 27)
        Me.btnValidate.TabIndex = 6
        Me.btnValidate.Text = "&Validate"
        Me.btnValidate.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnCancel.Location = New System.Drawing.Point(383, 498)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(78, 27)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'fraProductKey
        '
        Me.fraProductKey._BorderColor = System.Drawing.Color.Black
        Me.fraProductKey.Controls.Add(Me.lblKeySplitter4)
        Me.fraProductKey.Controls.Add(Me.lblKeySplitter3)
        Me.fraProductKey.Controls.Add(Me.lblKeySplitter2)
        Me.fraProductKey.Controls.Add(Me.lblKeySplitter1)
        Me.fraProductKey.Controls.Add(Me.txtKeyPart5)
        Me.fraProductKey.Controls.Add(Me.txtKeyPart4)
        Me.fraProductKey.Controls.Add(Me.txtKeyPart3)
        Me.fraProductKey.Controls.Add(Me.txtKeyPart2)
        Me.fraProductKey.Controls.Add(Me.txtKeyPart1)
        Me.fraProductKey.Controls.Add(Me.lblProductKey)
        Me.fraProductKey.Location = New System.Drawing.Point(124, 29)
        Me.fraProductKey.Name = "fraProductKey"
        Me.fraProductKey.Size = New System.Drawing.Size(549, 439)
        Me.fraProductKey.TabIndex = 21
        Me.fraProductKey.TabStop = False
        '
        'lblKeySplitter4
        '
        Me.lblKeySplitter4.AutoSize = True
        Me.lblKeySplitter4.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblKeySplitter4.Location = New System.Drawing.Point(307, 135)
        Me.lblKeySplitter4.Name = "lblKeySplitter4"
        Me.lblKeySplitter4.Size = New System.Drawing.Size(11, 14)
        Me.lblKeySplitter4.TabIndex = 9
        Me.lblKeySplitter4.Text = "-"
        '
        'lblKeySplitter3
        '
        Me.lblKeySplitter3.AutoSize = True
        Me.lblKeySplitter3.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblKeySplitter3.Location = New System.Drawing.Point(307, 109)
        Me.lblKeySplitter3.Name = "lblKeySplitter3"
        Me.lblKeySplitter3.Size = New System.Drawing.Size(11, 14)
        Me.lblKeySplitter3.TabIndex = 8
        Me.lblKeySplitter3.Text = "-"
        '
        'lblKeySplitter2
        '
        Me.lblKeySplitter2.AutoSize = True
        Me.lblKeySplitter2.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblKeySplitter2.Location = New System.Drawing.Point(307, 79)
        Me.lblKeySplitter2.Name = "lblKeySplitter2"
        Me.lblKeySplitter2.Size = New System.Drawing.Size(11, 14)
        Me.lblKeySplitter2.TabIndex = 7
        Me.lblKeySplitter2.Text = "-"
        '
        'lblKeySplitter1
        '
        Me.lblKeySplitter1.AutoSize = True
        Me.lblKeySplitter1.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblKeySplitter1.Location = New System.Drawing.Point(307, 56)
        Me.lblKeySplitter1.Name = "lblKeySplitter1"
        Me.lblKeySplitter1.Size = New System.Drawing.Size(11, 14)
        Me.lblKeySplitter1.TabIndex = 6
        Me.lblKeySplitter1.Text = "-"
        '
        'txtKeyPart5
        '
        Me.txtKeyPart5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKeyPart5.Location = New System.Drawing.Point(177, 154)
        Me.txtKeyPart5.MaxLength = 5
        Me.txtKeyPart5.Name = "txtKeyPart5"
        Me.txtKeyPart5.Size = New System.Drawing.Size(112, 20)
        Me.txtKeyPart5.TabIndex = 5
        '
        'txtKeyPart4
        '
        Me.txtKeyPart4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKeyPart4.Location = New System.Drawing.Point(177, 128)
        Me.txtKeyPart4.MaxLength = 5
        Me.txtKeyPart4.Name = "txtKeyPart4"
        Me.txtKeyPart4.Size = New System.Drawing.Size(112, 20)
        Me.txtKeyPart4.TabIndex = 4
        '
        'txtKeyPart3
        '
        Me.txtKeyPart3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKeyPart3.Location = New System.Drawing.Point(177, 102)
        Me.txtKeyPart3.MaxLength = 5
        Me.txtKeyPart3.Name = "txtKeyPart3"
        Me.txtKeyPart3.Size = New System.Drawing.Size(112, 20)
        Me.txtKeyPart3.TabIndex = 3
        '
        'txtKeyPart2
        '
        Me.txtKeyPart2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKeyPart2.Location = New System.Drawing.Point(177, 76)
        Me.txtKeyPart2.MaxLength = 5
        Me.txtKeyPart2.Name = "txtKeyPart2"
        Me.txtKeyPart2.Size = New System.Drawing.Size(112, 20)
        Me.txtKeyPart2.TabIndex = 2
        '
        'txtKeyPart1
        '
        Me.txtKeyPart1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKeyPart1.Location = New System.Drawing.Point(177, 50)
        Me.txtKeyPart1.MaxLength = 5
        Me.txtKeyPart1.Name = "txtKeyPart1"
        Me.txtKeyPart1.Size = New System.Drawing.Size(112, 20)
        Me.txtKeyPart1.TabIndex = 1
        '
        'lblProductKey
        '
        Me.lblProductKey.AutoSize = True
        Me.lblProductKey.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblProductKey.Location = New System.Drawing.Point(86, 57)
        Me.lblProductKey.Name = "lblProductKey"
        Me.lblProductKey.Size = New System.Drawing.Size(66, 14)
        Me.lblProductKey.TabIndex = 0
        Me.lblProductKey.Text = "Product Key"
        '
        'frmProductKey
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(797, 552)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnValidate)
        Me.Controls.Add(Me.fraProductKey)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProductKey"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Enter Product Key"
        Me.fraProductKey.ResumeLayout(False)
        Me.fraProductKey.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fraProductKey As JBGroupBox
    Friend WithEvents btnValidate As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblProductKey As System.Windows.Forms.Label
    Friend WithEvents txtKeyPart1 As System.Windows.Forms.TextBox
    Friend WithEvents txtKeyPart5 As System.Windows.Forms.TextBox
    Friend WithEvents txtKeyPart4 As System.Windows.Forms.TextBox
    Friend WithEvents txtKeyPart3 As System.Windows.Forms.TextBox
    Friend WithEvents txtKeyPart2 As System.Windows.Forms.TextBox
    Friend WithEvents lblKeySplitter4 As System.Windows.Forms.Label
    Friend WithEvents lblKeySplitter3 As System.Windows.Forms.Label
    Friend WithEvents lblKeySplitter2 As System.Windows.Forms.Label
    Friend WithEvents lblKeySplitter1 As System.Windows.Forms.Label
End Class
