<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaintainCatalogue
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
        Me.btnOpenCatalogue = New System.Windows.Forms.Button()
        Me.btnNewCatalogue = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.lblNoCatalogue = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnOpenCatalogue
        '
        Me.btnOpenCatalogue.Location = New System.Drawing.Point(117, 142)
        Me.btnOpenCatalogue.Name = "btnOpenCatalogue"
        Me.btnOpenCatalogue.Size = New System.Drawing.Size(100, 33)
        Me.btnOpenCatalogue.TabIndex = 1
        Me.btnOpenCatalogue.Text = "&Open Catalogue"
        Me.btnOpenCatalogue.UseVisualStyleBackColor = True
        '
        'btnNewCatalogue
        '
        Me.btnNewCatalogue.Location = New System.Drawing.Point(12, 142)
        Me.btnNewCatalogue.Name = "btnNewCatalogue"
        Me.btnNewCatalogue.Size = New System.Drawing.Size(99, 32)
        Me.btnNewCatalogue.TabIndex = 0
        Me.btnNewCatalogue.Text = "&New Catalogue"
        Me.btnNewCatalogue.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(231, 141)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(116, 33)
        Me.btnExit.TabIndex = 2
        Me.btnExit.Text = "&Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'lblNoCatalogue
        '
        Me.lblNoCatalogue.AutoSize = True
        Me.lblNoCatalogue.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoCatalogue.Location = New System.Drawing.Point(9, 41)
        Me.lblNoCatalogue.Name = "lblNoCatalogue"
        Me.lblNoCatalogue.Size = New System.Drawing.Size(84, 16)
        Me.lblNoCatalogue.TabIndex = 3
        Me.lblNoCatalogue.Text = "No Catalogue"
        '
        'frmMaintainCatalogue
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(478, 184)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblNoCatalogue)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnNewCatalogue)
        Me.Controls.Add(Me.btnOpenCatalogue)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMaintainCatalogue"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmMaintainCatalogue"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOpenCatalogue As System.Windows.Forms.Button
    Friend WithEvents btnNewCatalogue As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents lblNoCatalogue As System.Windows.Forms.Label
End Class
