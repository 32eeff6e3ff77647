' Loads and closes the album maintenance form, driven by the shared mode string
' strMaintainAlbumMode. On load the form stays hidden while its controls are set up. It makes sure
' at least one media record exists, fills the combo boxes, then fills the fields for the chosen
' mode and shows the form. "Add" mode pre-fills from clsSelectedAlbum and clsSelectedArtist, while
' "Maintain" mode defers to PopulateFieldsMaintainMode. Closing the form clears the mode, so the
' caller must set it before each opening.
Partial Public Class frmMaintainAlbum
    Inherits System.Windows.Forms.Form

    Private Sub frmMaintainAlbum_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Clearing the mode matters because both the title text and the Select Case on load
            ' depend on it.
            strMaintainAlbumMode = ""
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub frmMaintainAlbum_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim i As Short = 0

            'Don't show form yet.
            Visible = False
            Cursor = Cursors.WaitCursor

            'Set icon.
            Icon = My.Forms.frmMain.Icon

            'Set control values.
            Text = strMaintainAlbumMode & " Album"
            FormatControls()
            SizeAndPositionControls()
            SetTooltipText()

            'If there are no media records on file then open the maintain media form.
            If rsMedia.RecordCount = 0 Then
                ' Opens the media form in Add mode so the user can create the first media record.
                strSelectGenericType = "Media"
                strSelectGenericMode = "Add"
                OpenForm(My.Forms.frmMaintainMedia)
            End If

            ' Checked again because the media form may have closed with no record added, and the
            ' album form would then have no media to offer.
            If rsMedia.RecordCount = 0 Then
                Me.Close()
                Exit Sub
            End If

            PopulateComboBoxes()

            Select Case strMaintainAlbumMode
                Case "Add" 'This mode is used when adding an album.
                    'Select the last media the user inputted from.
                    If clsSelectedAlbum.FK_MediaID > 0 Then
                        ' Matches each item's intitemindex against the remembered media ID; if
                        ' none matches, the selection made by PopulateComboBoxes stays.
                        For i = 0 To cmbMedia.Items.Count - 1
                            If cmbMedia.Items(i).intitemindex = clsSelectedAlbum.FK_MediaID Then
                                cmbMedia.SelectedIndex = i
                                Exit For
                            End If
                        Next
                    End If
                    pctAlbum.SizeMode = PictureBoxSizeMode.CenterImage
                    pctAlbum.Image = My.Forms.frmMain.imgPicture.Images("NoImage")
                    pctAlbumthumbnail.SizeMode = PictureBoxSizeMode.CenterImage
                    pctAlbumthumbnail.Image = My.Forms.frmMain.imgPictureThumbnail.Images("NoImage")
                    ' The string "-1" marks an unrated album and picks the first entry; any other
                    ' stored rating is divided by 10, so "35" selects the item 3.5.
                    If clsSelectedAlbum.Rating = "-1" Then
                        cmbRating.SelectedIndex = 0
                    Else
                        cmbRating.SelectedItem = clsSelectedAlbum.Rating / 10
                    End If
                    txtName.Text = clsSelectedAlbum.Name
                    chkCompilation.Checked = clsSelectedAlbum.Compilation
                    chkLive.Checked = clsSelectedAlbum.Live
                    ' An empty release year falls back to the first list entry.
                    If Len(clsSelectedAlbum.ReleaseYear) > 0 Then
                        cmbReleaseYear.SelectedItem = clsSelectedAlbum.ReleaseYear
                    Else
                        cmbReleaseYear.SelectedIndex = 0
                    End If
                    ttp.SetToolTip(btnCancel, "Cancel inputting the album")
                    If blnMaintainAlbumSelectArtist = True Then
                        ' If the artist picker leaves the grid empty, the form closes rather than
                        ' continue without an artist.
                        AddArtist()
                        If dgvArtists.RowCount = 0 Then
                            Me.Close()
                            Exit Sub
                        End If
                    Else
                        'Add the first artist.
                        rsArtist.Filter = "Id = " & clsSelectedArtist.ID
                        dgvArtists.Rows.Add(clsSelectedArtist.ID, rsArtist.Fields("Name").Value)
                        rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
                        ' Role combo boxes are added to match the new row count in the artist
                        ' grid.
                        AddArtistRoleComboBoxesToForm(intNumberOfArtistRoleCombos, dgvArtists.RowCount)
                        dgvArtists.Rows(0).Selected = True
                        dgvArtists.Rows(0).Cells(1).Selected = True
                    End If

                Case "Maintain" 'Maintain an album.
                    PopulateFieldsMaintainMode()
            End Select

            PopulateTreeview()
            EnableSaveButtons()
            EnableArtistGridButtons()

            Me.CenterToParent()
            Cursor = Cursors.Default
            Me.Visible = True

            'Use this code to give focus to a control at form load.
            txtName.Focus()
            ' Puts the caret after any pre-filled name.
            txtName.SelectionStart = Len(txtName.Text)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

End Class
