<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaintainPictureDetails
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
        Me.btnSave = New System.Windows.Forms.Button()
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmsRichTextBox = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.fraMaintainPictureDetails = New QuataBex.JBGroupBox()
        Me.lblNotes = New System.Windows.Forms.Label()
        Me.lblCaption = New System.Windows.Forms.Label()
        Me.rtbNotes = New System.Windows.Forms.RichTextBox()
        Me.txtCaption = New System.Windows.Forms.TextBox()
        Me.fraMaintainPictureDetails.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(210, 409)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(62, 29)
        Me.btnSave.TabIndex = 2
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'cmsRichTextBox
        '
        Me.cmsRichTextBox.Name = "cmsRichTextBox"
        Me.cmsRichTextBox.Size = New System.Drawing.Size(61, 4)
        '
        'fraMaintainPictureDetails
        '
        Me.fraMaintainPictureDetails._BorderColor = System.Drawing.Color.Black
        Me.fraMaintainPictureDetails.Controls.Add(Me.lblNotes)
        Me.fraMaintainPictureDetails.Controls.Add(Me.lblCaption)
        Me.fraMaintainPictureDetails.Controls.Add(Me.rtbNotes)
        Me.fraMaintainPictureDetails.Controls.Add(Me.txtCaption)
        Me.fraMaintainPictureDetails.Location = New System.Drawing.Point(13, 12)
        Me.fraMaintainPictureDetails.Name = "fraMaintainPictureDetails"
        Me.fraMaintainPictureDetails.Size = New System.Drawing.Size(469, 391)
        Me.fraMaintainPictureDetails.TabIndex = 0
        Me.fraMaintainPictureDetails.TabStop = False
        '
        'lblNotes
        '
        Me.lblNotes.Location = New System.Drawing.Point(52, 78)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(93, 24)
        Me.lblNotes.TabIndex = 3
        Me.lblNotes.Text = "Notes"
        '
        'lblCaption
        '
        Me.lblCaption.Location = New System.Drawing.Point(52, 28)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(93, 24)
        Me.lblCaption.TabIndex = 1
        Me.lblCaption.Text = "Caption"
        '
        'rtbNotes
        '
        Me.rtbNotes.Location = New System.Drawing.Point(151, 57)
        Me.rtbNotes.Name = "rtbNotes"
        Me.rtbNotes.Size = New System.Drawing.Size(300, 325)
        Me.rtbNotes.TabIndex = 1
        Me.rtbNotes.Text = ""
        '
        'txtCaption
        '
        Me.txtCaption.Location = New System.Drawing.Point(169, 31)
        Me.txtCaption.Name = "txtCaption"
        Me.txtCaption.Size = New System.Drawing.Size(112, 20)
        Me.txtCaption.TabIndex = 0
        '
        'frmMaintainPictureDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(494, 474)
        Me.Controls.Add(Me.fraMaintainPictureDetails)
        Me.Controls.Add(Me.btnSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMaintainPictureDetails"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add Caption"
        Me.fraMaintainPictureDetails.ResumeLayout(False)
        Me.fraMaintainPictureDetails.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents txtCaption As System.Windows.Forms.TextBox
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
    Friend WithEvents lblNotes As System.Windows.Forms.Label
    Friend WithEvents rtbNotes As System.Windows.Forms.RichTextBox
    Friend WithEvents cmsRichTextBox As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents fraMaintainPictureDetails As QuataBex.JBGroupBox
End Class
