' Fills the track details area of the main form for the tree node the user selected and handles
' mouse actions on the two grids in that area. PopulateTrackFields loads the track and song into
' the shared SelectedTrack and clsSelectedSong. From them it builds the header line, notes, flag
' grid, lyrics and composer line. It then shows either the albums holding the same song, as a
' detail grid or thumbnail pages, or, when no song ID was loaded, the parts of a multi-track
' entry. The mouse click handler sets blnAllowMaintain, and both double-click handlers read it
' before opening a maintain screen. Recordset filters and the loaded track and song are cleared
' again at the end, so they hold data only while the method runs.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.OleDb

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs as one fixed sequence: clear state, load track and song, write the text areas, then the
    ''' album or multi-track view, then clear everything again. If any step throws, control jumps
    ''' straight to ErrorProcess, and the flags, cursor and recordset filters stay as they were at
    ''' that point.
    ''' </summary>
    Private Sub PopulateTrackFields()
        'purpose: Show the details of the track selected
        Dim strName As String
        Dim strTemp As String
        Dim strTrackPosition As String
        Dim strLength As String
        Dim strComposer As String
        Dim strComposerList As String

        Try

            strName = ""
            strTrackPosition = ""
            strLength = ""
            strComposerList = ""
            strComposer = ""

            ' Raised for the duration of the load and lowered only at the end of the Try block.
            blnInitialLoad = True
            intSptTrackPosition = sptTrack.SplitterDistance

            ' Clearing first keeps flags and notes of the previous track from showing. When the
            ' whole song is selected, SelectedTrack stays reset, so its ID is 0 and the later
            ' branches fall back to the song's notes and Instrumental flag.
            ResetTrackVariables()
            'resets song class structure
            ResetSongClass(clsSelectedSong)

            If SelectedNode.Selected = "E" Then
                'Entire song is selected instead of the track
                PopulateSongClass(clsSelectedSong, SelectedNode.SongID)
            Else
                ' The filter narrows rsTrack to the one track, and its ID is read from the current
                ' record. If no record matches, reading the field throws and the whole load ends
                ' in ErrorProcess.
                rsTrack.Filter = "ID = " & SelectedNode.TrackID
                'populate track class variable for selected track
                PopulateTrackVariables(CInt(rsTrack.Fields("ID").Value))
                'retrieves song id linked to this track

                If SelectedTrack.FK_SongID > 0 Then
                    'Get the song details
                    PopulateSongClass(clsSelectedSong, SelectedTrack.FK_SongID)
                End If
            End If

            'populate details window with track details

            If SelectedNode.Selected = "E" Then
                ' For a whole-song selection the header is just the song name, with no position or
                ' artist.
                txtTrackName.Text = clsSelectedSong.Name
                sptTrack.Panel1.Refresh()

            Else
                'get the artist(s) for the track
                strName = ShowTrackArtists()
                ' Joins number and sub-number with a space, e.g. TrackNo 3 and TrackSubNo "b" give
                ' "3 b". A blank or all-space sub-number gives "3".
                If Len(Trim(SelectedTrack.TrackSubNo)) > 0 Then
                    strTrackPosition = SelectedTrack.TrackNo & " " & SelectedTrack.TrackSubNo
                Else
                    strTrackPosition = SelectedTrack.TrackNo
                End If

                If Len(strTrackPosition) > 0 Then
                    ' The header is assembled piecewise, e.g. "3 b - " then "Name - Artist",
                    ' giving "3 b - Name - Artist". With no position or no artist, that part and
                    ' its dash are left out.
                    txtTrackName.Text = strTrackPosition & " - "
                Else
                    txtTrackName.Text = ""
                End If

                If Len(strName) > 0 Then
                    txtTrackName.Text = txtTrackName.Text & SelectedTrack.Name & " - " & strName
                Else
                    txtTrackName.Text = txtTrackName.Text & SelectedTrack.Name
                End If

                sptTrack.Panel1.Refresh()
            End If

            'clear track notes pannel
            rtbTrackNotes.Rtf = ""

            ' With a loaded track, its notes come first and the song's notes are added after them.
            ' With no track, only the song's notes are shown.
            If SelectedTrack.ID > 0 Then

                If Len(SelectedTrack.Notes) > 0 Then
                    If Len(clsSelectedSong.Notes) > 0 Then
                        Try
                            ' Notes may be stored as RTF or plain text. Assigning plain text to
                            ' Rtf throws, so the catch shows it as plain text in fntNormalSize
                            ' instead.
                            rtbTemp.Rtf = SelectedTrack.Notes

                        Catch ex As Exception
                            rtbTemp.Rtf = ""
                            rtbTemp.Font = fntNormalSize
                            rtbTemp.Text = SelectedTrack.Notes
                        End Try

                        ' rtbTemp is a work area, so the track notes are combined with the song
                        ' notes there before anything reaches the visible box.
                        rtbTemp.AppendText(vbNewLine & vbNewLine)
                        strTemp = rtbTemp.Rtf
                        ' Drops the last 10 characters of the generated RTF, then adds the song
                        ' notes and a closing brace. The result is one RTF document: track notes,
                        ' two blank lines, song notes. This splice assumes the song notes are RTF
                        ' body text.
                        strTemp = strTemp.Substring(0, strTemp.Length - 10)
                        strTemp = strTemp & clsSelectedSong.Notes & "}"
                        rtbTrackNotes.Rtf = strTemp

                    Else
                        Try
                            rtbTrackNotes.Rtf = SelectedTrack.Notes
                        Catch ex As Exception
                            rtbTrackNotes.Rtf = ""
                            rtbTrackNotes.Font = fntNormalSize
                            rtbTrackNotes.Text = SelectedTrack.Notes
                        End Try

                    End If

                Else

                    Try
                        rtbTrackNotes.Rtf = clsSelectedSong.Notes

                    Catch ex As Exception
                        rtbTrackNotes.Rtf = ""
                        rtbTrackNotes.Font = fntNormalSize
                        rtbTrackNotes.Text = clsSelectedSong.Notes
                    End Try

                End If

            Else

                Try
                    rtbTrackNotes.Rtf = clsSelectedSong.Notes

                Catch ex As Exception

                    rtbTrackNotes.Rtf = ""
                    rtbTrackNotes.Font = fntNormalSize
                    rtbTrackNotes.Text = clsSelectedSong.Notes
                End Try

            End If

            If SelectedTrack.Length > 0 Then
                ' The custom format puts a literal colon before the last two digits, e.g. 345
                ' shows as "Length 3:45". The stored value therefore encodes minutes and seconds
                ' as digits, not total seconds. A value of 0 or less leaves the length out.
                strLength = "Length " & Format(SelectedTrack.Length, "#0:00")
            Else
                strLength = ""
            End If

            'format track datagrid
            FormatTrackDataGrid()

            'populate data grid
            If SelectedTrack.ID > 0 Then
                ' Each flag that is set calls PopulateTrackDataGrid with its own label, in this
                ' fixed order, so a track with several flags gets several calls.
                If SelectedTrack.Live Then
                    'diplay track data details (live, bonus, demo, alt etc)
                    PopulateTrackDataGrid("Live")
                End If

                If SelectedTrack.Mono Then
                    'diplay track data details (live, bonus, demo, alt etc)
                    PopulateTrackDataGrid("Mono")
                End If

                If SelectedTrack.Remastered Then
                    'diplay track data details (live, bonus, demo, alt etc)
                    PopulateTrackDataGrid("Re-mastered")
                End If

                If SelectedTrack.BonusTrack Then
                    'diplay track data details (live, bonus, demo, alt etc)
                    PopulateTrackDataGrid("Bonus")
                End If

                If SelectedTrack.Hidden Then
                    'diplay track data details (live, bonus, demo, alt etc)
                    PopulateTrackDataGrid("Hidden")
                End If

                If SelectedTrack.Instrumental Then
                    'diplay track data details (live, bonus, demo, alt etc)
                    PopulateTrackDataGrid("Instrumental")
                End If

                If SelectedTrack.Extended Then
                    'diplay track data details (live, bonus, demo, alt etc)
                    PopulateTrackDataGrid("Extended")
                End If

                If SelectedTrack.Remix Then
                    'diplay track data details (live, bonus, demo, alt etc)
                    PopulateTrackDataGrid("Remix")
                End If

                If SelectedTrack.SingleTrack Then
                    'diplay track data details (live, bonus, demo, alt etc)
                    PopulateTrackDataGrid("Single")
                End If

                If SelectedTrack.Acoustic Then
                    'diplay track data details (live, bonus, demo, alt etc)
                    PopulateTrackDataGrid("Acoustic")
                End If

                If SelectedTrack.Demo Then
                    'diplay track data details (live, bonus, demo, hidden etc)
                    PopulateTrackDataGrid("Demo")
                End If

                If SelectedTrack.Video Then
                    'diplay track data details (live, bonus, demo, hidden etc)
                    PopulateTrackDataGrid("Video")
                End If
            Else
                ' With no track loaded, the song's Instrumental flag is the only one checked.
                If clsSelectedSong.Instrumental Then
                    'diplay track data details (live, bonus, demo, alt etc)
                    PopulateTrackDataGrid("Instrumental")
                End If

            End If

            'check if track data has records
            If dgvTrackData.ColumnCount > 0 Then
                'if columns exist, populate track data
                fraTrackData.Visible = True
            Else
                ' The frame is hidden when formatting and filling left the grid with no columns.
                fraTrackData.Visible = False
            End If

            'populate track lyrics
            PopulateSongLyrics()

            ' The reference setting picks the composer name field. A setting matching none of the
            ' three cases leaves strComposer empty, so no composer text is shown.
            Select Case clsReferenceData.ViewComposerDisplayFormat
                Case "optComposerName"
                    strComposer = FormatSongComposers(CStr(clsSelectedSong.ID), SelectedTrack.ID, "Name")
                Case "optComposerSortName"
                    strComposer = FormatSongComposers(CStr(clsSelectedSong.ID), SelectedTrack.ID, "SortName")
                Case "optComposerDisplayName"
                    strComposer = FormatSongComposers(CStr(clsSelectedSong.ID), SelectedTrack.ID, "DisplayName")
            End Select
            If Len(strComposer) > 0 Then
                ' The composer text is wrapped in parentheses only when there is some.
                strComposerList = "(" & strComposer & ")"
            End If

            If Len(strLength) > 0 Then
                ' Five spaces separate the length from the composer list, e.g. "Length 3:45
                ' (composers)".
                txtTrackComposers.Text = strLength & "     " & strComposerList
            Else
                txtTrackComposers.Text = strComposerList
            End If

            ' The notes frame is shown only when the notes box ended up with text.
            If Len(rtbTrackNotes.Text) = 0 Then
                fraTrackNotes.Visible = False
            Else
                fraTrackNotes.Visible = True
            End If

            sptTrack.Panel2.Cursor = Cursors.WaitCursor

            ' A loaded song shows the albums that contain it. Otherwise the else branch lists the
            ' parts of a multi-track entry.
            If clsSelectedSong.ID > 0 Then
                ' Only one view setting is acted on, tested in this order. The Details view fills
                ' rsAlbumsWithSameSong with media type 0. The thumbnail views fill rsTemp with the
                ' node's media type. Each view reloads only when not yet loaded or when
                ' blnRefreshViewDetails asks for it.
                If clsReferenceData.ViewDetails = True Then
                    pnlTrackThumbnail.Visible = False
                    If blnViewDetailsLoaded = False Or blnRefreshViewDetails = True Then
                        dgvMultiTrack.Visible = False
                        SelectDetailsOfAlbumWithSameSong(rsAlbumsWithSameSong, clsSelectedSong.ID, arrTreeviewMediaFilter, 0)
                        ' The sort field for the album list is read from the stored grid settings
                        ' row for the ReleaseYear column. The filter is cleared right after, so
                        ' later reads of rsDataGridProperties see all rows.
                        rsDataGridProperties.Filter = "DataGridName = '" & dgvAlbumsWithSameSong.Name & "' and ColumnName = 'ReleaseYear'"
                        rsAlbumsWithSameSong.Sort = CStr(rsDataGridProperties.Fields("SortField").Value)
                        rsDataGridProperties.Filter = ADODB.FilterGroupEnum.adFilterNone
                        RemoveSortingGlyphs(dgvAlbumsWithSameSong)

                        ' Empties the first filter slot and field before PopulateJITDataGrid
                        ' receives the arrays.
                        arrFilter(0) = ""
                        arrFilterField(0) = ""
                        Call PopulateJITDataGrid(rsAlbumsWithSameSong, dgvAlbumsWithSameSong, dgvAlbumsWithSameSong.Name, "ImageHeight", arrFilter, arrFilterField, 0, True)
                        dgvAlbumsWithSameSong.ClearSelection()
                        dgvAlbumsWithSameSong.Visible = True
                    End If
                ElseIf clsReferenceData.ViewSmallThumbnails = True Then
                    dgvAlbumsWithSameSong.Visible = False
                    dgvMultiTrack.Visible = False
                    ' Each thumbnail size has its own loaded flag, so switching size forces a
                    ' rebuild while reselecting in the same size does not.
                    If blnViewSmallThumbnailLoaded = False Or blnRefreshViewDetails = True Then
                        Call ResetPictureThumbnails()
                        Call SelectDetailsOfAlbumWithSameSong(rsTemp, clsSelectedSong.ID, arrTreeviewMediaFilter, SelectedNode.MediaTypeID)
                        rsDataGridProperties.Filter = "DataGridName = '" & dgvAlbumsWithSameSong.Name & "' and ColumnName = 'ReleaseYear'"
                        rsTemp.Sort = CStr(rsDataGridProperties.Fields("SortField").Value)
                        rsDataGridProperties.Filter = ADODB.FilterGroupEnum.adFilterNone
                        'loads pictures for selected album
                        pnlTrackThumbnail.Visible = True
                        ' Runs as count, add, size and position, then pages.
                        ' SizeAndPositionPictureBoxes is given the form-level
                        ' intNumberPicturesWide and intNumberPicturesHigh.
                        Call CalculateNumberOfPictureBoxes(pnlTrackThumbnail)
                        Call AddPictureBoxesToForm(pnlTrackThumbnail)
                        Call SizeAndPositionPictureBoxes(intNumberPicturesWide, intNumberPicturesHigh, pnlTrackThumbnail)
                        Call CalculateNumberOfPages(pnlTrackThumbnail)
                        ' Marks small thumbnails as built, so the next selection skips the rebuild
                        ' unless a refresh is requested.
                        blnViewSmallThumbnailLoaded = True
                    End If

                    pnlTrackThumbnail.Visible = True
                ElseIf clsReferenceData.ViewMediumThumbnails = True Then
                    dgvAlbumsWithSameSong.Visible = False
                    dgvMultiTrack.Visible = False
                    If blnViewMediumThumbnailLoaded = False Or blnRefreshViewDetails = True Then
                        Call ResetPictureThumbnails()
                        Call SelectDetailsOfAlbumWithSameSong(rsTemp, clsSelectedSong.ID, arrTreeviewMediaFilter, SelectedNode.MediaTypeID)
                        rsDataGridProperties.Filter = "DataGridName = '" & dgvAlbumsWithSameSong.Name & "' and ColumnName = 'ReleaseYear'"
                        rsTemp.Sort = CStr(rsDataGridProperties.Fields("SortField").Value)
                        rsDataGridProperties.Filter = ADODB.FilterGroupEnum.adFilterNone
                        'loads pictures for selected album
                        pnlTrackThumbnail.Visible = True
                        Call CalculateNumberOfPictureBoxes(pnlTrackThumbnail)
                        Call AddPictureBoxesToForm(pnlTrackThumbnail)
                        Call SizeAndPositionPictureBoxes(intNumberPicturesWide, intNumberPicturesHigh, pnlTrackThumbnail)
                        Call CalculateNumberOfPages(pnlTrackThumbnail)
                        blnViewMediumThumbnailLoaded = True
                    End If

                    pnlTrackThumbnail.Visible = True
                ElseIf clsReferenceData.ViewLargeThumbnails = True Then
                    dgvAlbumsWithSameSong.Visible = False
                    dgvMultiTrack.Visible = False
                    If blnViewLargeThumbnailLoaded = False Or blnRefreshViewDetails = True Then
                        ResetPictureThumbnails()
                        Call SelectDetailsOfAlbumWithSameSong(rsTemp, clsSelectedSong.ID, arrTreeviewMediaFilter, SelectedNode.MediaTypeID)
                        rsDataGridProperties.Filter = "DataGridName = '" & dgvAlbumsWithSameSong.Name & "' and ColumnName = 'ReleaseYear'"
                        rsTemp.Sort = CStr(rsDataGridProperties.Fields("SortField").Value)
                        rsDataGridProperties.Filter = ADODB.FilterGroupEnum.adFilterNone
                        'loads pictures for selected album
                        pnlTrackThumbnail.Visible = True
                        Call CalculateNumberOfPictureBoxes(pnlTrackThumbnail)
                        Call AddPictureBoxesToForm(pnlTrackThumbnail)
                        Call SizeAndPositionPictureBoxes(intNumberPicturesWide, intNumberPicturesHigh, pnlTrackThumbnail)
                        Call CalculateNumberOfPages(pnlTrackThumbnail)
                        blnViewLargeThumbnailLoaded = True
                    End If

                    pnlTrackThumbnail.Visible = True
                End If
            Else
                ' No song ID was loaded. The lyrics and album views are cleared and the
                ' multi-track grid is rebuilt from scratch.
                rtbSongLyrics.Text = ""
                'no album exists for this media type - clear details tab
                dgvAlbumsWithSameSong.Visible = False
                pnlTrackThumbnail.Visible = False

                dgvMultiTrack.Rows.Clear()
                ' Picks the tracks on the same disc and sequence that have a MultiTrackSequence
                ' above 0, in that order. For example, three parts numbered 1, 2 and 3 at one disc
                ' position give three rows in that order.
                rsTrack.Filter = "FK_DiscID = " & SelectedTrack.FK_DiscID & " and sequence = " & SelectedTrack.Sequence & " and MultiTrackSequence > 0"
                rsTrack.Sort = "MultiTrackSequence"
                If rsTrack.RecordCount > 0 Then
                    Do While Not rsTrack.EOF
                        rsSong.Filter = "Id = " & rsTrack.Fields("Fk_SongID").Value
                        ' The fields are converted with CStr, CInt and CBool. A null value in any
                        ' of them throws and stops the loop in ErrorProcess.
                        AddItemToMultiTrackGrid(CInt(rsTrack.Fields("Id").Value), CInt(rsTrack.Fields("Fk_SongID").Value), CStr(rsTrack.Fields("TrackSubNo").Value), CStr(rsTrack.Fields("Name").Value), CInt(rsTrack.Fields("Length").Value), CBool(rsTrack.Fields("Instrumental").Value))
                        rsSong.Filter = ADODB.FilterGroupEnum.adFilterNone
                        rsTrack.MoveNext()
                    Loop
                    ' The grid is shown only when at least one part matched the filter.
                    dgvMultiTrack.Visible = True
                Else
                    dgvMultiTrack.Visible = False
                End If

            End If

            ' The cursor is restored only on the normal path. An exception skips this line.
            sptTrack.Panel2.Cursor = Cursors.Default

            ' The refresh request is consumed here, so only the next load after a request rebuilds
            ' the views.
            blnRefreshViewDetails = False

            blnInitialLoad = False

            'reset recordsets
            rsTrack.Filter = ADODB.FilterGroupEnum.adFilterNone
            ' Clearing both filters and the loaded song and track leaves nothing of this selection
            ' in them. The double-click handler therefore works from SelectedNode, not
            ' SelectedTrack.
            rsSong.Filter = ADODB.FilterGroupEnum.adFilterNone
            ResetSongClass(clsSelectedSong)

            'reset track class
            ResetTrackVariables()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Appends one part row to dgvMultiTrack. The row count is read before Add and used as the
    ''' index of the new row.
    ''' </summary>
    Public Sub AddItemToMultiTrackGrid(ByVal TrackID As Integer, ByVal SongID As Integer, ByVal SubNumber As String, ByVal Name As String, ByVal Length As Integer, ByVal Instrumental As Boolean)
        Dim intCount As Integer

        Try

            intCount = 0

            intCount = dgvMultiTrack.Rows.Count
            dgvMultiTrack.Rows.Add()
            dgvMultiTrack.Rows(intCount).Cells("TrackId").Value = TrackID
            dgvMultiTrack.Rows(intCount).Cells("SongID").Value = SongID
            dgvMultiTrack.Rows(intCount).Cells("Name").Value = Name
            dgvMultiTrack.Rows(intCount).Cells("TrackSubNumber").Value = SubNumber

            If Length > 0 Then
                ' Same minutes-and-seconds format as the track header, e.g. 210 shows as "2:10". A
                ' length of 0 or less shows blank.
                dgvMultiTrack.Rows(intCount).Cells("TrackLength").Value = Format(Length, "#0:00")
            Else
                dgvMultiTrack.Rows(intCount).Cells("TrackLength").Value = ""
            End If

            If Instrumental = True Then
                ' An instrumental part is marked with the letter "a" in its cell, and other parts
                ' leave the cell empty.
                dgvMultiTrack.Rows(intCount).Cells("TrackInstrumental").Value = "a"
            Else
                dgvMultiTrack.Rows(intCount).Cells("TrackInstrumental").Value = ""
            End If

            ' Clears any selection after each append.
            dgvMultiTrack.ClearSelection()


        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the maintain screen for the tree's selected track, not for the clicked row. It acts
    ''' only when blnAllowMaintain is true, which a left click on a cell sets in
    ''' dgvMultiTrack_MouseClick. The tree is rebuilt afterwards to show any changes.
    ''' </summary>
    Private Sub dgvMultiTrack_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvMultiTrack.CellDoubleClick
        'purpose: allow user to maintain a track

        Try

            Cursor = Cursors.WaitCursor
            'if application is in maintain mode, launch the maintain track screen 
            If blnAllowMaintain = True Then

                ' A track ID of 0, as with a whole-song node, does nothing.
                If SelectedNode.TrackID > 0 Then

                    MaintainTrack(SelectedNode.TrackID)

                    'clear selection from grid
                    dgvMultiTrack.ClearSelection()

                    PopulateTreeview(False, False, False)
                End If

            End If

            Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try


    End Sub

    ''' <summary>
    ''' A right click on a cell opens the context menu and turns maintenance off, so a following
    ''' double-click does nothing. A left click on a cell turns it on, and a click on a column
    ''' header turns it off. sender.name and sender.Cursor are late bound, so this compiles only
    ''' with Option Strict Off.
    ''' </summary>
    Private Sub dgvMultiTrack_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dgvMultiTrack.MouseClick
        'purpose: select only one row entries should overide multiselection
        '         add user to right click, context menu control
        Dim hti As DataGridView.HitTestInfo
        Dim dgvTemp As DataGridView

        Try
            dgvTemp = CType(sender, DataGridView)
            hti = dgvTemp.HitTest(e.X, e.Y)

            If e.Button = Windows.Forms.MouseButtons.Right Then
                Select Case hti.Type
                    ' A right click on a header is matched but does nothing.
                    Case DataGridViewHitTestType.ColumnHeader
                    Case DataGridViewHitTestType.Cell

                        ' Records which grid opened the menu, so the menu's handlers can tell
                        ' grids apart.
                        strSelectedContextMenuControl = sender.name

                        PopulateContextMenu(Me.Name, sender.name, "MultiTrack", "", cmsControlCell)
                        ' Cursor.Position is in screen coordinates, which is what Show(x, y)
                        ' expects.
                        cmsControlCell.Show(sender.Cursor.position.x, sender.Cursor.position.y)
                        dgvMultiTrack.Rows(hti.RowIndex).Selected = True
                        blnAllowMaintain = False

                End Select
            Else
                'not right button
                Select Case hti.Type
                    Case DataGridViewHitTestType.ColumnHeader
                        blnAllowMaintain = False
                    Case DataGridViewHitTestType.Cell
                        ' A left click deselects the clicked row instead of selecting it, while
                        ' allowing maintenance.
                        dgvMultiTrack.Rows(hti.RowIndex).Selected = False
                        blnAllowMaintain = True
                End Select
            End If


        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the maintain screen for the album in the first selected row when blnAllowMaintain is
    ''' true, then rebuilds the tree. With no selected row, SelectedRows(0) throws and the handler
    ''' ends in ErrorProcess.
    ''' </summary>
    Private Sub dgvAlbumsWithSameSong_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvAlbumsWithSameSong.CellDoubleClick
        'purpose: if the application isin "maintain" mode, double click 
        '         on album should launch the maintain screen for this album

        Try
            Cursor = Cursors.WaitCursor
            'if application is in maintain mode, launch the maintain album screen 
            If blnAllowMaintain = True Then
                Dim intRow As Integer
                ' The row index is taken before MaintainAlbum runs and reused afterwards to
                ' deselect that row.
                intRow = dgvAlbumsWithSameSong.SelectedRows(0).Index

                ' The album's ID comes from the grid's "ID" column.
                Call MaintainAlbum(CInt(dgvAlbumsWithSameSong.SelectedRows(0).Cells.Item("ID").Value))
                dgvAlbumsWithSameSong.Rows(intRow).Selected = False

                PopulateTreeview(False, False, False)
            End If
            ' The default cursor returns only on the normal path. An exception skips it.
            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub


End Class
