' Lets the user browse songs in a grid, narrow them by song name and composer, and either pick one
' song for a track or add, maintain and delete songs, depending on the shared flag
' blnSelectSongOkButton. On load, rsSelectSong is built and sorted by the stored grid settings,
' and the grid runs in virtual mode, so CellValueNeeded reads each cell by positioning that
' recordset. The filter boxes, programmatic header sorting and the add, maintain and delete
' actions all rebuild the same two-slot filter arrays and repopulate the grid through
' PopulateJITDataGrid. A picked song leaves through clsSelectedSong.ID, and blnResetVariables
' decides whether FormClosed clears that object.
Option Explicit On

Public Class frmSelectSong

    ''' <summary>
    ''' True only while Load is running, so the column width and order handlers ignore the layout
    ''' changes made during formatting.
    ''' </summary>
    Private blnInitialLoad As Boolean = False
    ''' <summary>
    ''' Gates double-click maintenance: a left click on a cell sets it, while a right click on a
    ''' cell or any header click clears it.
    ''' </summary>
    Private blnAllowMaintain As Boolean = False
    ''' <summary>
    ''' Read by FormClosed: True means clsSelectedSong is reset on close. SelectSong is the only
    ''' place that sets it to False, so a chosen song ID outlives the form.
    ''' </summary>
    Private blnResetVariables As Boolean = True
    ''' <summary>
    ''' Set when reading a cell fails, so the cell is retried only once from its own row; a good
    ''' read or a second failure clears it.
    ''' </summary>
    Private blnDataGridError As Boolean = False

    ''' <summary>
    ''' Filter texts passed to PopulateJITDataGrid; slot 0 holds the song name filter and slot 1 the
    ''' composer filter, each paired with the field name at the same index in arrFilterField.
    ''' </summary>
    Private arrFilter(1) As String
    ''' <summary>
    ''' Field names matching arrFilter by index: every refresh in this form sets slot 0 to SortName
    ''' and slot 1 to ComposerDisplayName.
    ''' </summary>
    Private arrFilterField(1) As String

    ''' <summary>
    ''' Runs on every activation, including when a modal child form closes, so focus returns to the
    ''' name filter with the caret after its last character.
    ''' </summary>
    Private Sub frmSelectSong_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            txtFilterName.Focus()
            txtFilterName.SelectionStart = Len(txtFilterName.Text)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A close by SelectSong keeps clsSelectedSong for the caller, because blnResetVariables is
    ''' False then; any other close clears it.
    ''' </summary>
    Private Sub frmSelectSong_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If blnResetVariables Then
                ResetSongClass(clsSelectedSong)
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: the form stays hidden while it is laid out, the recordset must exist
    ''' before the grid is formatted and sorted, and virtual mode with the filters is set before the
    ''' first PopulateJITDataGrid call.
    ''' </summary>
    Private Sub frmSelectSong_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            '*** Invisible
            Me.Visible = False
            Me.Cursor = Cursors.WaitCursor
            ' Set before formatting so column width and display index changes made by
            ' GenericFormatDatagrid are not passed on as user changes; cleared again only at the
            ' end of a successful load.
            blnInitialLoad = True

            '*** Set the icon
            Me.Icon = frmMain.Icon

            '*** Format form
            FormatForm(Me)
            FormatContextMenuStrip(cmsSelectSong)
            FormatContextMenuStrip(cmsDgvSelectSong)

            '*** Control sizing and positioning
            SizeAndPositionControls()

            '*** Set tooltips
            SetToolTipText()

            '*** Set caption to "select song for track" if opened in select song for track mode, otherwise "select song"
            If blnSelectSongOkButton Then
                ' Select-for-track mode; btnExit acts as Cancel in this mode.
                Me.Text = "Select Song For Track"

            Else
                Me.Text = "Select Song"

            End If

            '*** Set exit button tooltip
            If blnSelectSongOkButton Then
                ' These three tooltips overwrite the ones SetToolTipText set a few lines earlier,
                ' so the text here is what the user sees.
                ttp.SetToolTip(btnExit, "Cancel")
            Else
                ttp.SetToolTip(btnExit, "Exit")
            End If

            '*** Set Show All tooltip
            ttp.SetToolTip(btnShowAll, "Show all Songs")

            '*** Set the filter tooltip
            ttp.SetToolTip(txtFilterName, "Filter Songs")

            '*** Populate rsSelectSong
            PopulateSelectSongRecordset()

            '*** Format datagrid
            GenericFormatDatagrid(dgvSelectSong, dgvSelectSong.Name, cmsSelectSong, False, True, True, True, True, True, True)

            '*** Sort datagrid (Sort name)
            rsDataGridProperties.Filter = "DataGridName = '" & dgvSelectSong.Name & "' and ColumnName = 'SortName'"
            ' The properties recordset is filtered to the single row for this grid's SortName
            ' column, and its SortField value becomes the recordset sort, so the initial order
            ' follows the stored setting rather than the grid.
            rsSelectSong.Sort = CStr(rsDataGridProperties("SortField").Value)

            '*** Reset datagrid filter
            rsDataGridProperties.Filter = adFilterNone

            '*** JIT populate datagrid
            dgvSelectSong.VirtualMode = True

            '*** filter 1
            arrFilter(0) = Trim$(txtFilterName.Text)
            ' Both filter slots start from the current text box contents, with spaces trimmed, so
            ' empty boxes give unfiltered rows.
            arrFilterField(0) = "SortName"

            '*** filter 2
            arrFilter(1) = Trim$(txtFilterComposerName.Text)
            arrFilterField(1) = "ComposerDisplayName"

            ' Passes clsSelectedSong.ID, the same argument used by the filter refresh and
            ' AddNewSong; the header sort passes intSelectedItemID and DeleteSelectedSong passes
            ' 0.
            PopulateJITDataGrid(rsSelectSong, dgvSelectSong, dgvSelectSong.Name,
                                "NormalHeight", arrFilter, arrFilterField, clsSelectedSong.ID, False)

            '*** Enable/disable buttons
            SetButtonState()

            '*** Center on parent
            Me.CenterToParent()

            '*** Wait cursor off
            Me.Cursor = Cursors.Default
            ' Cleared before the form is shown, so any later column resize or reorder by the user
            ' reaches ChangeColumnWidth or ChangeColumnOrder.
            blnInitialLoad = False

            '*** Visible
            Me.Visible = True

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lays out controls top to bottom from fixed pixel sizes. Each position is derived from the
    ''' control above it, and the form height is computed last from the button row.
    ''' </summary>
    Private Sub SizeAndPositionControls()
        'Set size and position of controls on form

        Try

            '*** width
            Me.Width = 580

            '*** fraSelectSong
            fraSelectSong.Width = Me.ClientSize.Width - 14
            ' With a frame height of 300, the grid below gets 300 - 7 - 15 = 278 pixels, leaving a
            ' 15-pixel top margin and a 7-pixel bottom margin inside the frame.
            fraSelectSong.Left = 7
            fraSelectSong.Top = 3
            fraSelectSong.Height = 300

            '*** dgvSelectSong
            dgvSelectSong.Top = 15
            dgvSelectSong.Left = 7
            dgvSelectSong.Height = fraSelectSong.Height - 7 - 15
            dgvSelectSong.Width = fraSelectSong.Width - 14

            '*** fraFilter
            fraFilter.Left = dgvSelectSong.Left
            ' 3 + 300 + 5 = 308, so the filter frame sits 5 pixels below the song frame.
            fraFilter.Top = CInt(fraSelectSong.Top + fraSelectSong.Height + 5.0)
            fraFilter.Width = fraSelectSong.Width

            '*** lblFilterName
            lblFilterName.Width = 100
            lblFilterName.Height = 21
            lblFilterName.Top = 15
            lblFilterName.Left = 7
            lblFilterName.TextAlign = ContentAlignment.MiddleRight

            '*** txtFilterName
            txtFilterName.Top = lblFilterName.Top
            txtFilterName.Width = 232
            txtFilterName.Height = 21
            ' 7 + 100 + 7 = 114; the composer box below uses the same sum, so the two boxes line
            ' up.
            txtFilterName.Left = lblFilterName.Left + lblFilterName.Width + 7

            '*** lblFilterComposerName
            lblFilterComposerName.Top = lblFilterName.Top + lblFilterName.Height + 7
            lblFilterComposerName.Left = 7
            lblFilterComposerName.Width = 100
            lblFilterComposerName.Height = 21
            lblFilterComposerName.TextAlign = ContentAlignment.MiddleRight

            '*** txtFilterComposerName
            txtFilterComposerName.Top = lblFilterComposerName.Top
            txtFilterComposerName.Width = 232
            txtFilterComposerName.Height = 21
            txtFilterComposerName.Left = lblFilterComposerName.Left + lblFilterComposerName.Width + 7

            '*** btnShowAll
            btnShowAll.Height = 24
            btnShowAll.Width = 57
            ' 114 + 232 + 7 = 353, so Show All sits to the right of the composer box.
            btnShowAll.Left = txtFilterComposerName.Left + txtFilterComposerName.Width + 7

            '*** fraFilter
            fraFilter.Height = txtFilterComposerName.Top + txtFilterComposerName.Height + 7
            ' Overwrites the width set earlier from fraSelectSong: 353 + 57 + 7 = 417. The height
            ' above is 43 + 21 + 7 = 71, where 43 is the composer label's top, 15 + 21 + 7.
            fraFilter.Width = btnShowAll.Left + btnShowAll.Width + 7

            '*** btnShowAll
            btnShowAll.Top = CInt((fraFilter.Height - btnShowAll.Height) / 2)

            '*** Width/height for remaining buttons
            btnAddNew.Width = 57
            btnMaintain.Width = 57
            btnDelete.Width = 57
            btnExit.Width = 57
            btnAddNew.Height = 24
            btnMaintain.Height = 24
            btnDelete.Height = 24
            btnExit.Height = 24
            btnOk.Width = 57
            btnOk.Height = 24
            btnText.Width = 57
            btnText.Height = 24
            btnBonusText.Width = 85
            btnBonusText.Height = 24

            '*** Position the buttons (adds, deletes, exits, cancels)
            If blnSelectSongOkButton Then
                ' Delete is hidden in selection mode whether or not the text buttons are shown.
                btnDelete.Visible = False
                btnExit.Text = "&Cancel"

                '*** If select song for Track mode
                If blnTrackTextButton Then

                    ' *** Ok
                    btnOk.Left = CInt((Me.Width - 450) / 2)

                    '*** Add new Song
                    btnAddNew.Left = btnOk.Left + btnOk.Width + 20

                    '*** Maintain Song
                    btnMaintain.Left = btnAddNew.Left + btnAddNew.Width + 20

                    '*** Add text
                    btnText.Left = btnMaintain.Left + btnMaintain.Width + 20

                    '*** Add bonus text
                    btnBonusText.Left = btnText.Left + btnText.Width + 20

                    '*** Cancel
                    btnExit.Left = btnBonusText.Left + btnBonusText.Width + 20

                    '*** Otherwise select song for Track Type mode
                Else
                    ' Four 57-pixel buttons with three 20-pixel gaps take 4 * 57 + 3 * 20 = 288,
                    ' so (580 - 288) / 2 = 146 centres OK, Add, Maintain and Cancel.
                    btnOk.Left = CInt((Me.Width - 288) / 2)
                    btnAddNew.Left = btnOk.Left + btnOk.Width + 20
                    btnMaintain.Left = btnAddNew.Left + btnAddNew.Width + 20
                    btnExit.Left = btnMaintain.Left + btnMaintain.Width + 20
                    btnText.Visible = False
                    btnBonusText.Visible = False
                End If

            Else

                '*** Add new
                btnAddNew.Left = CInt((Me.Width - 288) / 2)

                '*** Maintain
                btnMaintain.Left = btnAddNew.Left + btnAddNew.Width + 20

                '*** Delete
                btnDelete.Left = btnMaintain.Left + btnMaintain.Width + 20

                '*** Exit
                btnExit.Left = btnDelete.Left + btnDelete.Width + 20

                '*** Ok
                btnOk.Visible = False
                ' Only Add, Maintain, Delete and Exit remain visible in maintenance mode.
                btnText.Visible = False
                btnBonusText.Visible = False
            End If

            '*** Position the buttons (adds, deletes, exits, cancels)
            btnAddNew.Top = fraFilter.Top + fraFilter.Height + 7
            ' All buttons share the top of btnAddNew, which is 308 + 71 + 7 = 386, including those
            ' that are hidden.
            btnMaintain.Top = btnAddNew.Top
            btnDelete.Top = btnAddNew.Top
            btnExit.Top = btnAddNew.Top
            btnOk.Top = btnAddNew.Top
            btnText.Top = btnAddNew.Top
            btnBonusText.Top = btnAddNew.Top

            '*** height
            Me.Height = btnAddNew.Top + btnAddNew.Height + 7 + BorderSize + SystemInformation.CaptionHeight

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub SetToolTipText()
        'Set tooltip text for the controls
        Try
            ' Load overwrites the tooltips for btnExit, btnShowAll and txtFilterName after this
            ' runs.
            ttp.SetToolTip(btnOk, "Select song")
            ttp.SetToolTip(btnAddNew, "Add song")
            ttp.SetToolTip(btnMaintain, "Maintain song")
            ttp.SetToolTip(btnDelete, "Delete song")
            ttp.SetToolTip(btnBonusText, "Add bonus text")
            ttp.SetToolTip(btnText, "Add text")
            ttp.SetToolTip(btnExit, "Exit")
            ttp.SetToolTip(btnShowAll, "Show all")
            ttp.SetToolTip(txtFilterName, "Filter song")

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' In virtual mode the grid asks for each visible cell here, so the recordset is the only data
    ''' source and no values are stored in the grid.
    ''' </summary>
    Private Sub dgvSelectSong_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles dgvSelectSong.CellValueNeeded
        Try
            ' An empty recordset or the shared blnDataGridClear flag leaves the cell blank rather
            ' than moving the recordset.
            If rsSelectSong.RecordCount = 0 Or blnDataGridClear Then
                Exit Sub
            End If

            ' Positions from the first record each time, so the grid row index is the offset into
            ' the recordset's current sort and filter: row 5 reads the sixth record.
            rsSelectSong.MoveFirst()

            '*** The first try and the retry both read the cell's own row
            rsSelectSong.Move(e.RowIndex)

            '*** In the case of an error, and multiple artists displayed...
            If rsSelectSong("MoreComposers").Value = "Y" And dgvSelectSong.Columns(e.ColumnIndex).Name = "ComposerDisplayName" Then

                ' Songs flagged with more composers get a composer string built by
                ' FormatSongComposers from the song Id instead of the stored single-composer
                ' field.
                e.Value = FormatSongComposers(CStr(rsSelectSong.Fields("Id").Value), 0, "DisplayName")

            Else
                '*** Get the value
                e.Value = rsSelectSong(dgvSelectSong.Columns(e.ColumnIndex).Name).Value

            End If

            ' A good read clears the flag, so a later failure on another cell gets its own retry.
            blnDataGridError = False

        Catch ex As Exception
            'Caused by "download all lyrics" command clicked but dialogbox not confirmed
            If blnDataGridError Then
                ' The retry failed as well, so the cell is left empty.
                blnDataGridError = False
            Else
                ' Setting the flag before the recursive call makes a second failure take the other
                ' branch, so the retry runs at most once per failure.
                blnDataGridError = True
                ' Retries once with blnDataGridError set.
                Call dgvSelectSong_CellValueNeeded(sender, e)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The hit test is taken from the click position before ReselectDataGridRow runs, so the
    ''' clicked row and area come from the click itself.
    ''' </summary>
    Private Sub dgvSelectSong_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvSelectSong.MouseClick
        Dim ht As System.Windows.Forms.DataGridView.HitTestInfo
        Dim dgv As DataGridView
        Try
            '*** Store dgv 
            dgv = CType(sender, DataGridView)
            '*** hit test
            ht = dgv.HitTest(e.X, e.Y)

            '*** myDataGrid1_MouseClick code changes item (and row number). Reselect our item whatever item was clicked
            Call ReselectDataGridRow(CType(sender, DataGridView))

            ' A right click on a cell builds the row menu for the Song entity and shows it at the
            ' cursor; the clicked row is then selected so menu actions read SelectedRows(0).
            If e.Button = Windows.Forms.MouseButtons.Right Then
                If ht.Type = System.Windows.Forms.DataGridViewHitTestType.Cell Then

                    '*** right-clicked show menu
                    Call PopulateContextMenu(Me.Name, CStr(sender.name), "Song", "", cmsDgvSelectSong)
                    Me.cmsDgvSelectSong.Show(sender.Cursor.position.x, sender.Cursor.position.y)

                    '*** select row
                    dgvSelectSong.Rows.Item(ht.RowIndex).Selected = True

                    ' Blocks the double-click maintain path after a right click.
                    blnAllowMaintain = False

                End If
            Else
                If ht.Type = System.Windows.Forms.DataGridViewHitTestType.Cell Then

                    ' Only a left or other non-right click on a cell allows the next double-click
                    ' to open maintenance.
                    blnAllowMaintain = True

                End If
            End If

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicks on headers arrive with RowIndex -1: selection mode filters them out
    ''' explicitly, and maintenance mode relies on the header click having cleared blnAllowMaintain.
    ''' </summary>
    Private Sub dgvSelectSong_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvSelectSong.CellDoubleClick
        Try

            Me.Cursor = Cursors.WaitCursor

            Call ReselectDataGridRow(CType(sender, DataGridView))

            '*** Do action depending upon which mode was invoked
            If blnSelectSongOkButton Then
                ' Header double-clicks give -1, so only data rows select a song.
                If e.RowIndex >= 0 Then
                    Call SelectSong()
                End If
            Else
                ' In track mode a double-click on a row selects; in maintenance mode only after a
                ' plain left click on a cell.
                If blnAllowMaintain Then
                    Call MaintainSelectedSong()
                End If
            End If

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Any header click clears blnAllowMaintain first, so a double-click on a header never opens
    ''' maintenance.
    ''' </summary>
    Private Sub dgvSelectSong_ColumnHeaderMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvSelectSong.ColumnHeaderMouseClick
        Try
            blnAllowMaintain = False

            If e.Button = Windows.Forms.MouseButtons.Left Then

                '*** Programmatic sorting (to non-string database field) if set within column properties (as determined by CustomSortOrder)
                If dgvSelectSong.Columns(e.ColumnIndex).SortMode = DataGridViewColumnSortMode.Programmatic Then
                    ' The recordset is re-sorted first, then the filters are rebuilt and the grid
                    ' is repopulated, because the rows must be re-read in the new order.
                    Call GenericColumnSorting(rsSelectSong, dgvSelectSong, dgvSelectSong.Name, dgvSelectSong.Columns(e.ColumnIndex))
                    arrFilter(0) = Trim$(txtFilterName.Text)
                    arrFilterField(0) = "SortName"
                    arrFilter(1) = Trim$(txtFilterComposerName.Text)
                    arrFilterField(1) = "ComposerDisplayName"
                    ' Unlike the other refreshes, this one passes the shared intSelectedItemID
                    ' rather than clsSelectedSong.ID.
                    PopulateJITDataGrid(rsSelectSong, dgvSelectSong, dgvSelectSong.Name,
                                        "NormalHeight", arrFilter, arrFilterField, intSelectedItemID, False)

                    '*** Select first row
                    If dgvSelectSong.RowCount > 0 Then
                        ' After a re-sort the selection goes to the first row and the clicked
                        ' column's cell; with no rows nothing is selected.
                        dgvSelectSong.Rows(0).Selected = True
                        dgvSelectSong.Rows(0).Cells(e.ColumnIndex).Selected = True
                    End If

                End If

            Else

                '*** right-clicked show menu
                Me.cmsSelectSong.Show(sender.Cursor.position.x, sender.Cursor.position.y)

            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the index of the first entry in SelectedRows in the shared intCtrlSelectedRow; an
    ''' empty grid or an empty selection leaves the old value.
    ''' </summary>
    Private Sub dgvSelectSong_CellMouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvSelectSong.CellMouseDown
        Try

            If sender.rowcount > 0 Then
                If sender.SelectedRows.count > 0 Then
                    '*** Get the control selected row (multi-select)
                    intCtrlSelectedRow = CInt(sender.SelectedRows(0).Index)
                End If
            End If
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    Private Sub dgvSelectSong_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvSelectSong.KeyDown
        Try

            ' With no rows, Enter falls through to the grid's normal handling.
            If dgvSelectSong.RowCount > 0 Then

                '*** return - bring up maintain detail
                If e.KeyCode = Keys.Enter Then

                    '*** Do action depending upon which mode was invoked
                    If blnSelectSongOkButton Then
                        Call btnOk_Click(sender, e)
                    Else
                        Call btnMaintain_Click(sender, e)
                    End If

                    ' Stops the Enter from also reaching the grid's own Enter handling and the
                    ' KeyPress event.
                    e.SuppressKeyPress = True
                End If
            End If


        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub dgvSelectSong_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvSelectSong.ColumnWidthChanged
        Try
            ' Layout changes made during Load are skipped so only user changes reach
            ' ChangeColumnWidth.
            If blnInitialLoad Then
                Exit Sub
            End If

            Call ChangeColumnWidth(CType(sender, DataGridView), CStr(sender.Name), e.Column.Name)

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    Private Sub dgvSelectSong_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvSelectSong.ColumnDisplayIndexChanged
        Try
            ' Same guard as the width handler: reordering done while formatting is not passed to
            ' ChangeColumnOrder.
            If blnInitialLoad Then
                Exit Sub
            End If
            Call ChangeColumnOrder(CType(sender, DataGridView), CStr(sender.Name))

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    Private Sub dgvSelectSong_RowPrePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) Handles dgvSelectSong.RowPrePaint
        '*** Change cell color to light blue if selected
        Try
            ' Every row's painting goes through PaintRowWithoutFocusRectangle, so selection colour
            ' is drawn there rather than by the grid's defaults.
            PaintRowWithoutFocusRectangle(CType(sender, DataGridView), e)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the arrow keys move the grid selection while typing in either filter box, so the user
    ''' need not leave the text box.
    ''' </summary>
    Private Sub txtFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFilterName.KeyDown, txtFilterComposerName.KeyDown
        '*** Up/down arrow keys move datagrid row
        Try
            ' The checks below read SelectedRows.Item(0), so an empty grid must return first.
            If dgvSelectSong.RowCount = 0 Then
                Exit Sub
            End If

            ' Moves one row up unless the first row is selected: index 3 goes to 2, index 0 stays.
            If e.KeyCode = Keys.Up And dgvSelectSong.SelectedRows.Item(0).Index > 0 Then
                dgvSelectSong.Rows.Item(dgvSelectSong.SelectedRows.Item(0).Index - 1).Selected = True
                dgvSelectSong.Rows.Item(dgvSelectSong.SelectedRows.Item(0).Index).Cells("SortName").Selected = True
            End If

            ' Moves one row down unless the last row is selected: with 10 rows, index 9 stays.
            If e.KeyCode = Keys.Down And dgvSelectSong.SelectedRows.Item(0).Index < dgvSelectSong.RowCount - 1 Then
                dgvSelectSong.Rows.Item(dgvSelectSong.SelectedRows.Item(0).Index + 1).Selected = True
                dgvSelectSong.Rows.Item(dgvSelectSong.SelectedRows.Item(0).Index).Cells("SortName").Selected = True
            End If

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    Private Sub txtFilter_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFilterName.KeyPress, txtFilterComposerName.KeyPress
        Try
            ' With no rows there is nothing to select or maintain, so Enter is ignored.
            If dgvSelectSong.RowCount = 0 Then
                Exit Sub
            End If

            '*** enter - bring up maintain detail
            If e.KeyChar = ControlChars.Cr Then


                '*** Do action depending upon which mode was invoked
                If blnSelectSongOkButton Then
                    ' Same mode split as the grid's KeyDown: OK in selection mode, Maintain
                    ' otherwise.
                    Call btnOk_Click(sender, e)
                Else
                    Call btnMaintain_Click(sender, e)
                End If

                ' Marks the Enter character as handled so the text box does not process it.
                e.Handled = True

            End If
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Either box rebuilds both slots, so the name and composer filters always apply together;
    ''' trimmed text means input of only spaces filters nothing.
    ''' </summary>
    Private Sub txtFilter_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilterName.TextChanged, txtFilterComposerName.TextChanged
        Try
            '*** filter 1
            arrFilter(0) = Trim$(txtFilterName.Text)
            arrFilterField(0) = "SortName"

            '*** filter 2
            arrFilter(1) = Trim$(txtFilterComposerName.Text)
            arrFilterField(1) = "ComposerDisplayName"

            '*** Refresh the data grid
            PopulateJITDataGrid(rsSelectSong, dgvSelectSong, dgvSelectSong.Name,
                                "NormalHeight", arrFilter, arrFilterField, clsSelectedSong.ID, False)

            '*** Reset buttons
            SetButtonState()

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnShowAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowAll.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            '*** Clear text
            txtFilterName.Text = ""
            txtFilterComposerName.Text = ""

            '*** This will trigger a change event (which will refresh the datagrid)
            txtFilterName.Focus()
            txtFilterName.SelectionStart = Len(txtFilterName.Text)
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    Private Sub cmsSelectSong_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsSelectSong.ItemClicked
        Try
            Dim obj As Object

            obj = e.ClickedItem

            ' Clicks on non-menu items, such as separators, are ignored.
            If obj.GetType().Name = "ToolStripMenuItem" Then
            Else
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            '*** Do context menu bit
            Call GenericContextMenuClick(dgvSelectSong, dgvSelectSong.Name, True, sender, e)

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    Private Sub cmsDgvSelectSong_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsDgvSelectSong.ItemClicked
        Dim obj As Object

        Try
            obj = e.ClickedItem

            ' Only real menu items run an action; anything else returns before the cursor changes.
            If obj.GetType().Name = "ToolStripMenuItem" Then
            Else
                Exit Sub
            End If

            '*** close menu
            sender.close()

            Me.Cursor = Cursors.WaitCursor

            ' Item names must match those added by PopulateContextMenu for the Song entity;
            ' unknown names do nothing.
            Select Case e.ClickedItem.Name
                Case "LyricsImport"
                    '*** Lyrics...

                    '*** Exit if no internet connection
                    If Not IsConnectedToInternet(True) Then
                        ' This early exit restores the cursor itself because the reset at the end
                        ' is skipped.
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If

                    '*** Import lyrics
                    Call GetLyricsArtistUnknown(CInt(dgvSelectSong.SelectedRows.Item(0).Cells("ID").Value), True, False, True)

                Case "SongAdd"
                    '*** Add Song

                    Call AddNewSong()

                Case "SongMaintain"
                    '*** Maintain Song

                    Call MaintainSelectedSong()

                Case "SongDelete"
                    '*** Delete Song

                    cmsDgvSelectSong.Close()

                    Call DeleteSelectedSong()

                Case "LyricsMaintain"
                    '*** Maintain Lyrics

                    Call MaintainSongLyrics(CInt(dgvSelectSong.SelectedRows.Item(0).Cells("ID").Value))

            End Select

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The grid's Enter key and the filter boxes' Enter key also reach this handler in selection
    ''' mode.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try

            Me.Cursor = Cursors.WaitCursor

            '*** Do action 
            Call SelectSong()

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNew.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            '*** Do action 
            Call AddNewSong()

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnMaintain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaintain.Click
        Try

            Me.Cursor = Cursors.WaitCursor

            '*** Do action 
            Call MaintainSelectedSong()

            Me.Cursor = Cursors.Default


        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            '*** Do action 
            Call DeleteSelectedSong()

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Closes with blnResetVariables True, so FormClosed clears clsSelectedSong, and
    ''' frmMaintainTrack is told this is a text action rather than the main song.
    ''' </summary>
    Private Sub btnText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnText.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            '*** Note that this is a maintain track text action.
            frmMaintainTrack.blnTrackMainSong = False

            blnResetVariables = True
            Me.Close()
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnBonusText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBonusText.Click
        ' Stays open after the bonus text action; only btnText, btnExit and SelectSong close the
        ' form.
        Try
            Me.Cursor = Cursors.WaitCursor

            '*** Launch Add Bonus Text class (as this form has been called from Track Maintain form)...
            Call AddBonusTextTrack()

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Cancel or Exit always clears clsSelectedSong on close.
            blnResetVariables = True
            Me.Close()
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Add is never disabled; Delete, Maintain and OK need at least one row because they read the
    ''' selected row.
    ''' </summary>
    Private Sub SetButtonState()
        'Enable/disable buttons based on whether or not dgvSelectSong has any rows
        Try
            If dgvSelectSong.RowCount = 0 Then
                btnDelete.Enabled = False
                btnMaintain.Enabled = False
                btnOk.Enabled = False
            Else
                btnDelete.Enabled = True
                btnMaintain.Enabled = True
                btnOk.Enabled = True
            End If

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    Private Sub SelectSong()
        'Select song for track
        Try
            ' Stores the chosen ID before closing and sets blnResetVariables False, so FormClosed
            ' keeps clsSelectedSong for the caller.
            clsSelectedSong.ID = CInt(dgvSelectSong.SelectedRows.Item(0).Cells("ID").Value)
            blnResetVariables = False
            Me.Close()

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Always rebuilds the recordset after AddSong returns, whether or not a song was added, while
    ''' maintain and delete rebuild only if hasSongDataChanged.
    ''' </summary>
    Private Sub AddNewSong()
        'Insert new Song record
        Try

            Dim strSort As String
            strSort = ""

            '*** Get sort field
            strSort = rsSelectSong.Sort

            '*** Launch the Add Song form (as a modal)...
            Call AddSong()

            '*** Wait cursor
            Me.Cursor = Cursors.WaitCursor

            '*** Re-create recordset
            Call PopulateSelectSongRecordset()

            '*** Sort datagrid
            rsSelectSong.Sort = strSort

            '*** filter 1
            arrFilter(0) = Trim$(txtFilterName.Text)
            arrFilterField(0) = "SortName"

            '*** filter 2
            arrFilter(1) = Trim$(txtFilterComposerName.Text)
            arrFilterField(1) = "ComposerDisplayName"

            '*** Populate datagrid
            PopulateJITDataGrid(rsSelectSong, dgvSelectSong, dgvSelectSong.Name,
                                "NormalHeight", arrFilter, arrFilterField, clsSelectedSong.ID, False)

            '*** Show buttons
            SetButtonState()

            '*** Focus on first character of filter
            txtFilterName.Focus()
            txtFilterName.SelectionStart = Len(txtFilterName.Text)

            ' Sets the reset flag back so a later plain close still clears clsSelectedSong.
            blnResetVariables = True

            '*** Default cursor
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the grid only when hasSongDataChanged reports a change, so cancelling the maintain
    ''' form leaves the grid and selection as they were.
    ''' </summary>
    Private Sub MaintainSelectedSong()
        'Update Song record
        Try

            Dim strSort As String
            strSort = ""

            '*** Get sort field
            strSort = rsSelectSong.Sort

            '*** Launch the Maintain Song form (as a modal)...
            Call MaintainSong(CInt(dgvSelectSong.SelectedRows.Item(0).Cells("ID").Value), False)

            '*** Wait cursor 
            Me.Cursor = Cursors.WaitCursor

            '*** Re-create recordset if change data happened
            If hasSongDataChanged() = True Then
                Call PopulateSelectSongRecordset()
                '*** Sort datagrid
                rsSelectSong.Sort = strSort

                '*** filter 1
                arrFilter(0) = Trim$(txtFilterName.Text)
                arrFilterField(0) = "SortName"

                '*** filter 2
                arrFilter(1) = Trim$(txtFilterComposerName.Text)
                arrFilterField(1) = "ComposerDisplayName"

                '*** Populate datagrid
                PopulateJITDataGrid(rsSelectSong, dgvSelectSong, dgvSelectSong.Name,
                                    "NormalHeight", arrFilter, arrFilterField, clsSelectedSong.ID, False)

                '*** Reset selected song
                Call ResetSongClass(clsSelectedSong)

                '*** Show buttons
                SetButtonState()

            End If

            '*** Focus on first character of filter
            txtFilterName.Focus()
            txtFilterName.SelectionStart = Len(txtFilterName.Text)

            blnResetVariables = True

            '*** Default cursor
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    Private Sub DeleteSelectedSong()
        'Delete Song record (if row is selected)
        Try

            Dim strSort As String
            strSort = ""

            '*** Get sort field
            strSort = rsSelectSong.Sort

            '*** Launch the Delete Song form (as a modal)...
            Call DeleteSong(CInt(dgvSelectSong.SelectedRows.Item(0).Cells("ID").Value))

            '*** Wait cursor on
            Me.Cursor = Cursors.WaitCursor

            '*** Re-create recordset
            If hasSongDataChanged() = True Then
                Call PopulateSelectSongRecordset()
                '*** Sort datagrid
                rsSelectSong.Sort = strSort

                '*** Reset selected song
                Call ResetSongClass(clsSelectedSong)

                '*** filter 1
                arrFilter(0) = Trim$(txtFilterName.Text)
                arrFilterField(0) = "SortName"

                '*** filter 2
                arrFilter(1) = Trim$(txtFilterComposerName.Text)
                arrFilterField(1) = "ComposerDisplayName"

                '*** Populate datagrid
                PopulateJITDataGrid(rsSelectSong, dgvSelectSong, dgvSelectSong.Name,
                                    "NormalHeight", arrFilter, arrFilterField, 0, False)

                '*** Show buttons
                SetButtonState()

            End If

            '*** Focus on first character of filter
            txtFilterName.Focus()
            txtFilterName.SelectionStart = Len(txtFilterName.Text)

            ' Restores the default so a later close clears clsSelectedSong.
            blnResetVariables = True

            '*** Default cursor
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub


End Class
