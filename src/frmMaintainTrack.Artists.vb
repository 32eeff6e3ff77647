Imports ADODB

Partial Public Class frmMaintainTrack
    Inherits System.Windows.Forms.Form


#Region "Button Clicks"

    Private Sub btnMultiTrackTextAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMultiTrackTextAdd.Click
        'Purpose:   Add new multitrack line to multitrack listbox

        Try
            Me.Cursor = Cursors.WaitCursor

            Dim strTrackNumber As String = ""

            'Run AddMultiTrack function to add text to multi tracks grid
            strTrackNumber = CalculateTrackSubNumber()

            ' The sub-number is worked out before the row is added, so the new row gets the next
            ' number in the current format.
            AddItemToMultiTrackGrid(0, 0, strTrackNumber, "", 0, False)

            'Select the track name cell ready for typing text
            dgvMultiTrack.Rows(dgvMultiTrack.RowCount - 1).Cells("Name").Selected = True
            ' Passing False starts editing without selecting the cell's existing text.
            dgvMultiTrack.BeginEdit(False)

            Me.Cursor = Cursors.Default
        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub

    Private Sub btnMultiTrackMoveUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMultiTrackMoveUp.Click
        'Purpose:   Move multitrack entries into the correct order

        Try
            Me.Cursor = Cursors.WaitCursor

            'Migrage track from one datagrid row to the previous one and shift
            'all other rows after down one
            DataGridRowMoveUp(dgvMultiTrack, "Name", "")

            'If not a main song then concatenate name in Main Song name field
            If blnTrackMainSong = False Then
                ' The name is rebuilt only for a track that is not a main song and whose name was
                ' built from its sub-tracks, so it keeps to the new order.
                If blnNameConcatenated = True Then txtName.Text = ConcatenateMultiTrackName()
            End If

            'Enable or disable multitrack grid buttons
            EnableMultiTrackGridButtons()

            Me.Cursor = Cursors.Default
        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub

    Private Sub btnMultiTrackMoveDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMultiTrackMoveDown.Click
        'Purpose:   Move multitrack entries into the correct order

        Try
            Me.Cursor = Cursors.WaitCursor

            'Migrage track from one datagrid row to the next one and shift
            'all other rows up one
            DataGridRowMoveDown(dgvMultiTrack, "Name", "")

            'If not a main song then concatenate name in Main Song name field
            If blnTrackMainSong = False Then
                If blnNameConcatenated = True Then txtName.Text = ConcatenateMultiTrackName()
            End If

            'Enable or disable multitrack grid buttons
            EnableMultiTrackGridButtons()

            Me.Cursor = Cursors.Default
        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub

    Private Sub btnMultiTrackRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMultiTrackRemove.Click
        'Purpose: Remove a multi track

        Try
            Me.Cursor = Cursors.WaitCursor

            'Delete from database only if track already exists
            If dgvMultiTrack.CurrentRow.Cells("TrackID").Value > 0 Then DeleteData(dgvMultiTrack.CurrentRow.Cells("TrackID").Value, dgvMultiTrack.CurrentRow.Cells("TrackID").Value, "MultiTrack")

            ' The row is removed only after its TrackID has been read from CurrentRow.
            dgvMultiTrack.Rows.RemoveAt(dgvMultiTrack.CurrentRow.Index)

            'If not a main song then concatenate name in Main Song name field
            If blnTrackMainSong = False Then
                If blnNameConcatenated = True Then txtName.Text = ConcatenateMultiTrackName()
            End If

            EnableMultiTrackGridButtons()

            Me.Cursor = Cursors.Default
        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub

    Private Sub btnConcatenateTrackName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConcatenateTrackName.Click
        'Purpose: Concatenate track names from multitracks and add here

        Try
            Me.Cursor = Cursors.WaitCursor

            txtName.Text = ConcatenateMultiTrackName()

            txtLength.Focus()
            ' The caret goes to the end of the length so that typing adds to it.
            txtLength.SelectionStart = Len(txtLength.Text)

            Me.Cursor = Cursors.Default
        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub

    Private Sub btnMultiTrackAddLengths_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMultiTrackAddLengths.Click
        'Purpose: Add track lengths from multitracks and add here

        Try
            Me.Cursor = Cursors.WaitCursor

            Dim dblTrackLengthMinutes As Double
            Dim dblTrackLengthSeconds As Double
            Dim dblTotalSeconds As Double
            Dim dblTotalMinutes As Double
            Dim dblTotalTrackLength As Double
            Dim shtCounter As Short
            Dim strTrackLength As String

            dblTrackLengthMinutes = 0
            dblTotalSeconds = 0
            dblTotalTrackLength = 0
            dblTotalMinutes = 0
            dblTrackLengthSeconds = 0

            'Add track lengths of all tracks
            shtCounter = 0
            ' Blank lengths are skipped, but any other text must convert with CDbl and CLng or the
            ' exception goes to ErrorProcess. Seconds are totalled separately from minutes so that
            ' they can carry over 60.
            For shtCounter = 0 To dgvMultiTrack.RowCount - 1
                'Get track length from each track
                strTrackLength = dgvMultiTrack.Rows(shtCounter).Cells("TrackLength").Value

                'Only add if track length is an entry, if not skip
                If Len(strTrackLength) > 0 Then
                    'Convert seconds part to minutes part
                    dblTotalSeconds = dblTotalSeconds + CDbl(strTrackLength) Mod 100
                    'Get minutes part for adding
                    dblTrackLengthMinutes = dblTrackLengthMinutes + CLng(strTrackLength) \ 100
                End If
            Next

            'Convert total seconds into minutes and seconds
            dblTotalMinutes = CLng(dblTotalSeconds) \ 60
            dblTrackLengthSeconds = dblTotalSeconds - (dblTotalMinutes * 60)

            ' Lengths are stored as minutes times 100 plus seconds, so 345 means 3:45. For 345 and
            ' 230 the loop sums 75 seconds and 5 minutes; 75 \ 60 gives 1 minute and 15 seconds
            ' remain, so the total is (5 + 1) * 100 + 15 = 615, that is 6:15.
            dblTotalTrackLength = (dblTrackLengthMinutes + dblTotalMinutes) * 100 + dblTrackLengthSeconds

            'If there are no track lengths to add, leave lengths textbox blank
            If dblTotalTrackLength = 0 Then
                txtLength.Text = ""
            Else
                'Add track lengths to track length textbox
                txtLength.Text = dblTotalTrackLength
            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub

    Private Sub EnableMultiTrackGridButtons()
        'Purpose: Enable the buttons only when they can be used

        Try
            ' With no rows, only the add buttons stay enabled. The Else branch reads CurrentRow,
            ' which needs at least one row.
            If dgvMultiTrack.RowCount = 0 Then
                btnConcatenateTrackName.Enabled = False
                btnMultiTrackAddLengths.Enabled = False
                btnMultiTrackRemove.Enabled = False
                btnMultiTrackMoveUp.Enabled = False
                btnMultiTrackMoveDown.Enabled = False

                btnMultiTrackAdd.Enabled = True
                btnMultiTrackTextAdd.Enabled = True
            Else
                btnMultiTrackRemove.Enabled = True
                btnConcatenateTrackName.Enabled = True
                btnMultiTrackAddLengths.Enabled = True

                ' Move buttons are disabled at the ends of the grid, so a move can never go past
                ' the first or last row.
                If dgvMultiTrack.CurrentRow.Index = dgvMultiTrack.RowCount - 1 Then
                    btnMultiTrackMoveDown.Enabled = False
                Else
                    btnMultiTrackMoveDown.Enabled = True
                End If

                If dgvMultiTrack.CurrentRow.Index = 0 Then
                    btnMultiTrackMoveUp.Enabled = False
                Else
                    btnMultiTrackMoveUp.Enabled = True
                End If
            End If
        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub

    Private Sub btnAutoNumber_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAutoNumber.Click
        'Purpose:   Automatically number multitracks from A to Whatever

        Try
            'Default Sub Variables
            Dim dgvrQT As DataGridViewRow

            Me.Cursor = Cursors.WaitCursor

            'In case the class variable hasn't been filled in modMain - in order to determine 
            'if track has subnumber, defaults to showing it
            CalculateTrackSubNumber()

            'Get Track numbers --------------------------------------------------------------
            For Each dgvrQT In dgvMultiTrack.Rows
                Select Case strTrackSubNumberFormat
                    Case "RomanNumerals"

                        ' Roman numerals are only assigned to row indexes 0 to 25; later rows get
                        ' an empty sub-number rather than a lookup past that range.
                        If dgvrQT.Index > 25 Then
                            dgvrQT.Cells("TrackSubNumber").Value = ""
                        Else
                            dgvrQT.Cells("TrackSubNumber").Value = arrRomanNumerals(dgvrQT.Index)
                        End If

                    Case "Alphabetic"

                        ' Mid returns an empty string past the 26th row, so rows after "z" get no
                        ' letter.
                        dgvrQT.Cells("TrackSubNumber").Value = Mid("abcdefghijklmnopqrstuvwxyz", dgvrQT.Index + 1, 1)

                    Case "Numeric"

                        dgvrQT.Cells("TrackSubNumber").Value = dgvrQT.Index + 1

                    ' Unsupported formats fall back to plain 1-based numbering, the same as
                    ' Numeric. Any other format value leaves the cells as they were.
                    Case "Unsupported"

                        dgvrQT.Cells("TrackSubNumber").Value = dgvrQT.Index + 1

                End Select
            Next

            Me.Cursor = Cursors.Default
        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub


    Private Sub btnArtistAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnArtistAdd.Click
        'Purpose: Add artist entries

        Try
            Me.Cursor = Cursors.WaitCursor

            'Select and add Artist(s)
            AddArtist()

            ' Focus goes to the length box once a name exists, otherwise back to the name box,
            ' with the caret at the end.
            If Len(txtName.Text) > 0 Then
                txtLength.Focus()
                txtLength.SelectionStart = Len(txtLength.Text)
            Else
                txtName.Focus()
                txtName.SelectionStart = Len(txtName.Text)
            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub

    Private Sub AddArtist()
        'Purpose: Add artist record to database and grid

        Try
            'Default Sub Variables
            Dim dgvrQT As New DataGridViewRow

            ' The flag is raised only for the duration of the OpenForm call and lowered straight
            ' after it.
            blnSelectArtistOkButton = True
            OpenForm(frmSelectArtist)
            blnSelectArtistOkButton = False

            'Update any artists for first track
            For intRow As Integer = dgvArtists.RowCount - 1 To 0 Step -1
                dgvrQT = dgvArtists.Rows(intRow)
                ' Each grid artist is looked up again, because the select form may have renamed or
                ' deleted it.
                rsArtist.Filter = "ID = " & dgvrQT.Cells("Id").Value

                'If Artist is found in database
                If rsArtist.RecordCount > 0 Then
                    'If Artist record found, update the grid
                    dgvrQT.Cells("Name").Value = rsArtist.Fields("Name").Value
                Else
                    'remove artist
                    RemoveArtistRoleComboBox(dgvrQT.Index)
                    dgvArtists.Rows.RemoveAt(dgvrQT.Index)
                End If

                ' The filter is cleared after every lookup so the next filter and later code start
                ' from the full recordset.
                rsArtist.Filter = FilterGroupEnum.adFilterNone
            Next

            'If nothing returned from check grid, add selected Artist to data grid
            If clsSelectedArtist.ID > 0 Then

                'Check artist added hasn't already been added
                For Each dgvrQT In dgvArtists.Rows
                    'If artist is already in artist gridview, place cursor in length cell and exit
                    If dgvrQT.Cells("ID").Value = clsSelectedArtist.ID Then
                        txtLength.Focus()
                        txtLength.SelectionStart = Len(txtLength.Text)
                        ' A duplicate artist adds no row and leaves by Exit Sub, so the button and
                        ' save updates below are skipped.
                        Exit Sub
                    End If
                Next

                rsArtist.Filter = "Id = " & clsSelectedArtist.ID

                'Add artist to grid
                dgvArtists.Rows.Add(clsSelectedArtist.ID, rsArtist.Fields("Name").Value)
                rsArtist.Filter = FilterGroupEnum.adFilterNone

                'Add new combobox
                AddArtistRoleComboBoxesToForm(intNumberofArtistRoleCombos, dgvArtists.RowCount)

                ResetArtistClass(clsSelectedArtist)

                ' Combo names carry a zero-based suffix, so the newest one is
                ' intNumberofArtistRoleCombos - 1. The first artist's combo is not given focus.
                If intNumberofArtistRoleCombos > 1 Then
                    Dim cmbArtistRole As New ComboBox
                    cmbArtistRole = pnlArtists.Controls.Item("cmbArtistRole" & intNumberofArtistRoleCombos - 1)
                    cmbArtistRole.Focus()
                End If
            End If

            EnableArtistGridButtons()
            EnableSaveButtons()

        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub

    Private Sub btnArtistMoveUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnArtistMoveUp.Click
        'Purpose: Move artist records into the correct order

        Try
            Me.Cursor = Cursors.WaitCursor

            'Migrage artist from one datagrid row to the previous one and shift
            'all other rows after down one
            DataGridRowMoveUp(dgvArtists, "Name", "cmbArtistRole")

            'Enable or disable artist grid buttons
            EnableArtistGridButtons()

            If Len(txtName.Text) > 0 Then
                txtLength.Focus()
                txtLength.SelectionStart = Len(txtLength.Text)
            Else
                txtName.Focus()
                txtName.SelectionStart = Len(txtName.Text)
            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub

    Private Sub btnArtistMoveDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnArtistMoveDown.Click
        'Purpose: Move artist records into the correct order

        Try
            Me.Cursor = Cursors.WaitCursor

            'Migrage artist from one datagrid row to the next one and shift
            'all other rows up one
            DataGridRowMoveDown(dgvArtists, "Name", "cmbArtistRole")

            'Enable or disable artist grid buttons
            EnableArtistGridButtons()

            If Len(txtName.Text) > 0 Then
                txtLength.Focus()
                txtLength.SelectionStart = Len(txtLength.Text)
            Else
                txtName.Focus()
                txtName.SelectionStart = Len(txtName.Text)
            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub

    Private Sub btnArtistRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnArtistRemove.Click
        'Purpose: Remove an Artist

        Try
            Me.Cursor = Cursors.WaitCursor

            'Remove SelectArtistRoleComboBoxItem
            RemoveArtistRoleComboBox(dgvArtists.CurrentRow.Index)

            'Remove an artist
            dgvArtists.Rows.RemoveAt(dgvArtists.CurrentRow.Index)
            EnableArtistGridButtons()

            EnableSaveButtons()

            If Len(txtName.Text) > 0 Then
                txtLength.Focus()
                txtLength.SelectionStart = Len(txtLength.Text)
            Else
                txtName.Focus()
                txtName.SelectionStart = Len(txtName.Text)
            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub

    Private Sub EnableArtistGridButtons()
        'Purpose: Enable the buttons only when they can be used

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
        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub

    Private Sub btnAddArtistRole_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArtistRoleAdd.Click
        'Purpose:   Add a new artist role and add combo boxes to datagrid with all new
        '           artist roles added

        Try
            'Default Sub Variables
            Dim intCounter As Short
            Dim cboBox As ComboBox

            Me.Cursor = Cursors.WaitCursor

            intCounter = 0

            'Open ArtistRole form
            AddLookupData("Artist_Role")

            ' The name suffix is intCounter - 1, so this refills cmbArtistRole0 up to the last
            ' row's combo with the new roles.
            For intCounter = 1 To dgvArtists.RowCount
                cboBox = pnlArtists.Controls.Item("cmbArtistRole" & intCounter - 1)

                PopulateArtistRoleComboBox(cboBox)
            Next

            If Len(txtName.Text) > 0 Then
                txtLength.Focus()
                txtLength.SelectionStart = Len(txtLength.Text)
            Else
                txtName.Focus()
                txtName.SelectionStart = Len(txtName.Text)
            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub

    Private Sub SelectArtistRoleComboBoxItem(ByVal ComboBoxNumber, ByVal ArtistRoleName)
        'Purpose:   Select artist role combobox item

        Try
            'Default Sub Variables
            Dim cmbArtistRole As New ComboBox

            cmbArtistRole = pnlArtists.Controls("cmbArtistRole" & ComboBoxNumber)

            ' A null role and a blank role are handled alike: the first item is selected.
            If IsDBNull(ArtistRoleName) Then
                'If artist Role name is blank in database, select the first combobox item
                cmbArtistRole.SelectedIndex = 0
            Else
                'If artist Role name is not blank in database, try to select the role in the combobox
                'if exception (Role doesn't exist in combobox) then select the first item in the combobox
                If Len(Trim(ArtistRoleName)) > 0 Then
                    cmbArtistRole.SelectedItem = ArtistRoleName
                Else
                    cmbArtistRole.SelectedIndex = 0
                End If
            End If
        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub

#End Region


#Region "Data Grid Events"
    Private Sub dgvArtists_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvArtists.MouseClick
        'Purpose: Reselect the datagrid row so the proper record is edited if changed

        Try
            ReselectDataGridRow(CType(sender, DataGridView))
        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub

    ''' <summary>
    ''' The move buttons depend on the current row, so they are updated every time a cell is
    ''' entered.
    ''' </summary>
    Private Sub dgvArtists_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvArtists.CellEnter
        'Purpose: Enable/disable control buttons according to list box

        Try
            EnableArtistGridButtons()
        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub

    Private Sub dgvArtists_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvArtists.KeyDown
        'Purpose:   Perform key events when arrow keys and shift arrow keys are pressed keyboard
        '           in the custom date list box for multiselections

        Try
            If dgvArtists.RowCount > 0 Then
                If e.KeyCode = Keys.Up Then
                    If dgvArtists.SelectedRows.Count > 0 Then
                        If dgvArtists.SelectedRows(0).Index > 0 Then
                            ' Pressing up scrolls the panel so the row above the current selection
                            ' is at the top. The 17 pixels match the row height used to place the
                            ' combos.
                            pnlArtists.VerticalScroll.Value = (17 * (dgvArtists.SelectedRows(0).Index - 1))
                        End If
                    End If
                End If

                If e.KeyCode = Keys.Down Then
                    If dgvArtists.SelectedRows.Count > 0 AndAlso dgvArtists.SelectedRows(0).Index < dgvArtists.RowCount - 1 Then
                        If dgvArtists.SelectedRows.Count > 0 Then
                            ' Pressing down scrolls the panel to the currently selected row.
                            pnlArtists.VerticalScroll.Value = (17 * dgvArtists.SelectedRows(0).Index)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub

    Private Sub AddArtistsToDataGrid()
        'Purpose:   Add Artists and Instruments into an Artist data grid

        Try
            ' An ID of zero is a track that has not been saved yet, so it has no artist records to
            ' load.
            If SelectedTrack.ID = 0 Then Exit Sub

            rsTrackArtist.Filter = "FK_TrackID = " & SelectedTrack.ID
            ' Sorting by Sequence keeps the saved artist order, so each grid row index matches its
            ' role combo suffix.
            rsTrackArtist.Sort = "Sequence"

            'Add artist role combo boxes into form
            AddArtistRoleComboBoxesToForm(intNumberofArtistRoleCombos, rsTrackArtist.RecordCount)

            Do Until rsTrackArtist.EOF
                rsArtist.Filter = "id =" & rsTrackArtist.Fields("FK_ArtistID").Value
                dgvArtists.Rows.Add(rsTrackArtist.Fields("FK_ArtistID").Value, _
                                 rsArtist.Fields("Name").Value)

                'Select artist role
                If rsTrackArtist.Fields("FK_ArtistRoleID").Value > 0 Then
                    rsArtistRole.Filter = "ID = " & rsTrackArtist.Fields("FK_ArtistRoleID").Value
                    SelectArtistRoleComboBoxItem(dgvArtists.RowCount - 1, rsArtistRole.Fields("Name").Value)
                End If

                rsTrackArtist.MoveNext()
            Loop

            If dgvArtists.RowCount > 0 Then
                dgvArtists.Rows(0).Selected = True
                dgvArtists.Rows(0).Cells(1).Selected = True
            End If

            ' All three filters are cleared so other code sees the full recordsets.
            rsArtistRole.Filter = FilterGroupEnum.adFilterNone
            rsArtist.Filter = FilterGroupEnum.adFilterNone
            rsTrackArtist.Filter = FilterGroupEnum.adFilterNone
        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub

    Private Sub AddArtistRoleComboBoxesToForm(ByVal NumberArtistRoleComboBoxes As Integer, ByVal NumberOfArtists As Integer)
        'Purpose:   Add artist role combo boxes in one form

        Try
            'Default Sub Variables
            Dim shtArtistRoleComboBoxCounter As Short
            shtArtistRoleComboBoxCounter = 0
            Dim cmbArtistRole As ComboBox

            ' When counts already match, nothing changes, not even the grid height. When there are
            ' fewer artists than combos, no combo is removed here; only the grid height and scroll
            ' range shrink.
            If NumberArtistRoleComboBoxes = NumberOfArtists Then Exit Sub

            'Add new combobox
            If NumberArtistRoleComboBoxes < NumberOfArtists Then
                For shtArtistRoleComboBoxCounter = NumberArtistRoleComboBoxes To NumberOfArtists - 1
                    cmbArtistRole = New ComboBox

                    FormatComboBox(cmbArtistRole)

                    cmbArtistRole.Name = "cmbArtistRole" & shtArtistRoleComboBoxCounter
                    cmbArtistRole.Width = 100
                    cmbArtistRole.ItemHeight = 12
                    cmbArtistRole.Left = 0
                    cmbArtistRole.TabStop = False
                    ' Every artist row is 17 pixels tall, so combo n lines up with row n: combo 2
                    ' sits 34 pixels below the grid top.
                    cmbArtistRole.Top = dgvArtists.Top + (shtArtistRoleComboBoxCounter * 17)

                    PopulateArtistRoleComboBox(cmbArtistRole)

                    'Add example function to run when DrawItem event is fired by combobox
                    AddHandler cmbArtistRole.DrawItem, AddressOf cmb_DrawItem

                    'Add artist role combobox to form artist controls panel
                    Me.pnlArtists.Controls.Add(cmbArtistRole)

                    cmbArtistRole.BringToFront()

                    ' The class counter goes up with each combo added, so the next call starts
                    ' numbering where this one stopped.
                    intNumberofArtistRoleCombos = intNumberofArtistRoleCombos + 1
                Next
            End If

            'Set artist grid height according to number of artists in grid
            dgvArtists.Height = 17 * NumberOfArtists + 1

            'Bring datagrid to the front
            dgvArtists.BringToFront()

            ' The scroll range is one 17-pixel row per artist, the same unit used by the key
            ' handler.
            pnlArtists.VerticalScroll.Maximum = 17 * NumberOfArtists
        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub

#End Region


End Class
