' Maintains the multi-track song grid and the additional-composer grid of the track maintenance
' form. The composer grid is filled from shared recordsets filtered to the selected track. The
' multi-track grid gets rows from the song selection form and is edited through cell validation, a
' right-click menu and click toggling. Lookups set a Filter on a shared recordset and then clear
' it, so other code sees the full set again. When blnNameConcatenated is set and blnTrackMainSong
' is not, adding a song or ending a Name edit rebuilds txtName from the main song name and each
' row's name.
Partial Public Class frmMaintainTrack
    Inherits System.Windows.Forms.Form

    ' boolean to indicate if the form is initialising

    ' number of combo boxes added for the additional composers

    ' boolean to indicate if track name has already been concatenated

    ' boolean to indicate if track is main track


    Private Sub SelectComposerRoleComboBoxItem(ComboBoxNumber As Object, _
                                                       ComposerRoleName As Object)

        ' Finds the role combo for a composer row by control name, so row 2 uses
        ' "cmbComposerRole2". If no such control is in the panel, the lookup gives Nothing and the
        ' assignment below throws into ErrorProcess.
        Dim cboTemp As ComboBox

        Try
            cboTemp = New ComboBox

            ' set reference to the combo box
            cboTemp = pnlAdditionalComposers.Controls.Item("cmbComposerRole" & ComboBoxNumber)

            ' A DBNull role and a blank or all-space role both select index 0. Any other text is
            ' selected by value, so it must match an item already in the combo's list.
            If IsDBNull(ComposerRoleName) Then
                cboTemp.SelectedIndex = 0

            ElseIf Len(Trim(ComposerRoleName)) > 0 Then
                cboTemp.SelectedItem = ComposerRoleName
            Else
                cboTemp.SelectedIndex = 0
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs ReselectDataGridRow so the highlighted composer row matches the clicked one.
    ''' </summary>
    Private Sub dgvAdditionalComposers_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dgvAdditionalComposers.MouseClick

        Try
            ' ensure the selected row is the one that was clicked
            ReselectDataGridRow(sender)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Button enabling is refreshed each time focus enters a composer cell, whether by mouse or
    ''' keyboard.
    ''' </summary>
    Private Sub dgvAdditionalComposers_CellEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAdditionalComposers.CellEnter

        Try
            EnableAdditionalComposerGridButtons()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Scrolls the surrounding panel in steps of 17 pixels per row, using the index of the row
    ''' selected when the arrow key is pressed.
    ''' </summary>
    Private Sub dgvAdditionalComposers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvAdditionalComposers.KeyDown

        Try
            'NB KeyPress doesn't return up/down keys, hence using KeyDown
            If dgvAdditionalComposers.RowCount > 0 Then
                If e.KeyCode = Keys.Up Then
                    If dgvAdditionalComposers.SelectedRows.Count > 0 Then
                        ' Up from row 3 sets the scroll to 17 * 2 = 34, the top of row 2. Row 0
                        ' has nothing above it, so it is skipped.
                        If dgvAdditionalComposers.SelectedRows(0).Index > 0 Then
                            ' move so that above row is visible if cursor goes above visible area
                            pnlAdditionalComposers.VerticalScroll.Value = 17 * (dgvAdditionalComposers.SelectedRows(0).Index - 1)
                        End If
                    End If
                End If
                If e.KeyCode = Keys.Down Then
                    ' Down from row 3 sets the scroll to 17 * 3 = 51, which keeps row 4 in view.
                    ' The last row is skipped because the cursor cannot move below it.
                    If dgvAdditionalComposers.SelectedRows.Count > 0 AndAlso dgvAdditionalComposers.SelectedRows(0).Index < dgvAdditionalComposers.RowCount - 1 Then
                        If dgvAdditionalComposers.SelectedRows.Count > 0 Then
                            ' move so that below row is visible if cursor goes below visible area
                            pnlAdditionalComposers.VerticalScroll.Value = 17 * dgvAdditionalComposers.SelectedRows(0).Index
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the composer grid for the selected track. A track with ID 0 gets no composers.
    ''' </summary>
    Private Sub AddComposersToDataGrid()

        ' Holds one grid row: element 0 is the composer id and element 1 is the sort name, in the
        ' grid's column order.
        Dim rowComposers(1) As Object

        Try
            If SelectedTrack.ID = 0 Then
                Exit Sub
            End If

            ' The Sequence sort sets the grid order. The role combos are created for the full
            ' RecordCount before any rows are added, so each row's combo already exists when its
            ' role is selected.
            rsSongComposer.Filter = "FK_TrackID = " & SelectedTrack.ID
            rsSongComposer.Sort = "Sequence"

            ' add any required lines to the form
            AddComposerRoleComboBoxesToForm(intNumberOfComposerRoleCombos, rsSongComposer.RecordCount)

            ' add the additional composers to the grid
            While Not rsSongComposer.EOF
                ' Moves rsComposer onto the matching composer so its Sortname can be read for this
                ' row.
                rsComposer.Filter = "id =" & rsSongComposer.Fields("FK_ComposerID").Value
                rowComposers(0) = rsSongComposer.Fields("FK_ComposerID").Value  ' artist Id
                rowComposers(1) = rsComposer.Fields("Sortname").Value  ' artist name

                dgvAdditionalComposers.Rows.Add(rowComposers)

                ' composer role
                If rsSongComposer.Fields("FK_ComposerRoleID").Value > 0 Then
                    rsComposerRole.Filter = "ID = " & rsSongComposer.Fields("FK_ComposerRoleID").Value
                    ' After the Add, RowCount - 1 is the zero-based index of the new row. For
                    ' example, the third composer uses combo 2. Roles with an id of 0 or less keep
                    ' the combo's existing selection.
                    SelectComposerRoleComboBoxItem(dgvAdditionalComposers.RowCount - 1, rsComposerRole.Fields("Name").Value)
                End If

                rsSongComposer.MoveNext()
            End While

            ' All three lookup filters are cleared so other code sees the unfiltered recordsets.
            ' This runs only when the loop finishes without an exception.
            rsComposerRole.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsComposer.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsSongComposer.Filter = ADODB.FilterGroupEnum.adFilterNone

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Handles the multi-track grid's context menu. Each action works on the first selected row,
    ''' which the right-click handler sets to the clicked row.
    ''' </summary>
    Private Sub cmsdgvMultiTrack_ItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsdgvMultiTrack.ItemClicked

        Dim objMenuItem As Object
        Dim strSongName As String
        Dim theLyricsResult As clsMaintainLyricsResult

        Try
            objMenuItem = e.ClickedItem

            ' Only menu items are acted on; any other strip item is ignored. The menu is closed
            ' and the wait cursor shown before the chosen action runs.
            If objMenuItem.GetType.Name = "ToolStripMenuItem" Then
                sender.close()
                Me.Cursor = Cursors.WaitCursor

                Select Case e.ClickedItem.Name

                    Case "SongMaintain"

                        ' menu in Multi Track name column - maintain Song
                        If dgvMultiTrack.SelectedRows(0).Cells("SongID").Value > 0 Then
                            strSongName = ""

                            ' Reads the song's name before MaintainSong can change it. The old
                            ' name is then replaced inside the row's Name text, so "Old (live)"
                            ' becomes "New (live)" and any surrounding text is kept.
                            rsSong.Filter = "Id = " & dgvMultiTrack.SelectedRows(0).Cells("SongID").Value
                            strSongName = rsSong.Fields("Name").Value
                            rsSong.Filter = ADODB.FilterGroupEnum.adFilterNone
                            MaintainSong(dgvMultiTrack.SelectedRows(0).Cells("SongID").Value, False)

                            dgvMultiTrack.SelectedRows(0).Cells("Name").Value = Replace(dgvMultiTrack.SelectedRows(0).Cells("Name").Value, _
                                                                                            strSongName, _
                                                                                            clsSelectedSong.Name)
                            ' The instrumental cell holds "a" when the maintained song is
                            ' instrumental and an empty string otherwise.
                            If clsSelectedSong.Instrumental Then
                                dgvMultiTrack.SelectedRows(0).Cells("TrackInstrumental").Value = "a"
                            Else
                                dgvMultiTrack.SelectedRows(0).Cells("TrackInstrumental").Value = ""
                            End If
                        End If

                    Case "SongChange"

                        ' menu in Multi Track name column - change to an alternative song
                        ChangeSong(cmsdgvMultiTrack.Name)

                    Case "LyricsMaintain"

                        ' menu in Multi Track name column - maintain song lyrics
                        If dgvMultiTrack.SelectedRows(0).Cells("SongID").Value > 0 Then

                            theLyricsResult = MaintainSongLyrics(dgvMultiTrack.SelectedRows(0).Cells("SongID").Value)
                            ' A cancelled lyrics edit leaves the instrumental cell unchanged.
                            If Not theLyricsResult.isCancelled Then
                                If theLyricsResult.isInstrumental Then
                                    dgvMultiTrack.SelectedRows(0).Cells("TrackInstrumental").Value = "a"
                                Else
                                    dgvMultiTrack.SelectedRows(0).Cells("TrackInstrumental").Value = ""
                                End If
                            End If
                        End If
                End Select

                ' Focus goes back to txtLength with the caret after its last character, whichever
                ' action ran.
                txtLength.Focus()
                txtLength.SelectionStart = Len(txtLength.Text)
                Me.Cursor = Cursors.Default
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the song selection form, clears out rows whose songs no longer exist, and appends the
    ''' chosen song as a new, unsaved sub-track.
    ''' </summary>
    Private Sub AddMultiTrack()

        Dim Row As DataGridViewRow
        Dim strSongNames As String
        Dim strFirstSongName As String
        Dim strNewSubNumber As String

        Try

            strFirstSongName = ""
            strSongNames = ""
            ' These two flags are set only around OpenForm. blnSelectSongOkButton is turned back
            ' off as soon as the call returns.
            blnSelectSongOkButton = True
            blnTrackTextButton = False
            OpenForm(frmSelectSong)
            blnSelectSongOkButton = False

            ' remove existing songs
            For Each Row In New System.Collections.ArrayList(dgvMultiTrack.Rows)
                ' Loops over a copy of the rows because RemoveAt changes the live collection. A
                ' row is removed when its SongId finds no record in rsSong. Rows with SongId 0 are
                ' never checked.
                If Row.Cells("SongId").Value > 0 Then

                    rsSong.Filter = "ID = " & Row.Cells("SongId").Value
                    If rsSong.RecordCount = 0 Then
                        dgvMultiTrack.Rows.RemoveAt(Row.Index)
                    End If
                    rsSong.Filter = ADODB.FilterGroupEnum.adFilterNone

                End If
            Next

            ' A song ID above 0 means the selection form returned a song. The new row gets TrackID
            ' 0, so it has no saved track yet, and length 0, which shows as an empty length cell.
            If clsSelectedSong.ID > 0 Then

                ' get song name and add to currently selected string of song names

                rsSong.Filter = "Id = " & clsSelectedSong.ID
                strNewSubNumber = ""
                strNewSubNumber = CalculateTrackSubNumber()

                AddItemToMultiTrackGrid(0, clsSelectedSong.ID, strNewSubNumber, rsSong.Fields("Name").Value, 0, rsSong.Fields("Instrumental").Value)
                rsSong.Filter = ADODB.FilterGroupEnum.adFilterNone

                ' Selects the new last row and its Name cell, then refreshes the grid buttons for
                ' that selection.
                dgvMultiTrack.Rows(dgvMultiTrack.RowCount - 1).Selected = True
                dgvMultiTrack.Rows(dgvMultiTrack.RowCount - 1).Cells("Name").Selected = True
                EnableMultiTrackGridButtons()

            End If

            ' check if main Track - if so, no subtrack names are created or added
            If blnTrackMainSong Then

            ElseIf blnNameConcatenated Then
                ' The name is rebuilt only after it has already been concatenated once. For a main
                ' track, txtName is left as it is.
                txtName.Text = ConcatenateMultiTrackName()
            End If

            ' reset clsSelectedSong
            ResetSongClass(clsSelectedSong)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Appends an empty row and then fills it by column name. It relies on the new row's index
    ''' being the row count read before the Add. A length of 0 shows as an empty cell, and
    ''' Instrumental is stored as "a" or an empty string.
    ''' </summary>
    Public Sub AddItemToMultiTrackGrid(TrackID As Integer, _
                                       SongID As Integer, _
                                       SubNumber As String, _
                                       Name As String, _
                                       Length As Integer, _
                                       Instrumental As Boolean)

        Try

            Dim lngRowNumber As Integer = 0
            lngRowNumber = dgvMultiTrack.Rows.Count
            dgvMultiTrack.Rows.Add()
            dgvMultiTrack.Rows(lngRowNumber).Cells("TrackId").Value = TrackID
            dgvMultiTrack.Rows(lngRowNumber).Cells("SongID").Value = SongID
            dgvMultiTrack.Rows(lngRowNumber).Cells("TrackSubNumber").Value = SubNumber
            dgvMultiTrack.Rows(lngRowNumber).Cells("Name").Value = Name

            If Instrumental Then
                dgvMultiTrack.Rows(lngRowNumber).Cells("TrackInstrumental").Value = "a"
            Else
                dgvMultiTrack.Rows(lngRowNumber).Cells("TrackInstrumental").Value = ""
            End If

            If Length = 0 Then
                dgvMultiTrack.Rows(lngRowNumber).Cells("TrackLength").Value = ""
            Else
                dgvMultiTrack.Rows(lngRowNumber).Cells("TrackLength").Value = Length
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the track name from the main song name, if any, followed by each grid row's name,
    ''' joined with " / ". For example, main "Medley" with rows "A" and "B" gives "Medley / A / B";
    ''' with no main song it gives "A / B". On an exception the result stays the empty string set
    ''' here.
    ''' </summary>
    Private Function ConcatenateMultiTrackName() As String

        ConcatenateMultiTrackName = ""

        Try

            Dim Row As DataGridViewRow
            Dim strTrackName As String
            strTrackName = ""

            If SelectedTrack.FK_SongID > 0 Then
                rsSong.Filter = "Id = " & SelectedTrack.FK_SongID
                strTrackName = rsSong.Fields("Name").Value
                rsSong.Filter = ADODB.FilterGroupEnum.adFilterNone
            End If

            For Each Row In dgvMultiTrack.Rows
                If Len(strTrackName) = 0 Then
                    strTrackName = Row.Cells("Name").Value
                Else
                    strTrackName = strTrackName & " / " & Row.Cells("Name").Value
                End If
            Next

            ' A result longer than 255 characters is cut to its first 150. The warning is not
            ' shown while blnInitalLoad is set.
            If Len(strTrackName) > 255 Then
                strTrackName = Mid(strTrackName, 1, 150)
                If Not blnInitalLoad Then
                    DisplayMessagebox("Concatention Incomplete", _
                    "The concatented track name is longer than the maximum length for a track name", _
                    MsgBoxStyle.OkOnly)
                End If
            End If

            ConcatenateMultiTrackName = strTrackName
            ' Setting the flag makes later song adds and Name edits keep rebuilding txtName.
            blnNameConcatenated = True

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function

    Private Sub dgvMultiTrack_CellEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvMultiTrack.CellEnter

        Try
            ' Button enabling is refreshed each time focus enters a multi-track cell.
            EnableMultiTrackGridButtons()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub dgvMultiTrack_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dgvMultiTrack.MouseClick

        Dim hti As DataGridView.HitTestInfo
        Dim dgv As DataGridView
        Dim colIndex As Integer
        Dim rowIndex As Integer

        Try
            ' select the cell which was right clicked and activate appropriate context menu
            ' set dgv based on where you right clicked
            dgv = CType(sender, DataGridView)
            ' The hit test uses the click's client coordinates, so a click outside the cells gives
            ' a type other than Cell and nothing further happens.
            hti = dgv.HitTest(e.X, e.Y)

            ' ensure the selected row is the one that was clicked
            ReselectDataGridRow(sender)

            If e.Button = MouseButtons.Right Then
                If hti.Type = DataGridViewHitTestType.Cell Then
                    ' The menu is rebuilt on each right-click, then shown at the screen cursor
                    ' position. The clicked row is then selected so the menu actions work on it.
                    PopulateContextMenu(Me.Name, sender.name, "MultiTrack", "", cmsdgvMultiTrack)
                    cmsdgvMultiTrack.Show(sender.Cursor.position.x, sender.Cursor.position.y)
                    dgvMultiTrack.Rows(hti.RowIndex).Selected = True
                End If
            Else
                If hti.Type = DataGridViewHitTestType.Cell Then
                    colIndex = 0
                    ' The toggle reads the grid's current cell rather than the hit-test cell,
                    ' after ReselectDataGridRow has run.
                    colIndex = sender.CurrentCell.ColumnIndex
                    rowIndex = 0
                    rowIndex = sender.CurrentCell.RowIndex

                    Select Case sender.columns(colIndex).name
                        Case "TrackInstrumental"
                            ' Clicking switches the instrumental flag between "" and "a". An empty
                            ' cell (Nothing) also equals "" in VB, so it becomes "a". Clicking is
                            ' the only way to change this flag, because CellBeginEdit cancels
                            ' editing in this column.
                            If dgvMultiTrack.Rows(rowIndex).Cells(colIndex).Value = "" Then
                                dgvMultiTrack.Rows(rowIndex).Cells(colIndex).Value = "a"
                            Else
                                dgvMultiTrack.Rows(rowIndex).Cells(colIndex).Value = ""
                            End If
                    End Select
                End If
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub dgvMultiTrack_CellValidating(sender As Object, e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvMultiTrack.CellValidating

        Try

            ' A negative row or column index ends validation at once, so no column checks run.
            If e.RowIndex < 0 Or e.ColumnIndex < 0 Then
                ' NB This occurs when ESC is pressed
                Exit Sub
            End If

            If dgvMultiTrack.Columns(e.ColumnIndex).Name = "TrackLength" Then

                ' validate the dgvMultiTrack grid
                ' if validation error - cell moves back to fix
                If Len(Trim(e.FormattedValue)) > 0 Then
                    ' A non-blank length must pass ValidateTime and then ValidateSeconds; a blank
                    ' length is accepted. On failure the cell is cancelled and put back into edit
                    ' mode, so the user stays on it.
                    If ValidateTime(e.FormattedValue) Then
                        If ValidateSeconds(e.FormattedValue) Then
                        Else
                            e.Cancel = True
                            dgvMultiTrack.BeginEdit(False)
                        End If
                    Else
                        e.Cancel = True
                        dgvMultiTrack.BeginEdit(False)
                    End If
                End If
            End If

            If dgvMultiTrack.Columns(e.ColumnIndex).Name = "TrackSubNumber" Then
                ' Sub numbers can be up to 4 characters: "12a" passes and "12345" is rejected.
                If Len(e.FormattedValue) > 4 Then
                    DisplayMessagebox("Invalid sub number", _
                     "Maximum length of sub number is " & 4 & " characters", _
                     MsgBoxStyle.OkOnly)
                    e.Cancel = True
                    dgvMultiTrack.BeginEdit(False)
                End If
            End If

            If dgvMultiTrack.Columns(e.ColumnIndex).Name = "Name" Then
                ' An empty name and a name over 255 characters are both rejected. This matches the
                ' 255 limit used when concatenating.
                If Len(e.FormattedValue) > 255 _
                    Or Len(e.FormattedValue) = 0 Then
                    DisplayMessagebox("Invalid name", _
                     "The Track Name must be 1-" & 255 & " characters long", _
                     MsgBoxStyle.OkOnly)
                    e.Cancel = True
                    dgvMultiTrack.BeginEdit(False)
                End If

            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub dgvMultiTrack_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvMultiTrack.CellEndEdit

        Try
            ' CellEndEdit runs after the value has been committed, so the rebuilt name includes
            ' the new text.
            If dgvMultiTrack.Columns(e.ColumnIndex).Name = "Name" Then
                If blnTrackMainSong Then
                    ' check if main Track - if so, no subtrack names are created or added
                ElseIf blnNameConcatenated Then
                    ' Runs after the edited value is committed to the cell.
                    txtName.Text = ConcatenateMultiTrackName()
                End If
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub dgvMultiTrack_CellBeginEdit(sender As Object, _
                                    e As DataGridViewCellCancelEventArgs) Handles dgvMultiTrack.CellBeginEdit

        Try
            ' if an attempt is made to edit the instrumental flag cell, cancel the edit
            If dgvMultiTrack.Columns(e.ColumnIndex).Name = "TrackInstrumental" Then
                ' Editing is cancelled for the instrumental column, which is changed only by
                ' clicking. Exceptions in this handler are discarded instead of being passed to
                ' ErrorProcess.
                e.Cancel = True
            End If

        Catch ex As Exception
        End Try

    End Sub

    Private Sub btnSubTrackAdd_Click(sender As System.Object, e As System.EventArgs) Handles btnMultiTrackAdd.Click

        Try
            ' Shows the wait cursor while AddMultiTrack runs. AddMultiTrack reports its own
            ' exceptions through ErrorProcess.
            Me.Cursor = Cursors.WaitCursor
            AddMultiTrack()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

End Class
