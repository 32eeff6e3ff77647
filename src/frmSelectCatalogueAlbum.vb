''' <summary>
''' Lets the user browse, filter, maintain and delete catalogue albums held in either rsItunesAlbum
''' or rsMP3Album; the shared strCatalogueAlbumMode string picks which one, and each branching
''' method tests it against "iTunes Music Library" and "MP3 / WMA". The grid runs in virtual mode:
''' PopulateJITDataGrid is called with the current Name and ArtistName filter pair whenever data,
''' sort or filter change, and CellValueNeeded then reads each cell by moving the chosen recordset
''' to the row index. arrFilter and arrFilterField are rebuilt from the two text boxes before each
''' repopulation, and EnableButtons follows each one so Maintain and Delete depend on whether rows
''' remain. blnInitialLoad keeps the column width and order handlers from acting while Load builds
''' the grid.
''' </summary>
Public Class frmSelectCatalogueAlbum

    ''' <summary>
    ''' True only between the start and end of Load, so that column changes made while the grid is
    ''' being formatted are not passed to ChangeColumnWidth or ChangeColumnOrder.
    ''' </summary>
    Dim blnInitialLoad As Boolean = False
    ''' <summary>
    ''' Set True by a left click on a cell and False by a right click on a cell or any header click;
    ''' a double-click opens maintenance only while it is True.
    ''' </summary>
    Dim blnAllowMaintain As Boolean = False

    Dim intSelectedItunesAlbumID As Boolean = False 'If this is set then only that ID is extracted from the table
    ''' <summary>
    ''' Starts True, so a failed first value request after the form opens is not retried.
    ''' </summary>
    Dim blnDataGridError As Boolean = True

    ''' <summary>
    ''' arrFilter and arrFilterField pair up by index, slot 0 holding the trimmed Name filter text
    ''' and slot 1 the ArtistName text; both have upper bound 1.
    ''' </summary>
    Dim arrFilter(1) As String
    Dim arrFilterField(1) As String

    Private Sub frmSelectCatalogueAlbum_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' The form stays hidden and shows a wait cursor while controls are sized and the grid
            ' is filled, and becomes visible only once layout and data are in place.
            Me.Visible = False
            Me.Cursor = Cursors.WaitCursor

            ' Raised before GenericFormatDatagrid and PopulateJITDataGrid run, because those may
            ' change column widths and order, and cleared again before the form is shown.
            blnInitialLoad = True

            'Miscellaneous
            Me.Icon = frmMain.Icon
            ' The window title carries the mode string, e.g. "Catalogue MP3 / WMA".
            Me.Text = "Catalogue " & strCatalogueAlbumMode

            'Format controls
            FormatForm(Me)
            FormatContextMenuStrip(cmsItunesAlbum)
            FormatContextMenuStrip(cmsDgvItunesAlbum)

            SizeAndPositionControls()

            SetToolTipText()

            'Format the datagrid
            GenericFormatDatagrid(dgvSelectCatalogueAlbum, dgvSelectCatalogueAlbum.Name, cmsItunesAlbum, False, True, True, True, True, True, True) 'Normal

            ' In virtual mode the grid stores no cell values; each visible cell is requested
            ' through dgvItunesAlbum_CellValueNeeded.
            dgvSelectCatalogueAlbum.VirtualMode = True
            dgvSelectCatalogueAlbum.MultiSelect = True

            'work out filter
            rsDataGridProperties.Filter = "DataGridName = '" & dgvSelectCatalogueAlbum.Name & "' and ColumnName = 'Name'"

            ' Both filter slots are filled before the first population, so any text already in the
            ' boxes is applied to the initial load.
            arrFilter(0) = Trim(Me.txtFilterName.Text)
            arrFilterField(0) = "Name"
            arrFilter(1) = Trim(Me.txtFilterArtistName.Text)
            arrFilterField(1) = "ArtistName"

            ' The SortField read from the filtered rsDataGridProperties row (this grid's Name
            ' column) becomes the recordset's sort before population; a mode matching neither case
            ' leaves the grid unpopulated.
            Select Case strCatalogueAlbumMode
                Case "iTunes Music Library"
                    'Get the data and load the grid
                    rsItunesAlbum.Sort = rsDataGridProperties.Fields("SortField").Value
                    PopulateJITDataGrid(rsItunesAlbum, dgvSelectCatalogueAlbum, dgvSelectCatalogueAlbum.Name, "NormalHeight", arrFilter, arrFilterField, intSelectedItunesAlbumID, False)
                Case "MP3 / WMA"
                    'Get the data and load the grid
                    rsMP3Album.Sort = rsDataGridProperties.Fields("SortField").Value
                    PopulateJITDataGrid(rsMP3Album, dgvSelectCatalogueAlbum, dgvSelectCatalogueAlbum.Name, "NormalHeight", arrFilter, arrFilterField, intSelectedItunesAlbumID, False)
            End Select

            ' Lifts the rsDataGridProperties filter so later readers of that recordset see all of
            ' its rows again.
            rsDataGridProperties.Filter = adFilterNone

            EnableButtons()

            'Display form centred
            Me.CenterToParent()

            Me.Cursor = Cursors.Default
            blnInitialLoad = False
            Me.Visible = True

            ' Focus goes to the Name filter with the caret placed after any existing text, so
            ' typing continues the filter.
            Me.txtFilterName.Focus()
            Me.txtFilterName.SelectionStart = Len(txtFilterName.Text)

        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    Private Sub SizeAndPositionControls()

        Try
            ' Layout uses fixed pixel values; with a width of 770 and 7-pixel margins, the album
            ' frame spans the client width minus 14.
            Me.Width = 770

            'Select Catalogue Album Group
            Me.fraSelectAlbum.Width = Me.ClientSize.Width - 14
            Me.fraSelectAlbum.Left = 7
            Me.fraSelectAlbum.Top = 3
            Me.fraSelectAlbum.Height = 300

            Me.dgvSelectCatalogueAlbum.Top = 15
            Me.dgvSelectCatalogueAlbum.Left = 7
            ' With the frame 300 high and the grid placed 15 down, the grid gets 300 - 7 - 15 =
            ' 278 pixels, leaving a 7-pixel bottom margin.
            Me.dgvSelectCatalogueAlbum.Height = Me.fraSelectAlbum.Height - 7 - 15
            Me.dgvSelectCatalogueAlbum.Width = Me.fraSelectAlbum.Width - 14

            Me.fraFilter.Left = Me.dgvSelectCatalogueAlbum.Left
            ' The filter frame sits 5 pixels below the album frame, at 3 + 300 + 5 = 308.
            Me.fraFilter.Top = Me.fraSelectAlbum.Top + Me.fraSelectAlbum.Height + 5
            Me.fraFilter.Width = Me.fraSelectAlbum.Width

            Me.lblFilterName.Width = 100
            Me.lblFilterName.Height = 21
            Me.lblFilterName.Top = 15
            Me.lblFilterName.Left = 7
            Me.lblFilterName.TextAlign = ContentAlignment.MiddleRight

            Me.txtFilterName.Top = Me.lblFilterName.Top
            Me.txtFilterName.Width = 232
            Me.txtFilterName.Height = 21
            ' Text boxes start after the 100-wide label plus two 7-pixel gaps, at 7 + 100 + 7 =
            ' 114.
            Me.txtFilterName.Left = Me.lblFilterName.Left + Me.lblFilterName.Width + 7

            ' The artist row goes one row height plus a gap below the name row, at 15 + 21 + 7 =
            ' 43.
            Me.lblFilterArtistName.Top = Me.lblFilterName.Top + Me.lblFilterName.Height + 7
            Me.lblFilterArtistName.Left = 7
            Me.lblFilterArtistName.Width = 100
            Me.lblFilterArtistName.Height = 21
            Me.lblFilterArtistName.TextAlign = ContentAlignment.MiddleRight

            Me.txtFilterArtistName.Top = Me.lblFilterArtistName.Top
            Me.txtFilterArtistName.Width = 232
            Me.txtFilterArtistName.Height = 21
            Me.txtFilterArtistName.Left = Me.lblFilterArtistName.Left + Me.lblFilterArtistName.Width + 7

            Me.btnShowAll.Height = 24
            Me.btnShowAll.Width = 57
            ' Show All sits to the right of the text boxes, at 114 + 232 + 7 = 353.
            Me.btnShowAll.Left = Me.txtFilterArtistName.Left + Me.txtFilterArtistName.Width + 7

            ' The filter frame is sized to fit its contents: height 43 + 21 + 7 = 71 and width 353
            ' + 57 + 7 = 417, which replaces the width set earlier from the album frame.
            Me.fraFilter.Height = Me.txtFilterArtistName.Top + Me.txtFilterArtistName.Height + 7
            Me.fraFilter.Width = Me.btnShowAll.Left + Me.btnShowAll.Width + 7
            ' Centres Show All vertically; (71 - 24) / 2 = 23.5 and assigning that Double to the
            ' integer Top rounds half to even, giving 24.
            Me.btnShowAll.Top = (Me.fraFilter.Height - Me.btnShowAll.Height) / 2

            'Buttons
            Me.btnExit.Width = 57
            Me.btnExit.Height = 24
            Me.btnMaintain.Width = 57
            Me.btnMaintain.Height = 24
            Me.btnLoad.Width = 114
            Me.btnLoad.Height = 24
            Me.btnDelete.Width = 57
            Me.btnDelete.Height = 24

            ' The four buttons and their gaps take 114 + 57 + 57 + 57 + 3 * 20 = 345 pixels, so
            ' the row is centred across the form width at (770 - 345) / 2 = 212.5, rounded to 212.
            Me.btnLoad.Left = (Me.Width - 345) / 2
            ' The button row sits 7 below the filter frame, at 308 + 71 + 7 = 386.
            Me.btnLoad.Top = Me.fraFilter.Top + Me.fraFilter.Height + 7

            Me.btnMaintain.Left = Me.btnLoad.Left + Me.btnLoad.Width + 20
            Me.btnMaintain.Top = Me.btnLoad.Top
            Me.btnDelete.Left = Me.btnMaintain.Left + Me.btnMaintain.Width + 20
            Me.btnDelete.Top = Me.btnMaintain.Top
            Me.btnExit.Left = Me.btnDelete.Left + Me.btnDelete.Width + 20
            Me.btnExit.Top = Me.btnDelete.Top

            ' Form height is the buttons' bottom edge plus a 7-pixel margin, with BorderSize and
            ' the caption height added so that margin falls inside the client area.
            Me.Height = Me.btnExit.Top + Me.btnExit.Height + 7 + BorderSize + SystemInformation.CaptionHeight

        Catch excError As Exception
            ErrorProcess(excError)
        End Try

    End Sub

    Private Sub SetToolTipText()

        Try
            ' Besides tooltips, the Load button's caption is set here per mode; Exit and Show All
            ' get the same tooltips whatever the mode.
            Select Case strCatalogueAlbumMode
                Case "iTunes Music Library"
                    ttp.SetToolTip(Me.btnLoad, "Load iTunes music library")
                    ttp.SetToolTip(Me.btnMaintain, "Maintain iTunes album")
                    ttp.SetToolTip(Me.btnDelete, "Delete selected iTunes album")
                    ttp.SetToolTip(Me.txtFilterName, "Filter iTunes albums")
                    Me.btnLoad.Text = "Load iTunes Library"
                Case "MP3 / WMA"
                    ttp.SetToolTip(Me.btnLoad, "Load MP3 folder")
                    ttp.SetToolTip(Me.btnMaintain, "Maintain MP3 album")
                    ttp.SetToolTip(Me.btnDelete, "Delete selected MP3 album")
                    ttp.SetToolTip(Me.txtFilterName, "Filter MP3 albums")
                    Me.btnLoad.Text = "Load MP3 Folder"
            End Select
            ttp.SetToolTip(Me.btnExit, "Exit")
            ttp.SetToolTip(Me.btnShowAll, "Show all")

        Catch excError As Exception
            ErrorProcess(excError)
        End Try

    End Sub

    Private Sub dgvItunesAlbum_CellValueNeeded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles dgvSelectCatalogueAlbum.CellValueNeeded

        Try

            Select Case strCatalogueAlbumMode
                Case "iTunes Music Library"
                    ' Reading is skipped when the recordset holds no rows or while
                    ' blnDataGridClear is set, leaving the cell empty.
                    If rsItunesAlbum.RecordCount = 0 Or blnDataGridClear Then Exit Sub

                    ' The record is located afresh for every cell: MoveFirst then Move by the row
                    ' index, so row 5 lands on the sixth record of the current filter and sort;
                    ' grid row order therefore follows the recordset's order.
                    rsItunesAlbum.MoveFirst()
                    rsItunesAlbum.Move(e.RowIndex)

                    ' Only text box columns tagged "Normal" are filled, and the column's Name must
                    ' match a recordset field name; other columns receive no value here.
                    Select Case dgvSelectCatalogueAlbum.Columns(e.ColumnIndex).CellType.Name

                        Case "DataGridViewTextBoxCell"

                            Select Case dgvSelectCatalogueAlbum.Columns(e.ColumnIndex).Tag
                                Case "Normal"
                                    e.Value = rsItunesAlbum.Fields(dgvSelectCatalogueAlbum.Columns(e.ColumnIndex).Name).Value
                            End Select

                    End Select

                Case "MP3 / WMA"
                    If rsMP3Album.RecordCount = 0 Or blnDataGridClear Then Exit Sub

                    rsMP3Album.MoveFirst()
                    rsMP3Album.Move(e.RowIndex)

                    Select Case dgvSelectCatalogueAlbum.Columns(e.ColumnIndex).CellType.Name

                        Case "DataGridViewTextBoxCell"

                            Select Case dgvSelectCatalogueAlbum.Columns(e.ColumnIndex).Tag
                                Case "Normal"
                                    e.Value = rsMP3Album.Fields(dgvSelectCatalogueAlbum.Columns(e.ColumnIndex).Name).Value
                            End Select
                    End Select

            End Select

            ' A successful read clears the flag, so the next failure earns exactly one retry.
            blnDataGridError = False

        Catch

            ' The flag is set before the handler is called again, so the same row is read only
            ' once more; if that fails too, the flag is cleared and the cell is left empty.
            If blnDataGridError Then
                blnDataGridError = False
                Exit Sub
            End If
            blnDataGridError = True

            'Error is likely to occur if the datagrid is re-sized.  An error is trapped during autoresizing.  Therefore, when the error is found
            'the data displayed in the grid in incorrect.  Therefore, the grid is re-populated providing the size has finished changing
            dgvItunesAlbum_CellValueNeeded(sender, e)

        End Try

    End Sub

    Private Sub dgvItunesAlbum_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvSelectCatalogueAlbum.MouseClick
        Try
            ' The hit test decides whether the click landed on a cell, which governs both the
            ' context menu and whether double-click maintenance is allowed.
            Dim dgv = DirectCast(sender, DataGridView)
            Dim hti = dgv.HitTest(e.X, e.Y)
            ReselectDataGridRow(sender)

            ' A right click on a cell fills and shows the row context menu at the screen cursor
            ' position, selects the clicked row, and blocks maintenance so a following
            ' double-click does nothing.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                If hti.Type = DataGridViewHitTestType.Cell Then
                    PopulateContextMenu(Me.Name, sender.name, "Album", "", cmsDgvItunesAlbum)
                    cmsDgvItunesAlbum.Show(sender.Cursor.position.x, sender.Cursor.position.y)
                    dgvSelectCatalogueAlbum.Rows(hti.RowIndex).Selected = True
                    blnAllowMaintain = False
                End If
            Else
                If (hti.Type = DataGridViewHitTestType.Cell) Then
                    blnAllowMaintain = True
                End If
            End If
        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    Private Sub dgvItunesAlbum_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSelectCatalogueAlbum.CellDoubleClick
        Try
            Me.Cursor = Cursors.WaitCursor
            ' ReselectDataGridRow runs before the check, so maintenance works on the selection as
            ' that routine leaves it.
            ReselectDataGridRow(sender)

            If blnAllowMaintain Then
                MaintainAlbum()
            End If
            Me.Cursor = Cursors.Default

        Catch excError As Exception
            ErrorProcess(excError)
        End Try

    End Sub

    Private Sub dgvItunesAlbum_ColumnHeaderMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvSelectCatalogueAlbum.ColumnHeaderMouseClick

        Try
            ' Clearing the flag here stops a double-click on a header from opening maintenance.
            blnAllowMaintain = False

            'Sort data
            If e.Button = Windows.Forms.MouseButtons.Left Then

                ' Only columns with programmatic sort mode are re-sorted; GenericColumnSorting
                ' gets the recordset and column, then the grid is rebuilt with selected ID 0 and
                ' the current filter text.
                If dgvSelectCatalogueAlbum.Columns(e.ColumnIndex).SortMode = DataGridViewColumnSortMode.Programmatic Then

                    arrFilter(0) = Trim(txtFilterName.Text)
                    arrFilterField(0) = "Name"
                    arrFilter(1) = Trim(txtFilterArtistName.Text)
                    arrFilterField(1) = "ArtistName"

                    Select Case strCatalogueAlbumMode
                        Case "iTunes Music Library"
                            GenericColumnSorting(rsItunesAlbum, dgvSelectCatalogueAlbum, dgvSelectCatalogueAlbum.Name, dgvSelectCatalogueAlbum.Columns(e.ColumnIndex))
                            PopulateJITDataGrid(rsItunesAlbum, dgvSelectCatalogueAlbum, dgvSelectCatalogueAlbum.Name, "NormalHeight", arrFilter, arrFilterField, 0, False)
                        Case "MP3 / WMA"
                            GenericColumnSorting(rsMP3Album, dgvSelectCatalogueAlbum, dgvSelectCatalogueAlbum.Name, dgvSelectCatalogueAlbum.Columns(e.ColumnIndex))
                            PopulateJITDataGrid(rsMP3Album, dgvSelectCatalogueAlbum, dgvSelectCatalogueAlbum.Name, "NormalHeight", arrFilter, arrFilterField, 0, False)
                    End Select

                    'Perform generic activities after the sort has taken place
                    EnableButtons()

                    ' After a sort the first row is selected along with the cell in the sorted
                    ' column, provided any rows are left.
                    If dgvSelectCatalogueAlbum.RowCount > 0 Then
                        dgvSelectCatalogueAlbum.Rows(0).Selected = True
                        dgvSelectCatalogueAlbum.Rows(0).Cells(e.ColumnIndex).Selected = True
                    End If

                End If

            Else
                ' Any other mouse button on a header shows the grid-level context menu at the
                ' screen cursor position.
                cmsItunesAlbum.Show(sender.Cursor.position.x, sender.Cursor.position.y)
            End If

        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    Private Sub dgvItunesAlbum_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvSelectCatalogueAlbum.ColumnWidthChanged

        Try
            If blnInitialLoad Then Exit Sub
            ChangeColumnWidth(sender, sender.Name, e.Column.Name)
        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    Private Sub dgvItunesAlbum_ColumnDisplayIndexChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvSelectCatalogueAlbum.ColumnDisplayIndexChanged

        Try
            If blnInitialLoad Then Exit Sub
            ChangeColumnOrder(sender, sender.Name)
        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    Private Sub dgvItunesAlbum_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvSelectCatalogueAlbum.CellMouseDown

        Try
            ' Records the index of the first selected row in the shared intCtrlSelectedRow when
            ' the grid has rows and a selection, guarding against indexing an empty selection.
            If sender.rowcount > 0 Then
                If sender.SelectedRows.count > 0 Then
                    intCtrlSelectedRow = sender.SelectedRows(0).Index
                End If
            End If
        Catch excError As Exception
            ErrorProcess(excError)
        End Try

    End Sub

    Private Sub dgvItunesAlbum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvSelectCatalogueAlbum.KeyDown
        If Me.dgvSelectCatalogueAlbum.RowCount > 0 Then
            ' Enter opens maintenance for the selection, and SuppressKeyPress stops the grid's
            ' usual move to the next row.
            If e.KeyCode = Keys.Enter Then
                MaintainAlbum()
                e.SuppressKeyPress = True
            End If
        End If
    End Sub

    Private Sub dgvItunesAlbum_RowPrePaint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) Handles dgvSelectCatalogueAlbum.RowPrePaint
        Try
            PaintRowWithoutFocusRectangle(sender, e)
        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    ''' <summary>
    ''' Up and Down in either filter box move the grid selection by one row while focus stays in the
    ''' box; e.g. with row 3 selected, Down selects row 4 and its Name cell, and nothing moves past
    ''' the first or last row.
    ''' </summary>
    Private Sub txtFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFilterName.KeyDown, txtFilterArtistName.KeyDown
        Try
            If dgvSelectCatalogueAlbum.RowCount = 0 Then Exit Sub

            If e.KeyCode = Keys.Up And dgvSelectCatalogueAlbum.SelectedRows(0).Index > 0 Then
                Dim intNewRow As Integer = dgvSelectCatalogueAlbum.SelectedRows(0).Index - 1
                ' The selection is cleared first because the grid allows multiple selection, so
                ' only the new row stays selected.
                dgvSelectCatalogueAlbum.ClearSelection()
                dgvSelectCatalogueAlbum.Rows(intNewRow).Selected = True
                dgvSelectCatalogueAlbum.Rows(dgvSelectCatalogueAlbum.SelectedRows(0).Index).Cells("Name").Selected = True
            End If

            If e.KeyCode = Keys.Down And dgvSelectCatalogueAlbum.SelectedRows(0).Index < dgvSelectCatalogueAlbum.RowCount - 1 Then
                Dim intNewRow As Integer = dgvSelectCatalogueAlbum.SelectedRows(0).Index + 1
                dgvSelectCatalogueAlbum.ClearSelection()
                dgvSelectCatalogueAlbum.Rows(intNewRow).Selected = True
                dgvSelectCatalogueAlbum.Rows(dgvSelectCatalogueAlbum.SelectedRows(0).Index).Cells("Name").Selected = True
            End If
        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    Private Sub txtFilter_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFilterName.KeyPress, txtFilterArtistName.KeyPress
        Try
            If dgvSelectCatalogueAlbum.RowCount = 0 Then Exit Sub

            ' Enter in a filter box opens maintenance for the selected rows; marking it handled
            ' keeps the text box from processing the key.
            If e.KeyChar = ChrW(Keys.Enter) Then
                MaintainAlbum()
                e.Handled = True
            End If
        Catch excError As Exception
            ErrorProcess(excError)
        End Try

    End Sub

    ''' <summary>
    ''' Every edit to either box rebuilds both filter slots and repopulates the grid, so filtering
    ''' follows each keystroke.
    ''' </summary>
    Private Sub txtFilter_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFilterName.TextChanged, txtFilterArtistName.TextChanged

        Try
            arrFilter(0) = Trim(Me.txtFilterName.Text)
            arrFilterField(0) = "Name"
            arrFilter(1) = Trim(Me.txtFilterArtistName.Text)
            arrFilterField(1) = "ArtistName"

            Select Case strCatalogueAlbumMode
                Case "iTunes Music Library"
                    ' The Boolean field is passed in the selected-ID position when repopulating
                    ' after a filter change.
                    PopulateJITDataGrid(rsItunesAlbum, dgvSelectCatalogueAlbum, dgvSelectCatalogueAlbum.Name, "NormalHeight", arrFilter, arrFilterField, intSelectedItunesAlbumID, False)
                Case "MP3 / WMA"
                    PopulateJITDataGrid(rsMP3Album, dgvSelectCatalogueAlbum, dgvSelectCatalogueAlbum.Name, "NormalHeight", arrFilter, arrFilterField, intSelectedItunesAlbumID, False)
            End Select


            EnableButtons()

        Catch excError As Exception
            ErrorProcess(excError)
        End Try

    End Sub

    Private Sub btnShowAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowAll.Click

        Try

            'remove any filters

            Me.Cursor = Cursors.WaitCursor

            ' Clearing the boxes triggers txtFilter_TextChanged for each box whose text actually
            ' changes, and that handler repopulates the grid; nothing is reloaded here directly.
            Me.txtFilterName.Text = ""
            Me.txtFilterArtistName.Text = ""

            Me.txtFilterName.Focus()
            Me.txtFilterName.SelectionStart = Len(txtFilterName.Text)


            Me.Cursor = Cursors.Default

        Catch excError As Exception
            ErrorProcess(excError)
        End Try

    End Sub

    Private Sub cmsSelectAlbum_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsItunesAlbum.ItemClicked

        Try
            ' Only ToolStripMenuItem clicks go on; other item types, such as separators, return
            ' early.
            Select Case e.ClickedItem.GetType.Name
                Case "ToolStripMenuItem"
                Case Else
                    Exit Sub
            End Select

            Me.Cursor = Cursors.WaitCursor

            ' The item is handled by GenericContextMenuClick against this grid, with the grid name
            ' used to identify it.
            GenericContextMenuClick(dgvSelectCatalogueAlbum, dgvSelectCatalogueAlbum.Name, True, sender, e)

            Me.Cursor = Cursors.Default

        Catch excError As Exception
            ErrorProcess(excError)
        End Try

    End Sub

    Private Sub cmsDgvSelectAlbum_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsDgvItunesAlbum.ItemClicked

        Try
            ' Clicks on anything other than a ToolStripMenuItem are ignored, as in the grid-level
            ' menu handler.
            Select Case e.ClickedItem.GetType.Name
                Case "ToolStripMenuItem"
                Case Else
                    Exit Sub
            End Select

            'Triggered by the PopupContextMenu procedure
            sender.close()

            Me.Cursor = Cursors.WaitCursor

            Dim strMenuItem = e.ClickedItem.Name

            Me.Cursor = Cursors.Default

        Catch excError As Exception
            ErrorProcess(excError)
        End Try

    End Sub

    Private Sub EnableButtons()

        Try
            ' Maintain and Delete both work on the selected rows, so they are enabled only while
            ' the grid has at least one row; every repopulation in this form is followed by a call
            ' here.
            If dgvSelectCatalogueAlbum.RowCount > 0 Then
                btnMaintain.Enabled = True
                btnDelete.Enabled = True
            Else
                btnMaintain.Enabled = False
                btnDelete.Enabled = False
            End If

        Catch excError As Exception
            ErrorProcess(excError)
        End Try

    End Sub

    Private Sub btnLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoad.Click

        Try

            ' The current sort is saved before opening the load form and put back afterwards, with
            ' the filter lifted, so the grid is rebuilt in the user's order from all records.
            Dim strSort As String = ""

            'set the filter
            arrFilter(0) = Trim(Me.txtFilterName.Text)
            arrFilterField(0) = "Name"
            arrFilter(1) = Trim(Me.txtFilterArtistName.Text)
            arrFilterField(1) = "ArtistName"

            Select Case strCatalogueAlbumMode
                Case "iTunes Music Library"
                    strSort = rsItunesAlbum.Sort
                    ' Both modes open the same load form; the repopulation that follows uses
                    ' selected ID 0.
                    OpenForm(frmLoadMusicLibrary)
                    rsItunesAlbum.Filter = adFilterNone
                    rsItunesAlbum.Sort = strSort

                    PopulateJITDataGrid(rsItunesAlbum, dgvSelectCatalogueAlbum, dgvSelectCatalogueAlbum.Name, "NormalHeight", arrFilter, arrFilterField, 0, False)

                Case "MP3 / WMA"
                    strSort = rsMP3Album.Sort
                    OpenForm(frmLoadMusicLibrary)
                    rsMP3Album.Filter = adFilterNone
                    rsMP3Album.Sort = strSort
                    PopulateJITDataGrid(rsMP3Album, dgvSelectCatalogueAlbum, dgvSelectCatalogueAlbum.Name, "NormalHeight", arrFilter, arrFilterField, 0, False)

            End Select

            EnableButtons()

        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    Private Sub btnMaintain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaintain.Click

        Try
            Me.Cursor = Cursors.WaitCursor
            MaintainAlbum()
            Me.Cursor = Cursors.Default
        Catch excError As Exception
            ErrorProcess(excError)
        End Try

    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        Try
            Me.Cursor = Cursors.WaitCursor
            DeleteAlbum()
            Me.Cursor = Cursors.Default
        Catch excError As Exception
            ErrorProcess(excError)
        End Try

    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click

        Try
            Me.Cursor = Cursors.WaitCursor
            ' The cursor reset after Close runs on the form being closed.
            Me.Close()
            Me.Cursor = Cursors.Default

        Catch excError As Exception
            ErrorProcess(excError)
        End Try

    End Sub

    Private Sub MaintainAlbum()
        Try
            ' Dispatches on the mode string; a value matching neither case does nothing.
            Select Case strCatalogueAlbumMode
                Case "iTunes Music Library"
                    MaintainItunesAlbum()
                Case "MP3 / WMA"
                    MaintainMP3Album()
            End Select

        Catch excError As Exception
            ErrorProcess(excError)
        End Try

    End Sub

    Private Sub DeleteAlbum()
        Try
            ' Dispatches on the mode string like MaintainAlbum; a value matching neither case does
            ' nothing.
            Select Case strCatalogueAlbumMode
                Case "iTunes Music Library"
                    DeleteItunesAlbum()
                Case "MP3 / WMA"
                    DeleteMP3Album()
            End Select

        Catch excError As Exception
            ErrorProcess(excError)
        End Try

    End Sub

    Private Sub MaintainItunesAlbum()

        Try
            Dim drItunesAlbum As New DataGridViewRow
            Dim intArrayCount As Integer = 0
            Dim intSelectedID As Integer = 0
            Dim strSort As String = ""
            Dim strFilter As String = ""

            strSort = rsItunesAlbum.Sort

            'Get the selected ID so it can be highlighted when the grid is loaded
            intSelectedID = dgvSelectCatalogueAlbum.SelectedRows(0).Cells("ID").Value

            ' arrItunesAlbumID receives every selected ID, filled from its top index downward;
            ' with three selected rows it is sized to upper bound 2 and the enumerated rows land
            ' at indexes 2, 1 and 0.
            ReDim arrItunesAlbumID(dgvSelectCatalogueAlbum.SelectedRows.Count - 1)
            intArrayCount = UBound(arrItunesAlbumID)
            For Each drItunesAlbum In dgvSelectCatalogueAlbum.SelectedRows
                arrItunesAlbumID(intArrayCount) = drItunesAlbum.Cells("ID").Value
                intArrayCount = intArrayCount - 1
            Next

            OpenForm(frmMaintainCatalogueAlbum)

            'Get back all the data
            rsItunesAlbum.Sort = strSort

            'return the datagrid
            If blnCatalgoueAlbumChanged Then
                'The recordset has been loaded as all the data and then the grids re-loaded with all the data
                arrFilter(0) = Trim(Me.txtFilterName.Text)
                arrFilterField(0) = "Name"
                arrFilter(1) = Trim(Me.txtFilterArtistName.Text)
                arrFilterField(1) = "ArtistName"

                PopulateJITDataGrid(rsItunesAlbum, dgvSelectCatalogueAlbum, dgvSelectCatalogueAlbum.Name, "NormalHeight", arrFilter, arrFilterField, intSelectedID, False)
                blnCatalgoueAlbumChanged = False
                EnableButtons()
            Else
                ' Without changes the grid is not rebuilt; the current filter is just reapplied to
                ' the recordset through CalculateFilter, and a blank result or mismatched array
                ' lengths fall back to no filter.
                If UBound(arrFilter) = UBound(arrFilterField) Then
                    strFilter = CalculateFilter(arrFilter, arrFilterField)
                    If Len(Trim(strFilter)) > 0 Then
                        rsItunesAlbum.Filter = strFilter
                    Else
                        rsItunesAlbum.Filter = adFilterNone
                    End If
                Else
                    rsItunesAlbum.Filter = adFilterNone
                End If
                ' Sort is set again after the filter has been reapplied.
                rsItunesAlbum.Sort = strSort
            End If

        Catch excError As Exception
            ErrorProcess(excError)
        End Try

    End Sub

    Private Sub DeleteItunesAlbum()

        Try
            Dim drItunesAlbum As New DataGridViewRow
            Dim strSort As String = ""

            strSort = rsItunesAlbum.Sort

            ' Each selected row's ID is deleted through modMaintainData one at a time, before the
            ' recordset and grid are refreshed.
            For Each drItunesAlbum In dgvSelectCatalogueAlbum.SelectedRows
                modMaintainData.DeleteItunesAlbum(drItunesAlbum.Cells("ID").Value)
            Next

            'Get back all the data
            rsItunesAlbum.Filter = adFilterNone
            rsItunesAlbum.Sort = strSort

            arrFilter(0) = Trim(Me.txtFilterName.Text)
            arrFilterField(0) = "Name"
            arrFilter(1) = Trim(Me.txtFilterArtistName.Text)
            arrFilterField(1) = "ArtistName"

            'return the datagrid
            PopulateJITDataGrid(rsItunesAlbum, dgvSelectCatalogueAlbum, dgvSelectCatalogueAlbum.Name, "NormalHeight", arrFilter, arrFilterField, 0, False)
            ' Deleting every visible row leaves the grid empty, and this call then disables
            ' Maintain and Delete.
            EnableButtons()

        Catch excError As Exception
            ErrorProcess(excError)
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors MaintainItunesAlbum for rsMP3Album; the selected IDs are also placed in
    ''' arrItunesAlbumID, in the same top-down order.
    ''' </summary>
    Private Sub MaintainMP3Album()

        Try
            Dim drItunesAlbum As New DataGridViewRow
            Dim intArrayCount As Integer = 0
            Dim intSelectedID As Integer = 0
            Dim strSort As String = ""
            Dim strFilter As String = ""

            strSort = rsMP3Album.Sort

            'Get the selected ID so it can be highlighted when the grid is loaded
            intSelectedID = dgvSelectCatalogueAlbum.SelectedRows(0).Cells("ID").Value

            ReDim arrItunesAlbumID(dgvSelectCatalogueAlbum.SelectedRows.Count - 1)
            intArrayCount = UBound(arrItunesAlbumID)
            For Each drItunesAlbum In dgvSelectCatalogueAlbum.SelectedRows
                arrItunesAlbumID(intArrayCount) = drItunesAlbum.Cells("ID").Value
                intArrayCount = intArrayCount - 1
            Next

            ' The same maintenance form opens for both modes; afterwards the shared changed flag
            ' decides between a full rebuild and reapplying the filter.
            OpenForm(frmMaintainCatalogueAlbum)

            'Get back all the data
            rsMP3Album.Sort = strSort

            'return the datagrid
            If blnCatalgoueAlbumChanged Then
                'The recordset has been loaded as all the data and then the grids re-loaded with all the data
                arrFilter(0) = Trim(Me.txtFilterName.Text)
                arrFilterField(0) = "Name"
                arrFilter(1) = Trim(Me.txtFilterArtistName.Text)
                arrFilterField(1) = "ArtistName"

                PopulateJITDataGrid(rsMP3Album, dgvSelectCatalogueAlbum, dgvSelectCatalogueAlbum.Name, "NormalHeight", arrFilter, arrFilterField, intSelectedID, False)
                blnCatalgoueAlbumChanged = False
                EnableButtons()
            Else
                ' As in the iTunes branch, a blank filter string or mismatched array bounds leave
                ' the recordset unfiltered.
                If UBound(arrFilter) = UBound(arrFilterField) Then
                    strFilter = CalculateFilter(arrFilter, arrFilterField)
                    If Len(Trim(strFilter)) > 0 Then
                        rsMP3Album.Filter = strFilter
                    Else
                        rsMP3Album.Filter = adFilterNone
                    End If
                Else
                    rsMP3Album.Filter = adFilterNone
                End If
                rsMP3Album.Sort = strSort
            End If

        Catch excError As Exception
            ErrorProcess(excError)
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors DeleteItunesAlbum for rsMP3Album: delete each selected ID, lift the filter, restore
    ''' the sort, then rebuild with selected ID 0.
    ''' </summary>
    Private Sub DeleteMP3Album()

        Try
            Dim drItunesAlbum As New DataGridViewRow
            Dim strSort As String = ""

            strSort = rsMP3Album.Sort

            ' Each selected row is deleted by its ID cell, so the grid's ID column must be
            ' present.
            For Each drItunesAlbum In dgvSelectCatalogueAlbum.SelectedRows

                modMaintainData.DeleteMP3Album(drItunesAlbum.Cells("ID").Value)

            Next

            'Get back all the data
            rsMP3Album.Filter = adFilterNone
            rsMP3Album.Sort = strSort

            arrFilter(0) = Trim(Me.txtFilterName.Text)
            arrFilterField(0) = "Name"
            arrFilter(1) = Trim(Me.txtFilterArtistName.Text)
            arrFilterField(1) = "ArtistName"

            'return the datagrid
            PopulateJITDataGrid(rsMP3Album, dgvSelectCatalogueAlbum, dgvSelectCatalogueAlbum.Name, "NormalHeight", arrFilter, arrFilterField, 0, False)
            ' Updates the buttons for however many rows remain after the deletion.
            EnableButtons()

        Catch excError As Exception
            ErrorProcess(excError)
        End Try

    End Sub

End Class
