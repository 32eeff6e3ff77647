<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaintainArtistType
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
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnSaveAdd = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.fraMaintainArtistType = New JBGroupBox()
        Me.cmbSortnameFormatting = New System.Windows.Forms.ComboBox()
        Me.lblArtistType = New System.Windows.Forms.Label()
        Me.lblFormatting = New System.Windows.Forms.Label()
        Me.txtArtistType = New System.Windows.Forms.TextBox()
        Me.lblDefault = New System.Windows.Forms.Label()
        Me.chkDefault = New System.Windows.Forms.CheckBox()
        Me.fraMaintainArtistType.SuspendLayout
        Me.SuspendLayout
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnSave.Location = New System.Drawing.Point(30, 118)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(62, 29)
        Me.btnSave.TabIndex = 3
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = true
        '
        'btnSaveAdd
        '
        Me.btnSaveAdd.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnSaveAdd.Location = New System.Drawing.Point(98, 118)
        Me.btnSaveAdd.Name = "btnSaveAdd"
        Me.btnSaveAdd.Size = New System.Drawing.Size(98, 29)
        Me.btnSaveAdd.TabIndex = 4
        Me.btnSaveAdd.Text = "Save &+"
        Me.btnSaveAdd.UseVisualStyleBackColor = true
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnCancel.Location = New System.Drawing.Point(202, 118)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(79, 29)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = true
        '
        'fraMaintainArtistType
        '
        Me.fraMaintainArtistType._BorderColor = System.Drawing.Color.Black
        Me.fraMaintainArtistType.Controls.Add(Me.cmbSortnameFormatting)
        Me.fraMaintainArtistType.Controls.Add(Me.lblArtistType)
        Me.fraMaintainArtistType.Controls.Add(Me.lblFormatting)
        Me.fraMaintainArtistType.Controls.Add(Me.txtArtistType)
        Me.fraMaintainArtistType.Controls.Add(Me.lblDefault)
        Me.fraMaintainArtistType.Controls.Add(Me.chkDefault)
        Me.fraMaintainArtistType.Location = New System.Drawing.Point(15, 21)
        Me.fraMaintainArtistType.Name = "fraMaintainArtistType"
        Me.fraMaintainArtistType.Size = New System.Drawing.Size(295, 91)
        Me.fraMaintainArtistType.TabIndex = 8
        Me.fraMaintainArtistType.TabStop = false
        '
        'cmbSortnameFormatting
        '
        Me.cmbSortnameFormatting.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cmbSortnameFormatting.FormattingEnabled = true
        Me.cmbSortnameFormatting.Location = New System.Drawing.Point(149, 64)
        Me.cmbSortnameFormatting.Name = "cmbSortnameFormatting"
        Me.cmbSortnameFormatting.Size = New System.Drawing.Size(108, 22)
        Me.cmbSortnameFormatting.TabIndex = 2
        '
        'lblArtistType
        '
        Me.lblArtistType.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblArtistType.Location = New System.Drawing.Point(6, 16)
        Me.lblArtistType.Name = "lblArtistType"
        Me.lblArtistType.Size = New System.Drawing.Size(79, 13)
        Me.lblArtistType.TabIndex = 0
        Me.lblArtistType.Text = "Artist Type"
        '
        'lblFormatting
        '
        Me.lblFormatting.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblFormatting.Location = New System.Drawing.Point(6, 67)
        Me.lblFormatting.Name = "lblFormatting"
        Me.lblFormatting.Size = New System.Drawing.Size(79, 13)
        Me.lblFormatting.TabIndex = 6
        Me.lblFormatting.Text = "Formatting"
        '
        'txtArtistType
        '
        Me.txtArtistType.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtArtistType.Location = New System.Drawing.Point(150, 12)
        Me.txtArtistType.Name = "txtArtistType"
        Me.txtArtistType.Size = New System.Drawing.Size(107, 20)
        Me.txtArtistType.TabIndex = 0
        '
        'lblDefault
        '
        Me.lblDefault.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblDefault.Location = New System.Drawing.Point(6, 45)
        Me.lblDefault.Name = "lblDefault"
        Me.lblDefault.Size = New System.Drawing.Size(79, 13)
        Me.lblDefault.TabIndex = 5
        Me.lblDefault.Text = "Default"
        '
        'chkDefault
        '
        Me.chkDefault.AutoSize = true
        Me.chkDefault.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.chkDefault.Location = New System.Drawing.Point(200, 45)
        Me.chkDefault.Name = "chkDefault"
        Me.chkDefault.Size = New System.Drawing.Size(15, 14)
        Me.chkDefault.TabIndex = 1
        Me.chkDefault.UseVisualStyleBackColor = true
        '
        'frmMaintainArtistType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 14!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(322, 154)
        Me.Controls.Add(Me.fraMaintainArtistType)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnSaveAdd)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frmMaintainArtistType"
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmMaintainArtistType"
        Me.fraMaintainArtistType.ResumeLayout(false)
        Me.fraMaintainArtistType.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents lblFormatting As System.Windows.Forms.Label
    Friend WithEvents lblDefault As System.Windows.Forms.Label
    Friend WithEvents chkDefault As System.Windows.Forms.CheckBox
    Friend WithEvents lblArtistType As System.Windows.Forms.Label
    Friend WithEvents txtArtistType As System.Windows.Forms.TextBox
    Friend WithEvents cmbSortnameFormatting As System.Windows.Forms.ComboBox
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnSaveAdd As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents fraMaintainArtistType As JBGroupBox
End Class
