<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewPicture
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
        Me.btnClose = New System.Windows.Forms.Button
        Me.pctViewPicture = New System.Windows.Forms.PictureBox
        Me.btnNextPicture = New System.Windows.Forms.Button
        Me.btnPreviousPicture = New System.Windows.Forms.Button
        Me.lblCaption = New System.Windows.Forms.Label
        Me.rtbNotes = New System.Windows.Forms.RichTextBox
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.pctViewPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnClose.Location = New System.Drawing.Point(192, 346)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(54, 29)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'pctViewPicture
        '
        Me.pctViewPicture.ErrorImage = Nothing
        Me.pctViewPicture.Location = New System.Drawing.Point(12, 16)
        Me.pctViewPicture.Name = "pctViewPicture"
        Me.pctViewPicture.Size = New System.Drawing.Size(409, 325)
        Me.pctViewPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pctViewPicture.TabIndex = 0
        Me.pctViewPicture.TabStop = False
        '
        'btnNextPicture
        '
        Me.btnNextPicture.Location = New System.Drawing.Point(252, 347)
        Me.btnNextPicture.Name = "btnNextPicture"
        Me.btnNextPicture.Size = New System.Drawing.Size(25, 25)
        Me.btnNextPicture.TabIndex = 2
        Me.btnNextPicture.Tag = "ArrowRight"
        Me.btnNextPicture.UseVisualStyleBackColor = True
        '
        'btnPreviousPicture
        '
        Me.btnPreviousPicture.Location = New System.Drawing.Point(161, 346)
        Me.btnPreviousPicture.Name = "btnPreviousPicture"
        Me.btnPreviousPicture.Size = New System.Drawing.Size(25, 25)
        Me.btnPreviousPicture.TabIndex = 3
        Me.btnPreviousPicture.Tag = "ArrowLeft"
        Me.btnPreviousPicture.UseVisualStyleBackColor = True
        '
        'lblCaption
        '
        Me.lblCaption.Location = New System.Drawing.Point(280, 502)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(205, 17)
        Me.lblCaption.TabIndex = 4
        Me.lblCaption.Text = "Label1"
        Me.lblCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rtbNotes
        '
        Me.rtbNotes.AccessibleDescription = "ReadOnly"
        Me.rtbNotes.Location = New System.Drawing.Point(506, 547)
        Me.rtbNotes.Name = "rtbNotes"
        Me.rtbNotes.Size = New System.Drawing.Size(186, 93)
        Me.rtbNotes.TabIndex = 5
        Me.rtbNotes.TabStop = False
        Me.rtbNotes.Tag = ""
        Me.rtbNotes.Text = ""
        '
        'frmViewPicture
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1018, 706)
        Me.Controls.Add(Me.rtbNotes)
        Me.Controls.Add(Me.lblCaption)
        Me.Controls.Add(Me.btnPreviousPicture)
        Me.Controls.Add(Me.btnNextPicture)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.pctViewPicture)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(220, 280)
        Me.Name = "frmViewPicture"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmViewPicture"
        CType(Me.pctViewPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pctViewPicture As System.Windows.Forms.PictureBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnNextPicture As System.Windows.Forms.Button
    Friend WithEvents btnPreviousPicture As System.Windows.Forms.Button
    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents rtbNotes As System.Windows.Forms.RichTextBox
    Friend WithEvents ttp As System.Windows.Forms.ToolTip

End Class
