<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaintainPicture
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
        Me.pctNext = New System.Windows.Forms.PictureBox()
        Me.pctPrevious = New System.Windows.Forms.PictureBox()
        Me.lblX = New System.Windows.Forms.Label()
        Me.cmbNoOfPicturesWide = New System.Windows.Forms.ComboBox()
        Me.CmbNoOfPicturesHigh = New System.Windows.Forms.ComboBox()
        Me.lblNumber9 = New System.Windows.Forms.Label()
        Me.lblNumber2 = New System.Windows.Forms.Label()
        Me.lblNumber3 = New System.Windows.Forms.Label()
        Me.lblNumber6 = New System.Windows.Forms.Label()
        Me.lblNumber7 = New System.Windows.Forms.Label()
        Me.lblNumber8 = New System.Windows.Forms.Label()
        Me.lblNumber5 = New System.Windows.Forms.Label()
        Me.lblNumber4 = New System.Windows.Forms.Label()
        Me.lblNumber1 = New System.Windows.Forms.Label()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.mnuMaintainPicture = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileAddPicture = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.dlgOpenPicture = New System.Windows.Forms.OpenFileDialog()
        Me.cmsMaintainPicture = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        Me.fraMaintainPicture = New QuataBex.JBGroupBox()
        CType(Me.pctNext, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctPrevious, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuMaintainPicture.SuspendLayout()
        Me.fraMaintainPicture.SuspendLayout()
        Me.SuspendLayout()
        '
        'pctNext
        '
        Me.pctNext.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pctNext.Location = New System.Drawing.Point(288, 35)
        Me.pctNext.Name = "pctNext"
        Me.pctNext.Size = New System.Drawing.Size(15, 15)
        Me.pctNext.TabIndex = 34
        Me.pctNext.TabStop = False
        Me.pctNext.Tag = "Navigation"
        '
        'pctPrevious
        '
        Me.pctPrevious.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pctPrevious.Location = New System.Drawing.Point(41, 35)
        Me.pctPrevious.Name = "pctPrevious"
        Me.pctPrevious.Size = New System.Drawing.Size(15, 15)
        Me.pctPrevious.TabIndex = 33
        Me.pctPrevious.TabStop = False
        Me.pctPrevious.Tag = "Navigation"
        '
        'lblX
        '
        Me.lblX.Location = New System.Drawing.Point(442, 53)
        Me.lblX.Name = "lblX"
        Me.lblX.Size = New System.Drawing.Size(20, 15)
        Me.lblX.TabIndex = 32
        Me.lblX.Text = "x"
        Me.lblX.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbNoOfPicturesWide
        '
        Me.cmbNoOfPicturesWide.FormattingEnabled = True
        Me.cmbNoOfPicturesWide.Location = New System.Drawing.Point(337, 37)
        Me.cmbNoOfPicturesWide.Name = "cmbNoOfPicturesWide"
        Me.cmbNoOfPicturesWide.Size = New System.Drawing.Size(99, 21)
        Me.cmbNoOfPicturesWide.TabIndex = 1
        '
        'CmbNoOfPicturesHigh
        '
        Me.CmbNoOfPicturesHigh.FormattingEnabled = True
        Me.CmbNoOfPicturesHigh.Location = New System.Drawing.Point(337, 64)
        Me.CmbNoOfPicturesHigh.Name = "CmbNoOfPicturesHigh"
        Me.CmbNoOfPicturesHigh.Size = New System.Drawing.Size(99, 21)
        Me.CmbNoOfPicturesHigh.TabIndex = 2
        '
        'lblNumber9
        '
        Me.lblNumber9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNumber9.Location = New System.Drawing.Point(262, 37)
        Me.lblNumber9.Name = "lblNumber9"
        Me.lblNumber9.Size = New System.Drawing.Size(20, 15)
        Me.lblNumber9.TabIndex = 27
        Me.lblNumber9.Tag = "9"
        Me.lblNumber9.Text = "9"
        Me.lblNumber9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNumber2
        '
        Me.lblNumber2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNumber2.Location = New System.Drawing.Point(87, 37)
        Me.lblNumber2.Name = "lblNumber2"
        Me.lblNumber2.Size = New System.Drawing.Size(20, 15)
        Me.lblNumber2.TabIndex = 26
        Me.lblNumber2.Tag = "2"
        Me.lblNumber2.Text = "2"
        Me.lblNumber2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNumber3
        '
        Me.lblNumber3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNumber3.Location = New System.Drawing.Point(112, 37)
        Me.lblNumber3.Name = "lblNumber3"
        Me.lblNumber3.Size = New System.Drawing.Size(20, 15)
        Me.lblNumber3.TabIndex = 25
        Me.lblNumber3.Tag = "3"
        Me.lblNumber3.Text = "3"
        Me.lblNumber3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNumber6
        '
        Me.lblNumber6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNumber6.Location = New System.Drawing.Point(187, 37)
        Me.lblNumber6.Name = "lblNumber6"
        Me.lblNumber6.Size = New System.Drawing.Size(20, 15)
        Me.lblNumber6.TabIndex = 24
        Me.lblNumber6.Tag = "6"
        Me.lblNumber6.Text = "6"
        Me.lblNumber6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNumber7
        '
        Me.lblNumber7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNumber7.Location = New System.Drawing.Point(212, 37)
        Me.lblNumber7.Name = "lblNumber7"
        Me.lblNumber7.Size = New System.Drawing.Size(20, 15)
        Me.lblNumber7.TabIndex = 23
        Me.lblNumber7.Tag = "7"
        Me.lblNumber7.Text = "7"
        Me.lblNumber7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNumber8
        '
        Me.lblNumber8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNumber8.Location = New System.Drawing.Point(237, 37)
        Me.lblNumber8.Name = "lblNumber8"
        Me.lblNumber8.Size = New System.Drawing.Size(20, 15)
        Me.lblNumber8.TabIndex = 22
        Me.lblNumber8.Tag = "8"
        Me.lblNumber8.Text = "8"
        Me.lblNumber8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNumber5
        '
        Me.lblNumber5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNumber5.Location = New System.Drawing.Point(162, 37)
        Me.lblNumber5.Name = "lblNumber5"
        Me.lblNumber5.Size = New System.Drawing.Size(20, 15)
        Me.lblNumber5.TabIndex = 21
        Me.lblNumber5.Tag = "5"
        Me.lblNumber5.Text = "5"
        Me.lblNumber5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNumber4
        '
        Me.lblNumber4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNumber4.Location = New System.Drawing.Point(137, 37)
        Me.lblNumber4.Name = "lblNumber4"
        Me.lblNumber4.Size = New System.Drawing.Size(20, 15)
        Me.lblNumber4.TabIndex = 20
        Me.lblNumber4.Tag = "4"
        Me.lblNumber4.Text = "4"
        Me.lblNumber4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNumber1
        '
        Me.lblNumber1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNumber1.Location = New System.Drawing.Point(62, 37)
        Me.lblNumber1.Name = "lblNumber1"
        Me.lblNumber1.Size = New System.Drawing.Size(20, 15)
        Me.lblNumber1.TabIndex = 19
        Me.lblNumber1.Tag = "1"
        Me.lblNumber1.Text = "1"
        Me.lblNumber1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(366, 438)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(75, 23)
        Me.btnExit.TabIndex = 0
        Me.btnExit.Text = "&Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'mnuMaintainPicture
        '
        Me.mnuMaintainPicture.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile})
        Me.mnuMaintainPicture.Location = New System.Drawing.Point(0, 0)
        Me.mnuMaintainPicture.Name = "mnuMaintainPicture"
        Me.mnuMaintainPicture.Size = New System.Drawing.Size(703, 24)
        Me.mnuMaintainPicture.TabIndex = 3
        Me.mnuMaintainPicture.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileAddPicture, Me.mnuFileExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "File"
        '
        'mnuFileAddPicture
        '
        Me.mnuFileAddPicture.Name = "mnuFileAddPicture"
        Me.mnuFileAddPicture.Size = New System.Drawing.Size(136, 22)
        Me.mnuFileAddPicture.Text = "&Add Picture"
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Name = "mnuFileExit"
        Me.mnuFileExit.Size = New System.Drawing.Size(136, 22)
        Me.mnuFileExit.Text = "&Exit"
        '
        'dlgOpenPicture
        '
        Me.dlgOpenPicture.FileName = "OpenFileDialog1"
        '
        'cmsMaintainPicture
        '
        Me.cmsMaintainPicture.Name = "cmsMaintainPicture"
        Me.cmsMaintainPicture.Size = New System.Drawing.Size(61, 4)
        '
        'fraMaintainPicture
        '
        Me.fraMaintainPicture._BorderColor = System.Drawing.Color.Black
        Me.fraMaintainPicture.Controls.Add(Me.pctNext)
        Me.fraMaintainPicture.Controls.Add(Me.cmbNoOfPicturesWide)
        Me.fraMaintainPicture.Controls.Add(Me.pctPrevious)
        Me.fraMaintainPicture.Controls.Add(Me.lblNumber1)
        Me.fraMaintainPicture.Controls.Add(Me.lblX)
        Me.fraMaintainPicture.Controls.Add(Me.lblNumber4)
        Me.fraMaintainPicture.Controls.Add(Me.lblNumber5)
        Me.fraMaintainPicture.Controls.Add(Me.CmbNoOfPicturesHigh)
        Me.fraMaintainPicture.Controls.Add(Me.lblNumber8)
        Me.fraMaintainPicture.Controls.Add(Me.lblNumber9)
        Me.fraMaintainPicture.Controls.Add(Me.lblNumber7)
        Me.fraMaintainPicture.Controls.Add(Me.lblNumber2)
        Me.fraMaintainPicture.Controls.Add(Me.lblNumber6)
        Me.fraMaintainPicture.Controls.Add(Me.lblNumber3)
        Me.fraMaintainPicture.Location = New System.Drawing.Point(12, 27)
        Me.fraMaintainPicture.Name = "fraMaintainPicture"
        Me.fraMaintainPicture.Size = New System.Drawing.Size(668, 405)
        Me.fraMaintainPicture.TabIndex = 4
        Me.fraMaintainPicture.TabStop = False
        '
        'frmMaintainPicture
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(703, 473)
        Me.Controls.Add(Me.fraMaintainPicture)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.mnuMaintainPicture)
        Me.MainMenuStrip = Me.mnuMaintainPicture
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMaintainPicture"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmMaintainPicture"
        CType(Me.pctNext, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctPrevious, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuMaintainPicture.ResumeLayout(False)
        Me.mnuMaintainPicture.PerformLayout()
        Me.fraMaintainPicture.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents lblNumber9 As System.Windows.Forms.Label
    Friend WithEvents lblNumber2 As System.Windows.Forms.Label
    Friend WithEvents lblNumber3 As System.Windows.Forms.Label
    Friend WithEvents lblNumber6 As System.Windows.Forms.Label
    Friend WithEvents lblNumber7 As System.Windows.Forms.Label
    Friend WithEvents lblNumber8 As System.Windows.Forms.Label
    Friend WithEvents lblNumber5 As System.Windows.Forms.Label
    Friend WithEvents lblNumber4 As System.Windows.Forms.Label
    Friend WithEvents lblNumber1 As System.Windows.Forms.Label
    Friend WithEvents mnuMaintainPicture As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileAddPicture As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dlgOpenPicture As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmsMaintainPicture As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmbNoOfPicturesWide As System.Windows.Forms.ComboBox
    Friend WithEvents CmbNoOfPicturesHigh As System.Windows.Forms.ComboBox
    Friend WithEvents lblX As System.Windows.Forms.Label
    Friend WithEvents pctPrevious As System.Windows.Forms.PictureBox
    Friend WithEvents pctNext As System.Windows.Forms.PictureBox
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
    Friend WithEvents mnuFileExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents fraMaintainPicture As QuataBex.JBGroupBox
End Class
