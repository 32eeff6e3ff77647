' Event handlers for the album maintenance form cover three areas: the album picture context menu,
' the notes rich text box, and the artists grid with its panel of role combo boxes. Deleting a
' picture edits the rsPicture recordset, renumbers the remaining pictures and saves the album
' through MaintainAlbumRecord. Artist changes keep dgvArtists rows, the cmbArtistRole combos on
' pnlArtists and the rsTrackArtist records in step. Each handler sets an ADO Filter on the shared
' recordsets and clears it afterwards. blnComboBoxProgramaticEdit is held True while code changes
' the grid. Exceptions in every handler go to ErrorProcess.
Imports System.IO
Imports ADODB.FilterGroupEnum
Partial Public Class frmMaintainAlbum
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the album picture menu: deletes the shown picture, closes the gap in sequence
    ''' numbers, makes the picture now at sequence 0 the default, then saves the album and redraws
    ''' both picture boxes.
    ''' </summary>
    Private Sub cmspctAlbumRightClick_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmspctAlbumRightClick.ItemClicked

        Dim strToolStripItemType As Object

        Try

            strToolStripItemType = e.ClickedItem

            ' Only menu items are acted on, so clicks on other item kinds such as separators do
            ' nothing.
            Select Case strToolStripItemType.GetType().Name

                Case "ToolStripMenuItem"

                    ' Closes the menu through late binding on sender before the slower record work
                    ' starts.
                    sender.close()

                    Me.Cursor = Cursors.WaitCursor

                    Select Case e.ClickedItem.Name

                        Case "PictureDelete"

                            Dim intDeletedSequence As Integer
                            Dim blnDeletedDefault As Boolean
                            Dim strThumbnailFileName As String

                            intDeletedSequence = 0
                            blnDeletedDefault = False

                            ' Reloads the album from stored data so the filter below matches its
                            ' current picture directory and file name.
                            Call PopulateAlbumClass(clsSelectedAlbum, clsSelectedAlbum.ID)

                            ' FormatApostrophe is applied to the values placed inside quoted
                            ' literals of the ADO filter string.
                            rsPicture.Filter = "SourceID = " & clsSelectedAlbum.ID & " and SourceType = 'Album' and PictureDirectory = '" & FormatApostrophe(clsSelectedAlbum.PictureDirectory) & "' and PictureFileName = '" & FormatApostrophe(clsSelectedAlbum.PictureFileName) & "'"
                            If rsPicture.RecordCount > 0 Then
                                ' If no record matches, intDeletedSequence stays 0, so the next
                                ' step renumbers every picture above sequence 0.
                                intDeletedSequence = rsPicture.Fields("Sequence").Value
                                rsPicture.Delete()
                            End If
                            ' Every later picture moves down one place: deleting sequence 1 of
                            ' 0,1,2,3 turns 2 and 3 into 1 and 2.
                            rsPicture.Filter = "SourceID = " & clsSelectedAlbum.ID & " and SourceType = 'Album' and sequence > " & intDeletedSequence
                            While rsPicture.EOF <> True
                                rsPicture.Fields("Sequence").Value = rsPicture.Fields("Sequence").Value - 1
                                rsPicture.Update()
                                rsPicture.MoveNext()
                            End While
                            ' The filter is cleared before a new one is set, as in the rest of
                            ' this form.
                            rsPicture.Filter = adFilterNone
                            ' Whatever picture now holds sequence 0 becomes the default, so
                            ' deleting the default promotes the old sequence 1.
                            rsPicture.Filter = "SourceID = " & clsSelectedAlbum.ID & " and SourceType = 'Album' and sequence = 0"
                            If rsPicture.RecordCount > 0 Then
                                rsPicture.Fields("Default").Value = True
                                rsPicture.Update()
                                clsSelectedAlbum.PictureDirectory = rsPicture.Fields("PictureDirectory").Value
                                clsSelectedAlbum.PictureFileName = rsPicture.Fields("PictureFileName").Value
                                ' A thumbnail is used only when its file exists in the same
                                ' directory as the picture; otherwise the thumbnail fields are
                                ' blanked.
                                strThumbnailFileName = ThumbnailFileName(clsSelectedAlbum.PictureFileName)
                                If File.Exists(Trim(clsSelectedAlbum.PictureDirectory) & Trim(strThumbnailFileName)) = True Then
                                    clsSelectedAlbum.PictureThumbnailDirectory = clsSelectedAlbum.PictureDirectory
                                    clsSelectedAlbum.PictureThumbnailFileName = strThumbnailFileName
                                Else
                                    clsSelectedAlbum.PictureThumbnailDirectory = ""
                                    clsSelectedAlbum.PictureThumbnailFileName = ""
                                End If
                                Call MaintainAlbumRecord(clsSelectedAlbum, clsSelectedAlbum.ID, True, Nothing, Nothing)
                                ' More pictures can only be browsed while at least one picture
                                ' remains.
                                btnMorePictures.Enabled = True
                            Else
                                clsSelectedAlbum.PictureDirectory = ""
                                clsSelectedAlbum.PictureFileName = ""
                                clsSelectedAlbum.PictureThumbnailDirectory = ""
                                clsSelectedAlbum.PictureThumbnailFileName = ""
                                Call MaintainAlbumRecord(clsSelectedAlbum, clsSelectedAlbum.ID, True, Nothing, Nothing)
                                btnMorePictures.Enabled = False
                            End If
                            ' Both boxes are reloaded from the album fields, which are empty
                            ' strings when the last picture was deleted.
                            Call LoadPicture(clsSelectedAlbum.PictureDirectory, clsSelectedAlbum.PictureFileName, Me.pctAlbum, "Album", False, True, True, True)
                            Call LoadPicture(clsSelectedAlbum.PictureThumbnailDirectory, clsSelectedAlbum.PictureThumbnailFileName, Me.pctAlbumthumbnail, "AlbumThumbnail", False, True, True, True)

                    End Select

                    Me.Cursor = Cursors.Default

            End Select

        Catch exError As Exception

            Call ErrorProcess(exError)

        End Try


    End Sub

    ''' <summary>
    ''' Routes menu item clicks to EditContextMenuItemCliked with the item name and the rtbNotes box
    ''' to act on.
    ''' </summary>
    Private Sub cmsRichTextBox_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsRichTextBox.ItemClicked

        Dim strToolStripItemType As Object

        Try

            strToolStripItemType = e.ClickedItem

            Select Case strToolStripItemType.GetType().Name

                Case "ToolStripMenuItem"

                    Me.Cursor = Cursors.WaitCursor
                    Call EditContextMenuItemCliked(cmsRichTextBox, e.ClickedItem.Name, rtbNotes)
                    Me.Cursor = Cursors.Default

            End Select

        Catch exError As Exception

            Call ErrorProcess(exError)

        End Try


    End Sub

    ''' <summary>
    ''' On right click, builds the edit menu for the font of the current selection, then shows it at
    ''' the mouse's screen position.
    ''' </summary>
    Private Sub rtbNotes_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rtbNotes.MouseUp

        Try

            If e.Button = MouseButtons.Right Then

                Call PopulateEditContextMenu(cmsRichTextBox, rtbNotes.SelectionFont)

                cmsRichTextBox.Show(MousePosition.X, MousePosition.Y)

            End If

        Catch exError As Exception

            Call ErrorProcess(exError)

        End Try

    End Sub

    ''' <summary>
    ''' Key handling for the notes box is delegated to KeyDownEdit.
    ''' </summary>
    Private Sub rtbNotes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rtbNotes.KeyDown

        Try

            Call KeyDownEdit(sender, e)

        Catch exError As Exception

            Call ErrorProcess(exError)

        End Try

    End Sub

    ''' <summary>
    ''' Starts xdg-open as a separate process with the clicked link text as its argument.
    ''' </summary>
    Private Sub rtbNotes_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles rtbNotes.LinkClicked

        Try

            System.Diagnostics.Process.Start("xdg-open", e.LinkText)

        Catch exError As Exception

            Call ErrorProcess(exError)

        End Try

    End Sub

    ''' <summary>
    ''' Despite the general dgv_ name, this handler and the two below are bound to dgvArtists only.
    ''' </summary>
    Private Sub dgv_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvArtists.CellMouseDoubleClick

        Try

            Call ReselectDataGridRow(sender)

        Catch exError As Exception

            Call ErrorProcess(exError)

        End Try

    End Sub

    ''' <summary>
    ''' Stores the index of the first selected row in intCtrlSelectedRow, but only when the grid has
    ''' rows and a selection.
    ''' </summary>
    Private Sub dgv_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvArtists.CellMouseDown

        Try

            If sender.rowcount > 0 Then

                If sender.SelectedRows.count > 0 Then

                    intCtrlSelectedRow = sender.SelectedRows(0).Index

                End If

            End If

        Catch exError As Exception

            Call ErrorProcess(exError)

        End Try

    End Sub

    ''' <summary>
    ''' Row painting is handed to PaintRowWithoutFocusRectangle.
    ''' </summary>
    Private Sub dgv_RowPrePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) Handles dgvArtists.RowPrePaint

        Try

            Call PaintRowWithoutFocusRectangle(sender, e)

        Catch exError As Exception

            Call ErrorProcess(exError)

        End Try

    End Sub

#Region " Artist Panel "

    ''' <summary>
    ''' blnComboBoxProgramaticEdit is True while AddArtist changes the grid and combos; focus then
    ''' returns to txtName with the caret at the end.
    ''' </summary>
    Private Sub btnArtistAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArtistAdd.Click

        Try

            Me.Cursor = Cursors.WaitCursor

            blnComboBoxProgramaticEdit = True

            Call AddArtist()

            txtName.Focus()
            txtName.SelectionStart = Len(txtName.Text)

            blnComboBoxProgramaticEdit = False

            Me.Cursor = Cursors.Default

        Catch exError As Exception

            Call ErrorProcess(exError)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the artist picker and syncs grid names with rsArtist. If a new artist was chosen, it
    ''' adds the artist as a row with a role combo and can also add the artist to every track on the
    ''' album.
    ''' </summary>
    Private Sub AddArtist()

        Try

            Dim dgvr As New DataGridViewRow
            Dim strArtistAddOnAlbumTrackstoo As String = ""
            Dim cmb As ComboBox

            ' blnSelectArtistOkButton is True only while frmSelectArtist is open.
            blnSelectArtistOkButton = True

            OpenForm(frmSelectArtist)

            blnSelectArtistOkButton = False

            ' Walks from the last row to the first so that RemoveAt does not shift rows not yet
            ' visited.
            For intRow As Integer = dgvArtists.Rows.Count - 1 To 0 Step -1
                dgvr = dgvArtists.Rows(intRow)
                rsArtist.Filter = "ID = " & dgvr.Cells("Id").Value
                If rsArtist.RecordCount > 0 Then
                    dgvr.Cells("Name").Value = rsArtist.Fields("Name").Value
                Else
                    ' The row's combo is removed first, while its index still matches the row
                    ' being removed.
                    Call RemoveArtistRoleComboBox(dgvr.Index)
                    Me.dgvArtists.Rows.RemoveAt(dgvr.Index)
                End If
                rsArtist.Filter = adFilterNone
            Next
            ' clsSelectedArtist.ID above 0 means the picker returned an artist.
            If clsSelectedArtist.ID > 0 Then
                For Each dgvr In dgvArtists.Rows
                    ' An artist already in the grid is not added twice; the method returns early,
                    ' and clsSelectedArtist is not reset on this path.
                    If dgvr.Cells("ID").Value = clsSelectedArtist.ID Then
                        txtName.Focus()
                        txtName.SelectionStart = Len(txtName.Text)
                        Exit Sub
                    End If
                Next
                rsArtist.Filter = "Id = " & clsSelectedArtist.ID
                ' The new row takes its ID and name from the single rsArtist record matched by the
                ' filter above.
                dgvArtists.Rows.Add(clsSelectedArtist.ID, rsArtist.Fields("Name").Value)
                ' Tracks are only considered for an album that has an ID, and the prompt appears
                ' only when that album has tracks.
                If clsSelectedAlbum.ID > 0 Then
                    rsTrack.Filter = "FK_AlbumID = " & clsSelectedAlbum.ID
                    If rsTrack.RecordCount > 0 Then
                        strArtistAddOnAlbumTrackstoo = DisplayMessagebox("Add Artist", "Add artist to all tracks on album?", MsgBoxStyle.YesNo)
                        If strArtistAddOnAlbumTrackstoo = vbYes Then
                            While rsTrack.EOF <> True
                                rsTrackArtist.Filter = "FK_TrackID = " & rsTrack.Fields("Id").Value
                                ' The artist is appended after the track's existing artists with
                                ' role 1, e.g. a track with 2 artists gets sequence 3.
                                Call AddTrackArtist(rsTrack.Fields("Id").Value, clsSelectedArtist.ID, 1, rsTrackArtist.RecordCount + 1)
                                rsTrack.MoveNext()
                            End While
                        End If
                    End If
                    ' rsTrack is left with adFilterAffectedRecords, unlike the other recordsets,
                    ' which are reset with adFilterNone.
                    rsTrack.Filter = adFilterAffectedRecords
                    rsTrackArtist.Filter = adFilterNone
                End If
                rsArtist.Filter = adFilterNone
                ' Role combos are added to match the new row count.
                Call AddArtistRoleComboBoxesToForm(intNumberOfArtistRoleCombos, Me.dgvArtists.RowCount)
                If Me.dgvArtists.RowCount > 0 Then
                    ' The new last row and its name cell become selected, so the move buttons
                    ' reflect that row.
                    Me.dgvArtists.Rows(Me.dgvArtists.RowCount - 1).Selected = True
                    Me.dgvArtists.Rows(Me.dgvArtists.RowCount - 1).Cells(1).Selected = True
                End If
                Call ResetArtistClass(clsSelectedArtist)
                ' Focuses the combo numbered intNumberOfArtistRoleCombos - 1, e.g. cmbArtistRole2
                ' when the count is 3.
                If intNumberOfArtistRoleCombos > 1 Then
                    cmb = New ComboBox
                    cmb = CType(pnlArtists.Controls("cmbArtistRole" & (intNumberOfArtistRoleCombos - 1)), ComboBox)
                    cmb.Focus()
                End If
            End If

            Call EnableArtistGridButtons()
            Call EnableSaveButtons()

        Catch exError As Exception

            Call ErrorProcess(exError)

        End Try

    End Sub

    ''' <summary>
    ''' DataGridRowMoveUp gets the "cmbArtistRole" prefix so the role combos can be moved along with
    ''' the rows.
    ''' </summary>
    Private Sub btnArtistMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArtistMoveUp.Click

        Try

            blnComboBoxProgramaticEdit = True

            Me.Cursor = Cursors.WaitCursor

            Call DataGridRowMoveUp(dgvArtists, "Name", "cmbArtistRole")

            Call EnableArtistGridButtons()

            txtName.Focus()
            txtName.SelectionStart = Len(txtName.Text)

            Me.Cursor = Cursors.Default

            blnComboBoxProgramaticEdit = False

        Catch exError As Exception

            Call ErrorProcess(exError)

        End Try

    End Sub

    ''' <summary>
    ''' Same as move up but in the other direction, followed by the same button refresh and focus
    ''' return.
    ''' </summary>
    Private Sub btnArtistMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArtistMoveDown.Click

        Try

            blnComboBoxProgramaticEdit = True

            Me.Cursor = Cursors.WaitCursor

            Call DataGridRowMoveDown(dgvArtists, "Name", "cmbArtistRole")

            Call EnableArtistGridButtons()

            txtName.Focus()
            txtName.SelectionStart = Len(txtName.Text)

            Me.Cursor = Cursors.Default

            blnComboBoxProgramaticEdit = False

        Catch exError As Exception

            Call ErrorProcess(exError)

        End Try

    End Sub

    ''' <summary>
    ''' Removes the current artist row and its combo. If the user agrees, it also removes that
    ''' artist from each track on the album and renumbers the remaining track artists.
    ''' </summary>
    Private Sub btnArtistRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArtistRemove.Click

        Dim intArtistIDtoRemove As Integer
        Dim strArtistAddOnAlbumTrackstoo As String
        Dim blnRemoved As Boolean

        Try

            blnComboBoxProgramaticEdit = True

            Me.Cursor = Cursors.WaitCursor

            strArtistAddOnAlbumTrackstoo = ""
            intArtistIDtoRemove = 0

            ' Needs a current row; EnableArtistGridButtons disables this button when the grid is
            ' empty.
            intArtistIDtoRemove = dgvArtists.Rows(dgvArtists.CurrentRow.Index).Cells("Id").Value

            If clsSelectedAlbum.ID > 0 Then
                rsTrack.Filter = "FK_AlbumID = " & clsSelectedAlbum.ID
                If rsTrack.RecordCount > 0 Then
                    strArtistAddOnAlbumTrackstoo = DisplayMessagebox("Remove Artist", "Remove artist from all tracks on album?", MsgBoxStyle.YesNo)
                    If strArtistAddOnAlbumTrackstoo = vbYes Then
                        While rsTrack.EOF <> True
                            rsTrackArtist.Filter = "FK_TrackID = " & rsTrack.Fields("Id").Value
                            ' Only tracks with more than one artist are changed, so a track's sole
                            ' artist is never removed here.
                            If rsTrackArtist.RecordCount > 1 Then
                                blnRemoved = False
                                ' Once the artist is deleted, each following record shifts down
                                ' one; one that becomes sequence 1 has its role set to 0. E.g.
                                ' removing sequence 1 of 1,2,3 leaves 1,2, and the new first has
                                ' role 0.
                                While rsTrackArtist.EOF <> True
                                    If blnRemoved = True Then
                                        rsTrackArtist.Fields("Sequence").Value = rsTrackArtist.Fields("Sequence").Value - 1
                                        If rsTrackArtist.Fields("Sequence").Value = 1 Then rsTrackArtist.Fields("Fk_ArtistRoleID").Value = 0
                                    End If
                                    If rsTrackArtist.Fields("Fk_ArtistID").Value = intArtistIDtoRemove Then
                                        ' After Delete the walk goes on with MoveNext, so the
                                        ' records after the deleted one are still visited and
                                        ' renumbered.
                                        rsTrackArtist.Delete()
                                        blnRemoved = True
                                    End If
                                    rsTrackArtist.MoveNext()
                                End While
                            End If
                            rsTrack.MoveNext()
                        End While
                    End If
                End If
                rsTrack.Filter = adFilterAffectedRecords
                rsTrackArtist.Filter = adFilterNone
            End If

            ' The combo is removed using the current row index before that row is removed from the
            ' grid.
            Call RemoveArtistRoleComboBox(dgvArtists.CurrentRow.Index)
            Me.dgvArtists.Rows.RemoveAt(dgvArtists.CurrentRow.Index)

            Call EnableArtistGridButtons()
            Call EnableSaveButtons()

            txtName.Focus()
            txtName.SelectionStart = Len(txtName.Text)

            Me.Cursor = Cursors.Default

            blnComboBoxProgramaticEdit = False

        Catch exError As Exception

            Call ErrorProcess(exError)

        End Try

    End Sub

    ''' <summary>
    ''' Remove needs at least one row. Move down is off on the last row and move up on the first, so
    ''' a one-row grid disables both moves.
    ''' </summary>
    Private Sub EnableArtistGridButtons()

        Try

            If dgvArtists.RowCount = 0 Then
                btnArtistRemove.Enabled = False
                btnArtistMoveUp.Enabled = False
                btnArtistMoveDown.Enabled = False
            Else
                btnArtistRemove.Enabled = True
                If dgvArtists.CurrentRow.Index = dgvArtists.RowCount - 1 Then
                    btnArtistMoveDown.Enabled = False
                Else
                    btnArtistMoveDown.Enabled = True
                End If
                If dgvArtists.CurrentRow.Index = 0 Then
                    btnArtistMoveUp.Enabled = False
                Else
                    btnArtistMoveUp.Enabled = True
                End If
            End If

        Catch exError As Exception

            Call ErrorProcess(exError)

        End Try


    End Sub

    ''' <summary>
    ''' Parameters are untyped. A DBNull or blank role selects item 0; any other value is matched by
    ''' SelectedItem against the combo's items.
    ''' </summary>
    Private Sub SelectArtistRoleComboBoxItem(ByVal ComboBoxNumber, ByVal ArtistRoleName)

        Dim cmb As New ComboBox

        Try

            ' The combo is found by name as "cmbArtistRole" followed by ComboBoxNumber.
            cmb = pnlArtists.Controls.Item("cmbArtistRole" & ComboBoxNumber)
            If IsDBNull(ArtistRoleName) = True Then
                cmb.SelectedIndex = 0
            Else
                If Len(Trim(ArtistRoleName)) > 0 Then
                    cmb.SelectedItem = ArtistRoleName
                Else
                    cmb.SelectedIndex = 0
                End If
            End If

        Catch exError As Exception

            Call ErrorProcess(exError)

        End Try

    End Sub

    ''' <summary>
    ''' A mouse click on the grid calls ReselectDataGridRow with the grid.
    ''' </summary>
    Private Sub dgvArtists_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvArtists.MouseClick

        Try

            Call ReselectDataGridRow(sender)

        Catch exError As Exception

            Call ErrorProcess(exError)

        End Try

    End Sub

    ''' <summary>
    ''' Each cell entry refreshes the move and remove buttons for the new current row.
    ''' </summary>
    Private Sub dgvArtists_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvArtists.CellEnter

        Try

            Call EnableArtistGridButtons()

        Catch exError As Exception

            Call ErrorProcess(exError)

        End Try

    End Sub

    ''' <summary>
    ''' Arrow keys scroll pnlArtists so the offset is 17 times a row index. Up uses the index above
    ''' the selected row, e.g. index 4 gives 51. Down uses the selected index, e.g. 4 gives 68.
    ''' </summary>
    Private Sub dgvArtists_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvArtists.KeyDown

        Try

            If dgvArtists.RowCount > 0 Then
                If e.KeyCode = Keys.Up Then
                    If dgvArtists.SelectedRows.Count > 0 Then
                        If dgvArtists.SelectedRows(0).Index > 0 Then
                            pnlArtists.VerticalScroll.Value = 17 * (dgvArtists.SelectedRows(0).Index - 1)
                        End If
                    End If
                End If
                If e.KeyCode = Keys.Down Then
                    ' Down scrolls only when the selected row is not the last, so the offset never
                    ' passes 17 times the second-to-last row index.
                    If dgvArtists.SelectedRows.Count > 0 AndAlso dgvArtists.SelectedRows(0).Index < dgvArtists.RowCount - 1 Then
                        If dgvArtists.SelectedRows.Count > 0 Then
                            pnlArtists.VerticalScroll.Value = 17 * dgvArtists.SelectedRows(0).Index
                        End If
                    End If
                End If
            End If

        Catch exError As Exception

            Call ErrorProcess(exError)

        End Try

    End Sub

#End Region

End Class
