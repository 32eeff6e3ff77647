<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaintainMediaType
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
        Me.cdgMaintainMediaType = New System.Windows.Forms.ColorDialog
        Me.dlgOpenPicture = New System.Windows.Forms.OpenFileDialog
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        Me.fraMaintainMediaType = New QuataBex.JBGroupBox
        Me.btnIconAdd = New System.Windows.Forms.Button
        Me.pctDiscographyHighlight = New System.Windows.Forms.PictureBox
        Me.lblDiscographyHighlight = New System.Windows.Forms.Label
        Me.lblIcon = New System.Windows.Forms.Label
        Me.pctIcon = New System.Windows.Forms.PictureBox
        Me.lblName = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.btnIconRemove = New System.Windows.Forms.Button
        Me.fraMaintainMediaType.SuspendLayout()
        CType(Me.pctDiscographyHighlight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(143, 367)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(62, 29)
        Me.btnSave.TabIndex = 2
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnSaveAdd
        '
        Me.btnSaveAdd.Location = New System.Drawing.Point(211, 367)
        Me.btnSaveAdd.Name = "btnSaveAdd"
        Me.btnSaveAdd.Size = New System.Drawing.Size(98, 29)
        Me.btnSaveAdd.TabIndex = 3
        Me.btnSaveAdd.Text = "Save &+"
        Me.btnSaveAdd.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(315, 367)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(79, 29)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'dlgOpenPicture
        '
        Me.dlgOpenPicture.FileName = "OpenFileDialog1"
        '
        'fraMaintainMediaType
        '
        Me.fraMaintainMediaType._BorderColor = System.Drawing.Color.Black
        Me.fraMaintainMediaType.Controls.Add(Me.btnIconRemove)
        Me.fraMaintainMediaType.Controls.Add(Me.btnIconAdd)
        Me.fraMaintainMediaType.Controls.Add(Me.pctDiscographyHighlight)
        Me.fraMaintainMediaType.Controls.Add(Me.lblDiscographyHighlight)
        Me.fraMaintainMediaType.Controls.Add(Me.lblIcon)
        Me.fraMaintainMediaType.Controls.Add(Me.pctIcon)
        Me.fraMaintainMediaType.Controls.Add(Me.lblName)
        Me.fraMaintainMediaType.Controls.Add(Me.txtName)
        Me.fraMaintainMediaType.Location = New System.Drawing.Point(12, 12)
        Me.fraMaintainMediaType.Name = "fraMaintainMediaType"
        Me.fraMaintainMediaType.Size = New System.Drawing.Size(543, 349)
        Me.fraMaintainMediaType.TabIndex = 0
        Me.fraMaintainMediaType.TabStop = False
        '
        'btnIconAdd
        '
        Me.btnIconAdd.Location = New System.Drawing.Point(228, 140)
        Me.btnIconAdd.Name = "btnIconAdd"
        Me.btnIconAdd.Size = New System.Drawing.Size(56, 27)
        Me.btnIconAdd.TabIndex = 1
        Me.btnIconAdd.Text = "&Add"
        Me.btnIconAdd.UseVisualStyleBackColor = True
        '
        'pctDiscographyHighlight
        '
        Me.pctDiscographyHighlight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctDiscographyHighlight.Location = New System.Drawing.Point(162, 94)
        Me.pctDiscographyHighlight.Name = "pctDiscographyHighlight"
        Me.pctDiscographyHighlight.Size = New System.Drawing.Size(31, 26)
        Me.pctDiscographyHighlight.TabIndex = 25
        Me.pctDiscographyHighlight.TabStop = False
        Me.pctDiscographyHighlight.Tag = "BorderSq"
        '
        'lblDiscographyHighlight
        '
        Me.lblDiscographyHighlight.Location = New System.Drawing.Point(20, 99)
        Me.lblDiscographyHighlight.Name = "lblDiscographyHighlight"
        Me.lblDiscographyHighlight.Size = New System.Drawing.Size(79, 13)
        Me.lblDiscographyHighlight.TabIndex = 6
        Me.lblDiscographyHighlight.Text = "Discography Highlight"
        '
        'lblIcon
        '
        Me.lblIcon.Location = New System.Drawing.Point(37, 147)
        Me.lblIcon.Name = "lblIcon"
        Me.lblIcon.Size = New System.Drawing.Size(79, 13)
        Me.lblIcon.TabIndex = 5
        Me.lblIcon.Text = "Icon"
        '
        'pctIcon
        '
        Me.pctIcon.Location = New System.Drawing.Point(164, 140)
        Me.pctIcon.Name = "pctIcon"
        Me.pctIcon.Size = New System.Drawing.Size(46, 48)
        Me.pctIcon.TabIndex = 4
        Me.pctIcon.TabStop = False
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(20, 17)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(79, 13)
        Me.lblName.TabIndex = 3
        Me.lblName.Text = "Name"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(164, 14)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(254, 20)
        Me.txtName.TabIndex = 0
        '
        'btnIconRemove
        '
        Me.btnIconRemove.Location = New System.Drawing.Point(228, 182)
        Me.btnIconRemove.Name = "btnIconRemove"
        Me.btnIconRemove.Size = New System.Drawing.Size(56, 27)
        Me.btnIconRemove.TabIndex = 26
        Me.btnIconRemove.Text = "&Remove"
        Me.btnIconRemove.UseVisualStyleBackColor = True
        '
        'frmMaintainMediaType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(567, 412)
        Me.Controls.Add(Me.fraMaintainMediaType)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnSaveAdd)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMaintainMediaType"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Maintain Media Type"
        Me.fraMaintainMediaType.ResumeLayout(False)
        Me.fraMaintainMediaType.PerformLayout()
        CType(Me.pctDiscographyHighlight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fraMaintainMediaType As JBGroupBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnSaveAdd As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblDiscographyHighlight As System.Windows.Forms.Label
    Friend WithEvents lblIcon As System.Windows.Forms.Label
    Friend WithEvents pctIcon As System.Windows.Forms.PictureBox
    Friend WithEvents btnIconAdd As System.Windows.Forms.Button
    Friend WithEvents pctDiscographyHighlight As System.Windows.Forms.PictureBox
    Friend WithEvents cdgMaintainMediaType As System.Windows.Forms.ColorDialog
    Friend WithEvents dlgOpenPicture As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
    Friend WithEvents btnIconRemove As System.Windows.Forms.Button
End Class
