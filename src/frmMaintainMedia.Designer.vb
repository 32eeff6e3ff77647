<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaintainMedia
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
        Me.fraMaintainMedia = New QuataBex.JBGroupBox
        Me.fraDiscSideNum = New QuataBex.JBGroupBox
        Me.optAlpha = New System.Windows.Forms.RadioButton
        Me.optNumerical = New System.Windows.Forms.RadioButton
        Me.fraDiscSideText = New QuataBex.JBGroupBox
        Me.optSide = New System.Windows.Forms.RadioButton
        Me.optDisc = New System.Windows.Forms.RadioButton
        Me.lblName = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblDiscSideNum = New System.Windows.Forms.Label
        Me.cmbImage = New System.Windows.Forms.ComboBox
        Me.lblDiscSideText = New System.Windows.Forms.Label
        Me.lblImage = New System.Windows.Forms.Label
        Me.fraMaintainMedia.SuspendLayout()
        Me.fraDiscSideNum.SuspendLayout()
        Me.fraDiscSideText.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(37, 213)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(62, 29)
        Me.btnSave.TabIndex = 6
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnSaveAdd
        '
        Me.btnSaveAdd.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveAdd.Location = New System.Drawing.Point(105, 213)
        Me.btnSaveAdd.Name = "btnSaveAdd"
        Me.btnSaveAdd.Size = New System.Drawing.Size(98, 29)
        Me.btnSaveAdd.TabIndex = 7
        Me.btnSaveAdd.Text = "Save &+"
        Me.btnSaveAdd.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(209, 213)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(79, 29)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'fraMaintainMedia
        '
        Me.fraMaintainMedia._BorderColor = System.Drawing.Color.Black
        Me.fraMaintainMedia.Controls.Add(Me.fraDiscSideNum)
        Me.fraMaintainMedia.Controls.Add(Me.fraDiscSideText)
        Me.fraMaintainMedia.Controls.Add(Me.lblName)
        Me.fraMaintainMedia.Controls.Add(Me.txtName)
        Me.fraMaintainMedia.Controls.Add(Me.lblDiscSideNum)
        Me.fraMaintainMedia.Controls.Add(Me.cmbImage)
        Me.fraMaintainMedia.Controls.Add(Me.lblDiscSideText)
        Me.fraMaintainMedia.Controls.Add(Me.lblImage)
        Me.fraMaintainMedia.Location = New System.Drawing.Point(12, 2)
        Me.fraMaintainMedia.Name = "fraMaintainMedia"
        Me.fraMaintainMedia.Size = New System.Drawing.Size(307, 205)
        Me.fraMaintainMedia.TabIndex = 9
        Me.fraMaintainMedia.TabStop = False
        '
        'fraDiscSideNum
        '
        Me.fraDiscSideNum._BorderColor = System.Drawing.Color.Black
        Me.fraDiscSideNum.Controls.Add(Me.optAlpha)
        Me.fraDiscSideNum.Controls.Add(Me.optNumerical)
        Me.fraDiscSideNum.Location = New System.Drawing.Point(103, 109)
        Me.fraDiscSideNum.Name = "fraDiscSideNum"
        Me.fraDiscSideNum.Size = New System.Drawing.Size(166, 39)
        Me.fraDiscSideNum.TabIndex = 4
        Me.fraDiscSideNum.TabStop = False
        '
        'optAlpha
        '
        Me.optAlpha.AutoSize = True
        Me.optAlpha.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.optAlpha.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAlpha.Location = New System.Drawing.Point(94, 14)
        Me.optAlpha.Name = "optAlpha"
        Me.optAlpha.Size = New System.Drawing.Size(53, 18)
        Me.optAlpha.TabIndex = 5
        Me.optAlpha.TabStop = True
        Me.optAlpha.Text = "Alpha"
        Me.optAlpha.UseVisualStyleBackColor = True
        '
        'optNumerical
        '
        Me.optNumerical.AutoSize = True
        Me.optNumerical.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.optNumerical.Checked = True
        Me.optNumerical.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNumerical.Location = New System.Drawing.Point(31, 15)
        Me.optNumerical.Name = "optNumerical"
        Me.optNumerical.Size = New System.Drawing.Size(46, 18)
        Me.optNumerical.TabIndex = 4
        Me.optNumerical.TabStop = True
        Me.optNumerical.Text = "Num"
        Me.optNumerical.UseVisualStyleBackColor = True
        '
        'fraDiscSideText
        '
        Me.fraDiscSideText._BorderColor = System.Drawing.Color.Black
        Me.fraDiscSideText.Controls.Add(Me.optSide)
        Me.fraDiscSideText.Controls.Add(Me.optDisc)
        Me.fraDiscSideText.Location = New System.Drawing.Point(114, 76)
        Me.fraDiscSideText.Name = "fraDiscSideText"
        Me.fraDiscSideText.Size = New System.Drawing.Size(166, 48)
        Me.fraDiscSideText.TabIndex = 2
        Me.fraDiscSideText.TabStop = False
        '
        'optSide
        '
        Me.optSide.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.optSide.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSide.Location = New System.Drawing.Point(80, 8)
        Me.optSide.Name = "optSide"
        Me.optSide.Size = New System.Drawing.Size(53, 18)
        Me.optSide.TabIndex = 3
        Me.optSide.Text = "Side"
        Me.optSide.UseVisualStyleBackColor = True
        '
        'optDisc
        '
        Me.optDisc.AutoSize = True
        Me.optDisc.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.optDisc.Checked = True
        Me.optDisc.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDisc.Location = New System.Drawing.Point(17, 9)
        Me.optDisc.Name = "optDisc"
        Me.optDisc.Size = New System.Drawing.Size(46, 18)
        Me.optDisc.TabIndex = 2
        Me.optDisc.TabStop = True
        Me.optDisc.Text = "Disc"
        Me.optDisc.UseVisualStyleBackColor = True
        '
        'lblName
        '
        Me.lblName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.Location = New System.Drawing.Point(15, 16)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(79, 13)
        Me.lblName.TabIndex = 3
        Me.lblName.Text = "Name"
        '
        'txtName
        '
        Me.txtName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.Location = New System.Drawing.Point(114, 12)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(107, 20)
        Me.txtName.TabIndex = 0
        '
        'lblDiscSideNum
        '
        Me.lblDiscSideNum.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiscSideNum.Location = New System.Drawing.Point(15, 126)
        Me.lblDiscSideNum.Name = "lblDiscSideNum"
        Me.lblDiscSideNum.Size = New System.Drawing.Size(79, 13)
        Me.lblDiscSideNum.TabIndex = 9
        Me.lblDiscSideNum.Text = "Disc/Side Num"
        '
        'cmbImage
        '
        Me.cmbImage.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbImage.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbImage.FormattingEnabled = True
        Me.cmbImage.ItemHeight = 14
        Me.cmbImage.Location = New System.Drawing.Point(114, 40)
        Me.cmbImage.Name = "cmbImage"
        Me.cmbImage.Size = New System.Drawing.Size(155, 20)
        Me.cmbImage.TabIndex = 1
        '
        'lblDiscSideText
        '
        Me.lblDiscSideText.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiscSideText.Location = New System.Drawing.Point(15, 90)
        Me.lblDiscSideText.Name = "lblDiscSideText"
        Me.lblDiscSideText.Size = New System.Drawing.Size(79, 13)
        Me.lblDiscSideText.TabIndex = 8
        Me.lblDiscSideText.Text = "Disc/Side Text"
        '
        'lblImage
        '
        Me.lblImage.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImage.Location = New System.Drawing.Point(15, 56)
        Me.lblImage.Name = "lblImage"
        Me.lblImage.Size = New System.Drawing.Size(79, 13)
        Me.lblImage.TabIndex = 7
        Me.lblImage.Text = "Media Type"
        '
        'frmMaintainMedia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(331, 251)
        Me.Controls.Add(Me.fraMaintainMedia)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnSaveAdd)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMaintainMedia"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmMaintainMedia"
        Me.fraMaintainMedia.ResumeLayout(False)
        Me.fraMaintainMedia.PerformLayout()
        Me.fraDiscSideNum.ResumeLayout(False)
        Me.fraDiscSideNum.PerformLayout()
        Me.fraDiscSideText.ResumeLayout(False)
        Me.fraDiscSideText.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnSaveAdd As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblDiscSideNum As System.Windows.Forms.Label
    Friend WithEvents lblDiscSideText As System.Windows.Forms.Label
    Friend WithEvents lblImage As System.Windows.Forms.Label
    Friend WithEvents cmbImage As System.Windows.Forms.ComboBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents optSide As System.Windows.Forms.RadioButton
    Friend WithEvents optDisc As System.Windows.Forms.RadioButton
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
    Friend WithEvents fraMaintainMedia As QuataBex.JBGroupBox
    Friend WithEvents fraDiscSideText As QuataBex.JBGroupBox
    Friend WithEvents fraDiscSideNum As QuataBex.JBGroupBox
    Friend WithEvents optAlpha As System.Windows.Forms.RadioButton
    Friend WithEvents optNumerical As System.Windows.Forms.RadioButton
End Class
