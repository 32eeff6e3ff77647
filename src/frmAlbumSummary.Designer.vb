<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlbumSummary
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.fraAlbumSummary = New QuataBex.JBGroupBox()
        Me.tabDiscs = New System.Windows.Forms.TabControl()
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmsAlbumSummary = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.dgvAlbumData = New System.Windows.Forms.DataGridView()
        Me.pctAlbum = New System.Windows.Forms.PictureBox()
        Me.txtAlbumName = New System.Windows.Forms.TextBox()
        Me.lblTemp = New System.Windows.Forms.Label()
        Me.fraAlbumSummary.SuspendLayout()
        CType(Me.dgvAlbumData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctAlbum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnExit
        '
        Me.btnExit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.Location = New System.Drawing.Point(463, 651)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(62, 29)
        Me.btnExit.TabIndex = 0
        Me.btnExit.Text = "&Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'fraAlbumSummary
        '
        Me.fraAlbumSummary._BorderColor = System.Drawing.Color.Black
        Me.fraAlbumSummary.Controls.Add(Me.lblTemp)
        Me.fraAlbumSummary.Controls.Add(Me.dgvAlbumData)
        Me.fraAlbumSummary.Controls.Add(Me.pctAlbum)
        Me.fraAlbumSummary.Controls.Add(Me.txtAlbumName)
        Me.fraAlbumSummary.Controls.Add(Me.tabDiscs)
        Me.fraAlbumSummary.Location = New System.Drawing.Point(25, 12)
        Me.fraAlbumSummary.Name = "fraAlbumSummary"
        Me.fraAlbumSummary.Size = New System.Drawing.Size(917, 578)
        Me.fraAlbumSummary.TabIndex = 20
        Me.fraAlbumSummary.TabStop = False
        '
        'tabDiscs
        '
        Me.tabDiscs.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDiscs.Location = New System.Drawing.Point(22, 225)
        Me.tabDiscs.Name = "tabDiscs"
        Me.tabDiscs.SelectedIndex = 0
        Me.tabDiscs.Size = New System.Drawing.Size(788, 347)
        Me.tabDiscs.TabIndex = 5
        Me.tabDiscs.TabStop = False
        '
        'cmsAlbumSummary
        '
        Me.cmsAlbumSummary.Name = "cmsMaintainDisc"
        Me.cmsAlbumSummary.Size = New System.Drawing.Size(61, 4)
        '
        'dgvAlbumData
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAlbumData.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvAlbumData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAlbumData.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvAlbumData.Location = New System.Drawing.Point(122, 53)
        Me.dgvAlbumData.Name = "dgvAlbumData"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAlbumData.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvAlbumData.Size = New System.Drawing.Size(660, 80)
        Me.dgvAlbumData.TabIndex = 73
        Me.dgvAlbumData.TabStop = False
        '
        'pctAlbum
        '
        Me.pctAlbum.ErrorImage = Nothing
        Me.pctAlbum.Location = New System.Drawing.Point(6, 43)
        Me.pctAlbum.Name = "pctAlbum"
        Me.pctAlbum.Size = New System.Drawing.Size(98, 90)
        Me.pctAlbum.TabIndex = 72
        Me.pctAlbum.TabStop = False
        '
        'txtAlbumName
        '
        Me.txtAlbumName.AccessibleDescription = "ReadOnly"
        Me.txtAlbumName.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtAlbumName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAlbumName.Location = New System.Drawing.Point(3, 16)
        Me.txtAlbumName.Margin = New System.Windows.Forms.Padding(7, 3, 7, 3)
        Me.txtAlbumName.Multiline = True
        Me.txtAlbumName.Name = "txtAlbumName"
        Me.txtAlbumName.Size = New System.Drawing.Size(911, 21)
        Me.txtAlbumName.TabIndex = 71
        Me.txtAlbumName.TabStop = False
        Me.txtAlbumName.Tag = ""
        '
        'lblTemp
        '
        Me.lblTemp.AutoSize = True
        Me.lblTemp.Location = New System.Drawing.Point(804, 109)
        Me.lblTemp.Name = "lblTemp"
        Me.lblTemp.Size = New System.Drawing.Size(0, 13)
        Me.lblTemp.TabIndex = 21
        '
        'frmAlbumSummary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(970, 723)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.fraAlbumSummary)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAlbumSummary"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmAlbumSummary"
        Me.fraAlbumSummary.ResumeLayout(False)
        Me.fraAlbumSummary.PerformLayout()
        CType(Me.dgvAlbumData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctAlbum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fraAlbumSummary As JBGroupBox
    Friend WithEvents tabDiscs As System.Windows.Forms.TabControl
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
    Friend WithEvents cmsAlbumSummary As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents dgvAlbumData As System.Windows.Forms.DataGridView
    Friend WithEvents pctAlbum As System.Windows.Forms.PictureBox
    Friend WithEvents txtAlbumName As System.Windows.Forms.TextBox
    Private WithEvents lblTemp As System.Windows.Forms.Label
End Class
