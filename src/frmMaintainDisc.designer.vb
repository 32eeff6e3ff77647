<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaintainDisc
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
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnAddDisc = New System.Windows.Forms.Button
        Me.btnRemoveDisc = New System.Windows.Forms.Button
        Me.cmsMaintainDisc = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnCancel = New System.Windows.Forms.Button
        Me.cmsDgvTracks = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.fraMaintainDisc = New QuataBex.JBGroupBox
        Me.btnImportLengthsFromCD = New System.Windows.Forms.Button
        Me.btnAddTrackBonusText = New System.Windows.Forms.Button
        Me.btnAddTrackText = New System.Windows.Forms.Button
        Me.btnAddSong = New System.Windows.Forms.Button
        Me.lblTemp = New System.Windows.Forms.Label
        Me.tabDiscs = New System.Windows.Forms.TabControl
        Me.txtArtist = New System.Windows.Forms.TextBox
        Me.btnAddTrack = New System.Windows.Forms.Button
        Me.txtAlbum = New System.Windows.Forms.TextBox
        Me.btnRemove = New System.Windows.Forms.Button
        Me.pctAlbum = New System.Windows.Forms.PictureBox
        Me.btnMoveTrackDown = New System.Windows.Forms.Button
        Me.btnAutoNumber = New System.Windows.Forms.Button
        Me.btnMoveTrackUp = New System.Windows.Forms.Button
        Me.dlgOpenPicture = New System.Windows.Forms.OpenFileDialog
        Me.btnDiscArt = New System.Windows.Forms.Button
        Me.cmspctAlbumRightClick = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.fraMaintainDisc.SuspendLayout()
        CType(Me.pctAlbum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(364, 598)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(62, 29)
        Me.btnSave.TabIndex = 14
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnAddDisc
        '
        Me.btnAddDisc.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddDisc.Location = New System.Drawing.Point(213, 598)
        Me.btnAddDisc.Name = "btnAddDisc"
        Me.btnAddDisc.Size = New System.Drawing.Size(62, 29)
        Me.btnAddDisc.TabIndex = 12
        Me.btnAddDisc.Text = "Disc +"
        Me.btnAddDisc.UseVisualStyleBackColor = True
        '
        'btnRemoveDisc
        '
        Me.btnRemoveDisc.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemoveDisc.Location = New System.Drawing.Point(281, 598)
        Me.btnRemoveDisc.Name = "btnRemoveDisc"
        Me.btnRemoveDisc.Size = New System.Drawing.Size(62, 29)
        Me.btnRemoveDisc.TabIndex = 13
        Me.btnRemoveDisc.Text = "Disc -"
        Me.btnRemoveDisc.UseVisualStyleBackColor = True
        '
        'cmsMaintainDisc
        '
        Me.cmsMaintainDisc.Name = "cmsMaintainDisc"
        Me.cmsMaintainDisc.Size = New System.Drawing.Size(61, 4)
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(432, 598)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(62, 29)
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'cmsDgvTracks
        '
        Me.cmsDgvTracks.Name = "cmsDgvComposers"
        Me.cmsDgvTracks.Size = New System.Drawing.Size(61, 4)
        '
        'fraMaintainDisc
        '
        Me.fraMaintainDisc._BorderColor = System.Drawing.Color.Black
        Me.fraMaintainDisc.Controls.Add(Me.btnImportLengthsFromCD)
        Me.fraMaintainDisc.Controls.Add(Me.btnAddTrackBonusText)
        Me.fraMaintainDisc.Controls.Add(Me.btnAddTrackText)
        Me.fraMaintainDisc.Controls.Add(Me.btnAddSong)
        Me.fraMaintainDisc.Controls.Add(Me.lblTemp)
        Me.fraMaintainDisc.Controls.Add(Me.tabDiscs)
        Me.fraMaintainDisc.Controls.Add(Me.txtArtist)
        Me.fraMaintainDisc.Controls.Add(Me.btnAddTrack)
        Me.fraMaintainDisc.Controls.Add(Me.txtAlbum)
        Me.fraMaintainDisc.Controls.Add(Me.btnRemove)
        Me.fraMaintainDisc.Controls.Add(Me.pctAlbum)
        Me.fraMaintainDisc.Controls.Add(Me.btnMoveTrackDown)
        Me.fraMaintainDisc.Controls.Add(Me.btnAutoNumber)
        Me.fraMaintainDisc.Controls.Add(Me.btnMoveTrackUp)
        Me.fraMaintainDisc.Location = New System.Drawing.Point(12, 14)
        Me.fraMaintainDisc.Name = "fraMaintainDisc"
        Me.fraMaintainDisc.Size = New System.Drawing.Size(994, 578)
        Me.fraMaintainDisc.TabIndex = 13
        Me.fraMaintainDisc.TabStop = False
        '
        'btnImportLengthsFromCD
        '
        Me.btnImportLengthsFromCD.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImportLengthsFromCD.Location = New System.Drawing.Point(754, 515)
        Me.btnImportLengthsFromCD.Name = "btnImportLengthsFromCD"
        Me.btnImportLengthsFromCD.Size = New System.Drawing.Size(33, 30)
        Me.btnImportLengthsFromCD.TabIndex = 11
        Me.btnImportLengthsFromCD.Tag = "ImportLengths"
        Me.btnImportLengthsFromCD.UseVisualStyleBackColor = True
        '
        'btnAddTrackBonusText
        '
        Me.btnAddTrackBonusText.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddTrackBonusText.Location = New System.Drawing.Point(754, 334)
        Me.btnAddTrackBonusText.Name = "btnAddTrackBonusText"
        Me.btnAddTrackBonusText.Size = New System.Drawing.Size(33, 30)
        Me.btnAddTrackBonusText.TabIndex = 6
        Me.btnAddTrackBonusText.Tag = "TrackBonusTextAdd"
        Me.btnAddTrackBonusText.UseVisualStyleBackColor = True
        '
        'btnAddTrackText
        '
        Me.btnAddTrackText.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddTrackText.Location = New System.Drawing.Point(754, 298)
        Me.btnAddTrackText.Name = "btnAddTrackText"
        Me.btnAddTrackText.Size = New System.Drawing.Size(33, 30)
        Me.btnAddTrackText.TabIndex = 5
        Me.btnAddTrackText.Tag = "TrackTextAdd"
        Me.btnAddTrackText.UseVisualStyleBackColor = True
        '
        'btnAddSong
        '
        Me.btnAddSong.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddSong.Location = New System.Drawing.Point(754, 226)
        Me.btnAddSong.Name = "btnAddSong"
        Me.btnAddSong.Size = New System.Drawing.Size(33, 30)
        Me.btnAddSong.TabIndex = 3
        Me.btnAddSong.Tag = "SongAdd"
        Me.btnAddSong.UseVisualStyleBackColor = True
        '
        'lblTemp
        '
        Me.lblTemp.AutoSize = True
        Me.lblTemp.Location = New System.Drawing.Point(55, 83)
        Me.lblTemp.Name = "lblTemp"
        Me.lblTemp.Size = New System.Drawing.Size(0, 14)
        Me.lblTemp.TabIndex = 11
        '
        'tabDiscs
        '
        Me.tabDiscs.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDiscs.Location = New System.Drawing.Point(22, 83)
        Me.tabDiscs.Name = "tabDiscs"
        Me.tabDiscs.SelectedIndex = 0
        Me.tabDiscs.Size = New System.Drawing.Size(712, 480)
        Me.tabDiscs.TabIndex = 0
        '
        'txtArtist
        '
        Me.txtArtist.AccessibleDescription = "ReadOnly"
        Me.txtArtist.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtArtist.Location = New System.Drawing.Point(157, 46)
        Me.txtArtist.Multiline = True
        Me.txtArtist.Name = "txtArtist"
        Me.txtArtist.Size = New System.Drawing.Size(442, 21)
        Me.txtArtist.TabIndex = 10
        Me.txtArtist.TabStop = False
        Me.txtArtist.Tag = ""
        '
        'btnAddTrack
        '
        Me.btnAddTrack.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddTrack.Location = New System.Drawing.Point(754, 262)
        Me.btnAddTrack.Name = "btnAddTrack"
        Me.btnAddTrack.Size = New System.Drawing.Size(33, 30)
        Me.btnAddTrack.TabIndex = 4
        Me.btnAddTrack.Tag = "TrackAdd"
        Me.btnAddTrack.UseVisualStyleBackColor = True
        '
        'txtAlbum
        '
        Me.txtAlbum.AccessibleDescription = "ReadOnly"
        Me.txtAlbum.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAlbum.Location = New System.Drawing.Point(157, 18)
        Me.txtAlbum.Multiline = True
        Me.txtAlbum.Name = "txtAlbum"
        Me.txtAlbum.Size = New System.Drawing.Size(442, 34)
        Me.txtAlbum.TabIndex = 9
        Me.txtAlbum.TabStop = False
        Me.txtAlbum.Tag = ""
        '
        'btnRemove
        '
        Me.btnRemove.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemove.Location = New System.Drawing.Point(754, 443)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(33, 30)
        Me.btnRemove.TabIndex = 9
        Me.btnRemove.Tag = "TrackDelete"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'pctAlbum
        '
        Me.pctAlbum.ErrorImage = Nothing
        Me.pctAlbum.Location = New System.Drawing.Point(22, 16)
        Me.pctAlbum.Name = "pctAlbum"
        Me.pctAlbum.Size = New System.Drawing.Size(101, 54)
        Me.pctAlbum.TabIndex = 8
        Me.pctAlbum.TabStop = False
        '
        'btnMoveTrackDown
        '
        Me.btnMoveTrackDown.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMoveTrackDown.Location = New System.Drawing.Point(754, 406)
        Me.btnMoveTrackDown.Name = "btnMoveTrackDown"
        Me.btnMoveTrackDown.Size = New System.Drawing.Size(33, 30)
        Me.btnMoveTrackDown.TabIndex = 8
        Me.btnMoveTrackDown.Tag = "ArrowDown"
        Me.btnMoveTrackDown.UseVisualStyleBackColor = True
        '
        'btnAutoNumber
        '
        Me.btnAutoNumber.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAutoNumber.Location = New System.Drawing.Point(754, 479)
        Me.btnAutoNumber.Name = "btnAutoNumber"
        Me.btnAutoNumber.Size = New System.Drawing.Size(33, 30)
        Me.btnAutoNumber.TabIndex = 10
        Me.btnAutoNumber.Tag = "AutoNumber"
        Me.btnAutoNumber.UseVisualStyleBackColor = True
        '
        'btnMoveTrackUp
        '
        Me.btnMoveTrackUp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMoveTrackUp.Location = New System.Drawing.Point(754, 370)
        Me.btnMoveTrackUp.Name = "btnMoveTrackUp"
        Me.btnMoveTrackUp.Size = New System.Drawing.Size(33, 30)
        Me.btnMoveTrackUp.TabIndex = 7
        Me.btnMoveTrackUp.Tag = "ArrowUp"
        Me.btnMoveTrackUp.UseVisualStyleBackColor = True
        '
        'dlgOpenPicture
        '
        Me.dlgOpenPicture.FileName = "OpenFileDialog1"
        '
        'btnDiscArt
        '
        Me.btnDiscArt.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDiscArt.Location = New System.Drawing.Point(145, 598)
        Me.btnDiscArt.Name = "btnDiscArt"
        Me.btnDiscArt.Size = New System.Drawing.Size(62, 29)
        Me.btnDiscArt.TabIndex = 16
        Me.btnDiscArt.Text = "Disc &Art"
        Me.btnDiscArt.UseVisualStyleBackColor = True
        '
        'cmspctAlbumRightClick
        '
        Me.cmspctAlbumRightClick.Name = "cmsTreeviewRightClick"
        Me.cmspctAlbumRightClick.Size = New System.Drawing.Size(61, 4)
        '
        'frmMaintainDisc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1018, 695)
        Me.Controls.Add(Me.btnDiscArt)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnRemoveDisc)
        Me.Controls.Add(Me.fraMaintainDisc)
        Me.Controls.Add(Me.btnAddDisc)
        Me.Controls.Add(Me.btnSave)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMaintainDisc"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmTab"
        Me.fraMaintainDisc.ResumeLayout(False)
        Me.fraMaintainDisc.PerformLayout()
        CType(Me.pctAlbum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnMoveTrackUp As System.Windows.Forms.Button
    Friend WithEvents btnMoveTrackDown As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnAddTrack As System.Windows.Forms.Button
    Friend WithEvents tabDiscs As System.Windows.Forms.TabControl
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
    Friend WithEvents btnAutoNumber As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents txtArtist As System.Windows.Forms.TextBox
    Friend WithEvents txtAlbum As System.Windows.Forms.TextBox
    Friend WithEvents pctAlbum As System.Windows.Forms.PictureBox
    Friend WithEvents btnAddDisc As System.Windows.Forms.Button
    Friend WithEvents btnRemoveDisc As System.Windows.Forms.Button
    Friend WithEvents cmsMaintainDisc As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents cmsDgvTracks As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents fraMaintainDisc As QuataBex.JBGroupBox
    Friend WithEvents lblTemp As System.Windows.Forms.Label
    Friend WithEvents btnAddSong As System.Windows.Forms.Button
    Friend WithEvents btnAddTrackBonusText As System.Windows.Forms.Button
    Friend WithEvents btnAddTrackText As System.Windows.Forms.Button
    Friend WithEvents btnImportLengthsFromCD As System.Windows.Forms.Button
    Friend WithEvents dlgOpenPicture As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnDiscArt As System.Windows.Forms.Button
    Friend WithEvents cmspctAlbumRightClick As System.Windows.Forms.ContextMenuStrip
End Class
