' Handles the picture, rating, record-label and disc-tree parts of the album maintenance form. The
' picture handlers let the user pick a main or thumbnail image through dlgOpenPicture and load it
' into pctAlbum or pctAlbumthumbnail with LoadPicture. They then call SaveAlbum, set
' strMaintainAlbumMode to "Maintain", and finish with EnableSaveButtons, which re-evaluates which
' buttons can be used. A non-empty Tag on a picture box is treated as meaning a picture is
' present, which gates btnMorePictures and the thumbnail click actions. PopulateTreeview rebuilds
' tvwDiscs from rsTreeviewAlbum, and the rating controls keep clsSelectedAlbum.Rating in tenths of
' a star.
Imports ADODB
Imports System
Imports System.Windows
Imports System.Drawing
Imports System.Data.SqlClient
Imports System.io

Imports QuataBex.modMain
Imports QuataBex.modPopulateControls
Imports QuataBex.modDataAccess
Imports QuataBex.modMaintainData
Imports QuataBex.modDrawControls
Imports QuataBex.modLaunchForms
Imports QuataBex.modPicture

Partial Public Class frmMaintainAlbum
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saving and picture actions need both an album name and at least one artist row, so every
    ''' button here is enabled or disabled on that one test.
    ''' </summary>
    Private Sub EnableSaveButtons()

        Try

            If dgvArtists.RowCount > 0 And Len(txtName.Text) > 0 Then

                btnAddThumbnail.Enabled = True
                ' More pictures additionally needs a main picture, judged by the non-empty Tag on
                ' pctAlbum.
                If Len(pctAlbum.Tag) > 0 Then
                    btnMorePictures.Enabled = True
                Else
                    btnMorePictures.Enabled = False
                End If
                btnAddPicture.Enabled = True
                btnMaintainDisc.Enabled = True
                btnSave.Enabled = True
                btnSaveAdd.Enabled = True
            Else
                btnAddThumbnail.Enabled = False
                btnMorePictures.Enabled = False
                btnAddPicture.Enabled = False
                btnSaveAdd.Enabled = False
                btnSave.Enabled = False
                btnMaintainDisc.Enabled = False
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub PopulateTreeview()

        Dim strNodeKey As String
        Dim strNodeKeySearch As String
        Dim strDiscKey As String
        Dim strTrackKey As String
        Dim strAlbumArtist As String

        Try

            ' BeginUpdate stops redraws while nodes are rebuilt; the Catch block also calls
            ' EndUpdate so a failure cannot leave the tree frozen.
            tvwDiscs.BeginUpdate()

            strNodeKey = ""
            strNodeKeySearch = ""
            strDiscKey = ""
            strTrackKey = ""
            strAlbumArtist = ""

            tvwDiscs.Nodes.Clear()

            ' Fills rsTreeviewAlbum with the rows for the selected album; the rest of the method
            ' reads only from that recordset.
            MaintainAlbumTreeviewRecordSelect(clsSelectedAlbum.ID)

            strAlbumArtist = FormatAlbumArtist(clsSelectedAlbum.ID, "Name")

            If rsTreeviewAlbum.RecordCount > 0 Then

                ' The root key is "B" plus the album ID, so album 42 gives "B42"; the same key is
                ' used later to expand the whole tree.
                strNodeKey = "B" & clsSelectedAlbum.ID

                nodx = tvwDiscs.Nodes.Add(strNodeKey, rsTreeviewAlbum.Fields("AlbumName").Value)

                ' Nothing in this loop moves the recordset, so the Add helpers must advance
                ' rsTreeviewAlbum or the loop never reaches EOF.
                Do While rsTreeviewAlbum.EOF = False

                    AddTreeviewDisc(nodx)

                    ' Order matters: each helper receives the node held in a shared field (nodx,
                    ' nodDisc, nodTrack), so a disc must be added before its tracks, and a track
                    ' before its multi-track entries.
                    AddTreeviewTrack(nodDisc, strAlbumArtist)

                    AddTreeviewMultiTrack(nodTrack)

                Loop

                tvwDiscs.Nodes.Item(strNodeKey).ExpandAll()

            End If

            ' Resets the shared disc marker so the next rebuild starts with no previous disc.
            intPrevDiscID = 0

            rsTreeviewAlbum = Nothing

            tvwDiscs.EndUpdate()

            If tvwDiscs.Nodes.Count > 0 Then
                tvwDiscs.Nodes(0).EnsureVisible()
            End If

        Catch ex As Exception
            tvwDiscs.EndUpdate()
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub btnAddThumbnail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddThumbnail.Click

        Try

            AddThumbnailPicture()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub btnAddPicture_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddPicture.Click

        Try

            AddPicture()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the album's main picture with a file the user chooses, then saves the album at
    ''' once.
    ''' </summary>
    Private Sub AddPicture()

        Dim strSplit() As String
        Dim intArtistIDs() As Integer
        Dim strFilename As String
        Dim strThumbnail As String

        Try

            strFilename = ""
            ' Sized to the artist row count; PopulateArrID fills it with the artist IDs used to
            ' choose the dialog's starting folder.
            ReDim intArtistIDs(dgvArtists.RowCount - 1)

            Call PopulateArrID(dgvArtists, intArtistIDs)

            Call setDialogBoxDirectory(dlgOpenPicture, Trim(clsSelectedAlbum.PictureDirectory) & Trim(clsSelectedAlbum.PictureFileName), txtName.Text,
                                   intArtistIDs)

            If dlgOpenPicture.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' The last piece of the split is the file name, and Mid trims it off to leave the
                ' folder with its trailing separator, e.g. "C:\Art\Cover.jpg" gives "Cover.jpg"
                ' and "C:\Art\".
                strSplit = Split(dlgOpenPicture.FileName, IO.Path.DirectorySeparatorChar)

                strFilename = strSplit(UBound(strSplit))

                LoadPicture(Mid(dlgOpenPicture.FileName, 1, Len(dlgOpenPicture.FileName) - Len(strFilename)),
                            strFilename, pctAlbum, "Album", False, True, True, True)

                ' The thumbnail is loaded only if that file exists.
                strThumbnail = ThumbnailFileName(clsSelectedAlbum.PictureFileName)

                If System.io.File.Exists(Trim(clsSelectedAlbum.PictureDirectory) & Trim(strThumbnail)) Then

                    LoadPicture(clsSelectedAlbum.PictureDirectory,
                            strThumbnail, pctAlbumthumbnail, "AlbumThumbnail", False, True, True, True)

                End If

                ' Runs only when the user confirmed the dialog; cancelling leaves the album
                ' unsaved and the mode unchanged.
                SaveAlbum()

                strMaintainAlbumMode = "Maintain"

            End If

            ' Runs whether or not a file was chosen, so the button states always reflect the
            ' current picture Tag.
            EnableSaveButtons()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user pick a thumbnail, loads it, tries to fill in a missing main picture from the
    ''' same folder, and then saves the album.
    ''' </summary>
    Private Sub AddThumbnailPicture()

        Dim strSplit() As String
        Dim strFilename As String
        Dim strThumbnail As String
        Dim strSplit1() As String
        Dim strArtist As String
        Dim strImage As String

        Try

            strFilename = ""
            strThumbnail = ""

            ' The filter's first entry limits the dialog to .jpg files unless the user switches to
            ' the wider list.
            dlgOpenPicture.Filter = "jpeg|*.jpg|All Picture Files|*.jpg;*.bmp;*.cur;*.ico;*.gif;"

            dlgOpenPicture.FileName = ""

            strImage = Trim(clsSelectedAlbum.PictureThumbnailDirectory) & Trim(clsSelectedAlbum.PictureThumbnailFileName)

            If System.IO.File.Exists(strImage) Then
                ' When a thumbnail is already stored, the dialog opens on its folder with its file
                ' name preselected.
                strSplit1 = Split(strImage, "\")
                dlgOpenPicture.InitialDirectory = Mid(strImage, 1, Len(strImage) - Len(strSplit1(UBound(strSplit1))))
                dlgOpenPicture.FileName = strSplit1(UBound(strSplit1))
            Else
                'Code added 11.4.2010 to create a sensible default  directory
                'under Windows 7/Vista does not create the 'My Pictures' Folder
                If dgvArtists.RowCount > 0 Then

                    ' The first artist in the grid picks the folder. The filter is cleared right
                    ' after reading, so other code sees the whole rsArtist again.
                    rsArtist.Filter = "ID = " & dgvArtists.Rows(0).Cells("Id").Value

                    strArtist = ReplaceIllegalFileCharacters(rsArtist.Fields("Sortname").Value)

                    rsArtist.Filter = FilterGroupEnum.adFilterNone

                    ' Folder preference is the artist's album-art subfolder, then the artist
                    ' folder, then the image root.
                    If System.IO.Directory.Exists(clsReferenceData.ImageDirectory & strArtist &
                                                      clsReferenceData.AlbumArtSubDirecoty) Then

                        dlgOpenPicture.InitialDirectory = clsReferenceData.ImageDirectory & strArtist &
                                                          clsReferenceData.AlbumArtSubDirecoty

                        ' Preselects "<album name><thumbnail suffix>.jpg" only when that file
                        ' already exists in the album-art folder.
                        If System.IO.File.Exists(clsReferenceData.ImageDirectory & strArtist &
                                                      clsReferenceData.AlbumArtSubDirecoty & "/" & txtName.Text &
                                                      clsReferenceData.PictureThumbnailFileNameSuffix & ".jpg") Then

                            dlgOpenPicture.FileName = txtName.Text & clsReferenceData.PictureThumbnailFileNameSuffix & ".jpg"

                        End If

                    Else

                        If System.IO.Directory.Exists(clsReferenceData.ImageDirectory & strArtist) Then
                            dlgOpenPicture.InitialDirectory = clsReferenceData.ImageDirectory & strArtist
                        Else
                            dlgOpenPicture.InitialDirectory = clsReferenceData.ImageDirectory
                        End If

                    End If

                Else
                    dlgOpenPicture.InitialDirectory = clsReferenceData.ImageDirectory
                End If
            End If

            If dlgOpenPicture.ShowDialog() = Windows.Forms.DialogResult.OK Then

                strSplit = Split(dlgOpenPicture.FileName, IO.Path.DirectorySeparatorChar)

                strFilename = strSplit(UBound(strSplit))

                LoadPicture(Mid(dlgOpenPicture.FileName, 1, Len(dlgOpenPicture.FileName) - Len(strFilename)),
                            strFilename, pctAlbumthumbnail, "AlbumThumbnail", False, True, True, True)

                ' With no main picture yet, the main image name is derived by removing every
                ' occurrence of the thumbnail suffix. For example, with suffix "_t", "Cover_t.jpg"
                ' becomes "Cover.jpg", which is looked for in the thumbnail directory.
                If Len(pctAlbum.Tag) = 0 Then
                    strImage = Replace(clsSelectedAlbum.PictureThumbnailFileName, clsReferenceData.PictureThumbnailFileNameSuffix, "")

                    If System.IO.File.Exists(Trim(clsSelectedAlbum.PictureThumbnailDirectory) & Trim(strImage)) Then
                        LoadPicture(clsSelectedAlbum.PictureThumbnailDirectory,
                                    strImage, pctAlbum, "Album", False, False, False, True)
                    End If

                End If

                SaveAlbum()

                strMaintainAlbumMode = "Maintain"

            End If

            EnableSaveButtons()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Saves pending edits before opening the extra-pictures screen. The first artist row sets the
    ''' selected artist, and that row exists whenever this button is enabled.
    ''' </summary>
    Private Sub btnMorePictures_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMorePictures.Click

        Try

            Cursor = System.Windows.Forms.Cursors.WaitCursor

            SaveAlbum()

            strMaintainAlbumMode = "Maintain"

            clsSelectedArtist.ID = dgvArtists.Rows(0).Cells("ID").Value

            MorePicturesAlbum(clsSelectedAlbum.ID)

            ' The flag is cleared before reloading so the two pictures are refreshed once per
            ' change. Both are reread from the album's row, and rsAlbum's filter is removed
            ' afterwards.
            If blnDefaultPictureChanged Then

                blnDefaultPictureChanged = False

                rsAlbum.Filter = "Id = " & clsSelectedAlbum.ID

                LoadPicture(rsAlbum.Fields("PictureDirectory").Value,
                            rsAlbum.Fields("PictureFilename").Value,
                            pctAlbum, "Album", False, True, True, True)

                LoadPicture(rsAlbum.Fields("PictureThumbnailDirectory").Value,
                            rsAlbum.Fields("PictureThumbnailFilename").Value,
                pctAlbumthumbnail, "AlbumThumbnail", False, True, True, True)

                rsAlbum.Filter = FilterGroupEnum.adFilterNone

            End If

            EnableSaveButtons()

            Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub pctAlbum_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pctAlbum.MouseClick

        Try

            Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' A left click shows the picture details, but only for an album that already has an
            ' ID; any other button opens the context menu built for this picture box.
            If e.Button = MouseButtons.Left Then

                If clsSelectedAlbum.ID > 0 Then
                    DisplayPictureWithDetails(clsSelectedAlbum.ID, "Album", -1)
                End If

            Else

                PopulateContextMenu(Me.Name, "pctAlbum", "Picture", "", cmspctAlbumRightClick)

                cmspctAlbumRightClick.Show(sender.Cursor.position.x, sender.Cursor.position.y)

            End If

            Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub pctAlbumThumbnail_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pctAlbumthumbnail.MouseClick

        Try

            Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' Clicks do nothing until a thumbnail is loaded, judged by the box's Tag. A left click
            ' shows the album's "Album" picture details, like the main picture does.
            If Len(sender.tag) > 0 Then

                If e.Button = MouseButtons.Left Then

                    If clsSelectedAlbum.ID > 0 Then
                        DisplayPictureWithDetails(clsSelectedAlbum.ID, "Album", -1)
                    End If

                Else

                    PopulateContextMenu(Me.Name, "pctAlbumThumbnail", "Picture", "", cmspctThumbnailRightClick)

                    cmspctThumbnailRightClick.Show(sender.Cursor.position.x, sender.Cursor.position.y)

                End If

            End If

            Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub tvwDiscs_DrawNode(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs) Handles tvwDiscs.DrawNode

        Try

            DrawTreeviewNode(sender, e)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub btnAddRecordLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddRecordLabel.Click

        Dim intPos As Int16
        Dim strValue As String

        Try

            Cursor = System.Windows.Forms.Cursors.WaitCursor
            strValue = ""
            intPos = 0

            ' Remembers the current label text so it can be reselected after the combo is rebuilt.
            If cmbRecordLabel.SelectedIndex >= 0 Then
                strValue = cmbRecordLabel.Items(cmbRecordLabel.SelectedIndex).ToString
            End If

            AddLookupData("Record_Label")

            'Re-populate Record Label Combo adding the new value to the combo and selecting it
            PopulateRecordLabelComboBox()

            ' A positive intSelectedItemID makes the newly added label the one selected. It is
            ' reset to 0 so a later call does not reuse it.
            If intSelectedItemID > 0 Then
                rsRecordLabel.Filter = "ID = " & intSelectedItemID

                strValue = rsRecordLabel.Fields("Name").Value

                rsRecordLabel.Filter = FilterGroupEnum.adFilterNone

                intSelectedItemID = 0
            End If

            ' Matches by display text. If nothing matches, the combo keeps whatever selection the
            ' repopulate left.
            For intPos = 0 To cmbRecordLabel.Items.Count - 1

                If cmbRecordLabel.Items(intPos).ToString = strValue Then
                    cmbRecordLabel.SelectedItem = cmbRecordLabel.Items(intPos)
                    Exit For
                End If

            Next

            Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub pctRating_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctRating.Click

        Dim objMouseEventArgs As System.Windows.Forms.MouseEventArgs

        Try

            ' The X position of the click inside the star image chooses the rating.
            objMouseEventArgs = e

            'Need to figure out the location of the mouse click on the
            'X axis so the appropriate star is clicked.

            Select Case objMouseEventArgs.X

                ' Cases are tested from the highest threshold down, so the first match wins. For
                ' example, X = 50 fails "> 71" through "> 52" and matches "> 45", giving 3.0; any
                ' X of 13 or less gives 0.0.
                Case Is > 71
                    cmbRating.SelectedItem = 5.0

                Case Is > 65
                    cmbRating.SelectedItem = 4.5

                Case Is > 59
                    cmbRating.SelectedItem = 4.0

                Case Is > 52
                    cmbRating.SelectedItem = 3.5

                Case Is > 45
                    cmbRating.SelectedItem = 3.0

                Case Is > 39
                    cmbRating.SelectedItem = 2.5

                Case Is > 32
                    cmbRating.SelectedItem = 2.0

                Case Is > 26
                    cmbRating.SelectedItem = 1.5

                Case Is > 19
                    cmbRating.SelectedItem = 1.0

                Case Is > 13
                    cmbRating.SelectedItem = 0.5

                Case Else
                    cmbRating.SelectedItem = 0.0

            End Select

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub cmbRating_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRating.SelectedIndexChanged

        Try

            ' blnComboClear is set while the combo is being cleared, so rating changes made then
            ' are ignored.
            If blnComboClear = True Then
                Exit Sub
            End If

            ' The rating is stored in tenths of a star: 3.5 gives 35, which also keys the star
            ' image and produces the tooltip "3.5 star". With no selection the rating becomes -1
            ' and the "-1" image and "Not Rated" tooltip are shown.
            If Len(cmbRating.SelectedItem) > 0 Then
                pctRating.Image = frmMain.imgDefaultRatingImages.Images((cmbRating.SelectedItem * 10).ToString)
                clsSelectedAlbum.Rating = cmbRating.SelectedItem * 10
                ttp.SetToolTip(pctRating, (clsSelectedAlbum.Rating / 10) & " star")
            Else
                pctRating.Image = frmMain.imgDefaultRatingImages.Images("-1")
                ttp.SetToolTip(pctRating, "Not Rated")
                clsSelectedAlbum.Rating = -1
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

End Class
