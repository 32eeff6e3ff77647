' Handles the track panel of the main form: mouse and header clicks on the albums-with-same-song
' grid, song lyrics, a small three-by-four track data grid, the track splitter, thumbnail
' rebuilding and the wishlist grid. The module-level flag blnAllowMaintain is written by the grid
' mouse-click handler and read by the wishlist double-click handler, so a double-click opens
' maintenance only after a click has allowed it. FormatTrackDataGrid must run before a fresh
' series of PopulateTrackDataGrid calls, because it resets the shared row and column counters
' those calls advance. The splitter handlers share blnsptTrackMoving and intSptTrackPosition so
' that only user drags change the stored position. Exceptions in every handler are passed to
' ErrorProcess.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub dgvAlbumsWithSameSong_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvAlbumsWithSameSong.MouseClick

        Dim dgvTemp As DataGridView
        Dim hti As DataGridView.HitTestInfo

        Try
            'Identify the row of the datagrid that was clicked on
            dgvTemp = CType(sender, DataGridView)
            ' HitTest takes client coordinates from the event, while the menus below are placed
            ' with Cursor.Position, which is in screen coordinates, as ContextMenuStrip.Show
            ' expects.
            hti = dgvTemp.HitTest(e.X, e.Y)

            'Only process if a right mouse click
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' A right-click on a header or cell opens a menu and blocks maintenance; hit types
                ' other than header or cell do nothing and leave blnAllowMaintain as it was.
                Select Case hti.Type
                    Case DataGridViewHitTestType.ColumnHeader
                        cmsDgvAlbumsWithSameSongColumnHeader.Show(sender.Cursor.position.x, sender.Cursor.position.y)
                        blnAllowMaintain = False
                    Case DataGridViewHitTestType.Cell
                        ' The grid name is recorded before the menu is built and shown, so the
                        ' later menu-item handling can tell which grid the menu belongs to.
                        strSelectedContextMenuControl = CStr(sender.name)
                        PopulateContextMenu(Me.Name, CStr(sender.name), "AlbumWithSameSong", "", cmsControlCell)
                        cmsControlCell.Show(sender.Cursor.position.x, sender.Cursor.position.y)
                        ' RowIndex is valid here because the hit type is Cell, so the row under
                        ' the cursor is selected to show which row the menu acts on.
                        dgvAlbumsWithSameSong.Rows(hti.RowIndex).Selected = True
                        blnAllowMaintain = False
                End Select
            Else
                Select Case hti.Type
                    Case DataGridViewHitTestType.ColumnHeader
                        blnAllowMaintain = False
                    Case DataGridViewHitTestType.Cell
                        ' A non-right click on a cell clears that row's highlight and allows the
                        ' maintain path in the double-click handler; a header click blocks it.
                        dgvAlbumsWithSameSong.Rows(hti.RowIndex).Selected = False
                        blnAllowMaintain = True
                End Select
            End If

        Catch GeneralException As Exception
            ErrorProcess(GeneralException)
        End Try
    End Sub

    Private Sub dgvAlbumsWithSameSong_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvAlbumsWithSameSong.ColumnHeaderMouseClick
        Try
            ' The first filter slot is emptied before the button check, so even a right-click on a
            ' header clears it.
            arrFilter(0) = ""
            arrFilterField(0) = ""

            If e.Button = Windows.Forms.MouseButtons.Left Then
                If dgvAlbumsWithSameSong.Columns(e.ColumnIndex).SortMode = DataGridViewColumnSortMode.Programmatic Then
                    ' The recordset is sorted first and the grid is then rebuilt from it, so the
                    ' grid shows the new order; columns not set to Programmatic sort mode are not
                    ' re-sorted.
                    GenericColumnSorting(rsAlbumsWithSameSong, dgvAlbumsWithSameSong, dgvAlbumsWithSameSong.Name, dgvAlbumsWithSameSong.Columns(e.ColumnIndex))
                    PopulateJITDataGrid(rsAlbumsWithSameSong, dgvAlbumsWithSameSong, dgvAlbumsWithSameSong.Name, "ImageHeight", arrFilter, arrFilterField, 0, True)
                End If
                ' The selection is cleared after any left header click, whether or not a sort took
                ' place.
                dgvAlbumsWithSameSong.ClearSelection()
            End If

        Catch GeneralException As Exception
            ErrorProcess(GeneralException)
        End Try
    End Sub

    Private Sub cmsDgvAlbumsWithSameSongColumnHeader_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsDgvAlbumsWithSameSongColumnHeader.ItemClicked
        Try
            Dim clsContextItem As Object = e.ClickedItem

            ' GetType.Name compares the exact runtime type name, so separators, other item types
            ' and any class derived from ToolStripMenuItem all leave the handler early.
            If clsContextItem.GetType.Name = "ToolStripMenuItem" Then
            Else
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            GenericContextMenuClick(dgvAlbumsWithSameSong, dgvAlbumsWithSameSong.Name, True, sender, e)
            Me.Cursor = Cursors.Default
        Catch GeneralException As Exception
            ErrorProcess(GeneralException)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the lyrics box, and for a selected song (ID above zero) filters rsSong to that song
    ''' and loads its Lyrics field; the frame is shown only if some text ends up in the box.
    ''' </summary>
    Private Sub PopulateSongLyrics()
        Try
            rtbSongLyrics.Rtf = ""
            If clsSelectedSong.ID > 0 Then
                rsSong.Filter = "ID = " & clsSelectedSong.ID
                Try
                    ' Assigning to Rtf throws when the field does not hold valid RTF; the catch
                    ' then shows the same value as plain text in the normal font.
                    rtbSongLyrics.Rtf = rsSong("Lyrics").Value
                Catch
                    rtbSongLyrics.Rtf = ""  'Reset the rtb
                    rtbSongLyrics.Font = fntNormalSize  'Reset the font
                    rtbSongLyrics.Text = Convert.ToString(rsSong("Lyrics").Value)  'Assign the text but no rtf formatting
                End Try
                ' The filter is removed so other code using rsSong sees every record again.
                rsSong.Filter = adFilterNone
            Else
                rtbSongLyrics.Text = ""
            End If
            ' Text holds the content without RTF formatting, so an RTF value with no visible
            ' characters still hides the frame.
            If Len(rtbSongLyrics.Text) > 0 Then
                fraSongLyrics.Visible = True
            Else
                fraSongLyrics.Visible = False
            End If
        Catch GeneralException As Exception
            ErrorProcess(GeneralException)
        End Try
    End Sub

    Private Sub txtTrackName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTrackName.TextChanged
        Try
            SetFontSize(txtTrackName, lblTemp)
        Catch GeneralException As Exception
            ErrorProcess(GeneralException)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the track data grid as a disabled, read-only, borderless block whose colours match
    ''' the form background, and resets the fill counters used by PopulateTrackDataGrid.
    ''' </summary>
    Private Sub FormatTrackDataGrid()
        Try

            dgvTrackData.Columns.Clear()
            dgvTrackData.Rows.Clear()

            With dgvTrackData
                'Common properties to set for every datagrid
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeColumns = False
                .AllowUserToResizeRows = False
                .AllowUserToOrderColumns = False
                .MultiSelect = False
                .ReadOnly = True
                .RowHeadersVisible = False
                .ColumnHeadersVisible = False
                .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
                .ColumnHeadersDefaultCellStyle.Font = fntNormalSize
                .DefaultCellStyle = NewDefaultCellStyle(dgvTrackData)
                .RowsDefaultCellStyle = New DataGridViewCellStyle
                .RowTemplate.Height = 17
                .AllowUserToResizeColumns = False
                .AllowUserToOrderColumns = False
                .DefaultCellStyle.ForeColor = clrText
                .BorderStyle = BorderStyle.None
                .CellBorderStyle = DataGridViewCellBorderStyle.None
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                .StandardTab = True
                .ScrollBars = ScrollBars.None
                ' With the grid disabled and the selection colours matched to the background, any
                ' selected row looks the same as the others.
                .Enabled = False
                .BackgroundColor = Me.BackColor
                .DefaultCellStyle.BackColor = Me.BackColor
                .RowsDefaultCellStyle.SelectionBackColor = BackColor
                .AlternatingRowsDefaultCellStyle.BackColor = Me.BackColor
                ' With the colour scheme on, normal, selected and alternating text all use
                ' clrText; otherwise selected text takes the colour of lblTemp.
                If clsReferenceData.UseColourScheme Then
                    .DefaultCellStyle.ForeColor = clrText
                    .RowsDefaultCellStyle.SelectionForeColor = clrText
                    .AlternatingRowsDefaultCellStyle.ForeColor = clrText
                Else
                    .RowsDefaultCellStyle.SelectionForeColor = lblTemp.ForeColor
                End If

                .RowCount = 0
                ' A zero column count is the condition PopulateTrackDataGrid checks before it adds
                ' the first column.
                .ColumnCount = 0
            End With

            intNextTrackDataRow = 0
            intNextTrackDataColumn = 0

        Catch GeneralException As Exception
            ErrorProcess(GeneralException)
        End Try
    End Sub

    ''' <summary>
    ''' Writes each value into the next cell in column-major order, four rows per column and at most
    ''' three columns, adding each column the first time the counter reaches it. Example: calls one
    ''' to four fill rows 0 to 3 of column 0; the fourth moves the counter to column 1, row 0, so
    ''' call five adds column 2's predecessor TrackDataColumn2 and writes row 0, and call six writes
    ''' row 1.
    ''' </summary>
    Private Sub PopulateTrackDataGrid(ByVal CellData As String)

        Dim dgcTrackDataColumn1, dgcTrackDataColumn2, dgcTrackDataColumn3 As DataGridViewTextBoxColumn
        Try

            ' After twelve values the column counter is 3, so further calls are ignored.
            If intNextTrackDataColumn > 2 Then Exit Sub
            If intNextTrackDataColumn = 0 And dgvTrackData.ColumnCount = 0 Then
                dgcTrackDataColumn1 = New DataGridViewTextBoxColumn
                dgcTrackDataColumn1.Name = "TrackDataColumn1"
                dgcTrackDataColumn1.SortMode = DataGridViewColumnSortMode.NotSortable
                dgcTrackDataColumn1.Width = 73
                dgvTrackData.Columns.Add(dgcTrackDataColumn1)
                intNextTrackDataRow = 0
            End If
            If intNextTrackDataColumn = 1 And dgvTrackData.ColumnCount = 1 Then
                dgcTrackDataColumn2 = New DataGridViewTextBoxColumn
                dgcTrackDataColumn2.Name = "TrackDataColumn2"
                dgcTrackDataColumn2.SortMode = DataGridViewColumnSortMode.NotSortable
                dgcTrackDataColumn2.Width = 73
                dgvTrackData.Columns.Add(dgcTrackDataColumn2)
                intNextTrackDataRow = 0
            End If
            If intNextTrackDataColumn = 2 And dgvTrackData.ColumnCount = 2 Then
                dgcTrackDataColumn3 = New DataGridViewTextBoxColumn
                dgcTrackDataColumn3.Name = "TrackDataColumn3"
                dgcTrackDataColumn3.SortMode = DataGridViewColumnSortMode.NotSortable
                dgcTrackDataColumn3.Width = 73
                dgvTrackData.Columns.Add(dgcTrackDataColumn3)
                intNextTrackDataRow = 0
            End If
            ' Rows are only created while the first column fills; later columns reuse those rows
            ' because RowCount is already large enough.
            If dgvTrackData.RowCount < intNextTrackDataRow + 1 Then
                dgvTrackData.RowCount = intNextTrackDataRow + 1
                dgvTrackData.Rows(intNextTrackDataRow).Height = 17
            End If

            dgvTrackData.Rows(intNextTrackDataRow).Cells(intNextTrackDataColumn).Value = CellData

            intNextTrackDataRow = intNextTrackDataRow + 1
            ' After the fourth row (index 3) the next value starts at the top of the next column.
            If intNextTrackDataRow > 3 Then
                intNextTrackDataColumn = intNextTrackDataColumn + 1
                intNextTrackDataRow = 0
            End If
        Catch GeneralException As Exception
            ErrorProcess(GeneralException)
        End Try
    End Sub

    ''' <summary>
    ''' Only a move that began with a mouse-down on the splitter stores the new distance and redoes
    ''' the layout (skipped during initial load); moves caused by code, such as the one in the
    ''' resize handler, leave the stored position unchanged.
    ''' </summary>
    Private Sub sptTrack_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles sptTrack.SplitterMoved
        Try

            If blnsptTrackMoving Then
                intSptTrackPosition = sptTrack.SplitterDistance
                If Not blnInitialLoad Then
                    SizeAndPositionControls()
                End If
            End If
            blnPnlTrackThumbanilResized = False

            ' The flag is cleared after every move, so a later move by code is not taken for a
            ' drag.
            blnsptTrackMoving = False

        Catch GeneralException As Exception
            ErrorProcess(GeneralException)
        End Try
    End Sub

    Private Sub sptTrack_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles sptTrack.MouseDown
        Try
            blnsptTrackMoving = True
            blnPnlTrackThumbanilResized = False
        Catch GeneralException As Exception
            ErrorProcess(GeneralException)
        End Try
    End Sub

    Private Sub sptTrack_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles sptTrack.Resize
        Try
            ' Restores the stored distance on each resize so the splitter keeps the dragged
            ' position; a value out of the allowed range raises an exception, which goes to
            ' ErrorProcess.
            sptTrack.SplitterDistance = intSptTrackPosition
        Catch GeneralException As Exception
            ErrorProcess(GeneralException)
        End Try
    End Sub

    ''' <summary>
    ''' Outside both initial-load phases, rebuilds the thumbnails for the new panel size, hiding the
    ''' panel while it is rebuilt. The calls run in order: count, add boxes, size and position them
    ''' with the width and height counts, place the page labels, then count the pages.
    ''' </summary>
    Private Sub pnlTrackThumbnail_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlTrackThumbnail.Resize
        Try
            If Not blnInitialLoad And Not blnWindowsInitialLoad Then
                blnPnlTrackThumbanilResized = True
                sender.Visible = False
                CalculateNumberOfPictureBoxes(pnlTrackThumbnail)
                AddPictureBoxesToForm(sender)
                SizeAndPositionPictureBoxes(intNumberPicturesWide, intNumberPicturesHigh, sender)
                PositionPageNumberLabels(sender)
                CalculateNumberOfPages(sender)
                sender.Visible = True
            End If
        Catch GeneralException As Exception
            ErrorProcess(GeneralException)
        End Try
    End Sub

    Private Sub rtbTrackNotes_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles rtbTrackNotes.LinkClicked
        Try
            ' Passes the clicked link text to xdg-open, the desktop opener on Linux-style systems,
            ' which opens it with the default application.
            Process.Start("xdg-open", e.LinkText)
        Catch GeneralException As Exception
            ErrorProcess(GeneralException)
        End Try
    End Sub

    Private Sub rtbSongLyrics_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles rtbSongLyrics.LinkClicked
        Try
            Process.Start("xdg-open", e.LinkText)
        Catch GeneralException As Exception
            ErrorProcess(GeneralException)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the wishlist recordset only when one of the wishlist update flags is set, filters it
    ''' to the selected artist, applies the stored sort, refills the grid, then sizes the Notes
    ''' column and the rows.
    ''' </summary>
    Private Sub PopulateWishlistFields()
        Dim intNotesWidth As Integer
        Dim dgvrTemp As DataGridViewRow
        Dim dgvTemp As DataGridView

        Try
            intNotesWidth = 0

            'Update the wishlist recordset if required
            If updateDetails.WishlistMajorUpdate Or updateDetails.WishlistMinorUpdate Or updateDetails.WishlistArtistRoleUpdate Or _
                                      updateDetails.WishlistArtistUpdate Then
                SelectWishlistDetailsForArtist(rsWishlistDetails, "")
                rsWishlistDetails.Sort = "ArtistSortName"
            End If
            'Apply the recordset filter
            If SelectedNode.WishlistArtistSortName = "-1" Then
                rsWishlistDetails.Filter = adFilterNone
            Else
                ' The name goes through FormatApostrophe before it is placed inside the
                ' single-quoted filter text.
                rsWishlistDetails.Filter = "ArtistSortName = '" & FormatApostrophe(SelectedNode.WishlistArtistSortName) & "'"
            End If

            'Retrieve and set the default sort (it may have been altered)
            rsDataGridProperties.Filter = "DataGridName = '" & dgvWishlist.Name & "' and ColumnName = 'ArtistSortName'"
            ' The sort is read from the stored ArtistSortName column settings, replacing any sort
            ' a user applied through the header.
            rsWishlistDetails.Sort = CStr(rsDataGridProperties.Fields("SortField").Value)
            rsDataGridProperties.Filter = adFilterNone

            'Remove any sorting glyphs
            dgvTemp = dgvWishlist
            RemoveSortingGlyphs(dgvTemp)
            dgvWishlist = dgvTemp

            'Populate the datagrid
            GenericPopulateDatagrid(dgvWishlist, dgvWishlist.Name, rsWishlistDetails, -1, False, "")
            dgvWishlist.ClearSelection()

            'Calculate the point at which wrapping/no wrapping is applied for the Notes column
            dgvWishlist.Columns("Notes").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCellsExceptHeader
            intNotesWidth = dgvWishlist.Columns("Notes").Width
            dgvWishlist.Columns("Notes").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            rsDataGridProperties.Filter = "DataGridName = '" & dgvWishlist.Name & "' and ColumnName = 'Notes'"

            'Set no wrapping for the Notes column (to allow the column width to reflect the default column width)
            For Each dgvrTemp In dgvWishlist.Rows
                dgvrTemp.Cells("Notes").Style.WrapMode = DataGridViewTriState.False
            Next
            ' The column takes the larger of the measured width and the stored default. Example:
            ' content 120 with default 200 gives 200; content 350 gives 350.
            If intNotesWidth < rsDataGridProperties("DefaultColumnWidth").Value Then
                dgvWishlist.Columns("Notes").Width = rsDataGridProperties("DefaultColumnWidth").Value
            Else
                dgvWishlist.Columns("Notes").Width = intNotesWidth
            End If

            'Set wrapping for the Notes column (after the column width has been finalized)
            For Each dgvrTemp In dgvWishlist.Rows
                ' Wrapping is turned on only after the width is fixed, so long notes wrap inside
                ' the final width instead of changing it.
                dgvrTemp.Cells("Notes").Style.WrapMode = DataGridViewTriState.True
            Next
            rsDataGridProperties.Filter = adFilterNone

            'Autosize the displayed rows (in case the max row height has been exceeded or if any row heights are too small)
            For Each dgvrTemp In dgvWishlist.Rows
                ' Each row is fitted to its content, and rows under 25 pixels are set to 17.
                ' Example: a row autosized to 22 becomes 17, while one of 40 keeps 40.
                dgvWishlist.AutoResizeRow(dgvrTemp.Index)
                If dgvrTemp.Height < 25 Then
                    dgvrTemp.Height = 17
                End If
            Next

        Catch GeneralException As Exception
            ErrorProcess(GeneralException)
        End Try
    End Sub

    Private Sub dgvWishlist_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvWishlist.CellDoubleClick
        Try
            Me.Cursor = Cursors.WaitCursor
            'Open the maintain wishlist screen
            If blnAllowMaintain Then
                ' The Id cell of the clicked row is passed to the maintenance screen, after which
                ' the selection is cleared and the treeview rebuilt.
                MaintainWishlist(CInt(sender.Rows(e.RowIndex).Cells("Id").Value))
                sender.ClearSelection()
                PopulateTreeview(False, False, False)
            End If
            Me.Cursor = Cursors.Default
        Catch GeneralException As Exception
            ErrorProcess(GeneralException)
        End Try
    End Sub

End Class
