Option Explicit On
Public Class frmSelectGenericSingleColumn
    Private rsGeneric As New ADODB.Recordset
    ''' <summary>
    ''' Double-click acts only while this is True. A left click on a cell sets it, and a right click
    ''' or a header click clears it. This stops a double-click on a header, or straight after a
    ''' context menu, from opening maintenance.
    ''' </summary>
    Private blnAllowMaintain As Boolean = False
    ''' <summary>
    ''' While True, FormClosed clears intSelectedItemID and strSelectedItemName, so closing with
    ''' Exit, Cancel or the window's close box reports no selection. Only SelectLookupData sets it
    ''' to False, just before Close, so the chosen values outlive the form.
    ''' </summary>
    Private blnResetVariables As Boolean = True
    ''' <summary>
    ''' Set when reading a cell fails, so CellValueNeeded retries the requested row only once. A
    ''' later successful read or a second failure clears it.
    ''' </summary>
    Private blnDataGridError As Boolean = False
    ''' <summary>
    ''' Parallel one-element arrays for PopulateJITDataGrid. Index 0 holds the trimmed filter text
    ''' and the name of grid column 1, which is the column filtered on.
    ''' </summary>
    Private arrFilter(0) As String, arrFilterField(0) As String

    Private Sub frmSelectGenericSingleColumn_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            'Default focus
            txtFilter.Focus()

            'Move cursor to end of text
            txtFilter.SelectionStart = Len(txtFilter.Text)

        Catch Excep As Exception
            ErrorProcess(Excep)
        End Try
    End Sub

    Private Sub frmSelectGenericSingleColumn_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            'Reset form variables
            If blnResetVariables Then
                intSelectedItemID = 0
                strSelectedItemName = ""
            End If

        Catch Excep As Exception
            ErrorProcess(Excep)
        End Try
    End Sub

    Private Sub frmSelectGenericSingleColumn_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Hide form until data loaded
            Me.Visible = False

            'Set mouse cursor to hourglass
            Me.Cursor = Cursors.WaitCursor

            'Set form icon
            Me.Icon = frmMain.Icon

            'Set default values
            strSelectedItemName = ""
            ' Reset before the first PopulateJITDataGrid, which receives this ID as the row to
            ' select, so the grid opens with no particular item targeted.
            intSelectedItemID = 0

            'Format form background and frames
            FormatForm(Me)

            'Format context menu strips
            FormatContextMenuStrip(cmsDgvSelectionGrid)

            'Top, left, height, width
            SizeAndPositionControls()

            'Set form text
            Me.Text = "Select " & ReplaceUnderscore(strSelectGenericType)

            'Set control tooltips
            SetToolTipText()

            'Populate the select to get the correct data out!  
            PopulateRecordset(strSelectGenericType)

            'Format data grid
            GenericFormatDatagrid(dgvSelectionGrid, dgvSelectionGrid.Name & Trim(rsGeneric.Fields(1).Name.ToString), Nothing, False, False, False, True, False, True, True)

            'Set the data grid as virtual
            dgvSelectionGrid.VirtualMode = True

            'Select data grid properties
            If Trim(rsGeneric.Fields(1).Name.ToString) = "Name" Then
                ' The properties row is keyed by grid name plus the name of recordset field 1,
                ' e.g. "dgvSelectionGrid" & "Name" = "dgvSelectionGridName". Any field name other
                ' than "Name" uses the Sort_Name row.
                rsDataGridProperties.Filter = "DataGridName = 'dgvSelectionGridName' and ColumnName = 'Name'"
            Else
                ' The row picked here supplies SortField for rsGeneric.Sort. The filter on
                ' rsDataGridProperties is then cleared so later readers see every row.
                rsDataGridProperties.Filter = "DataGridName = 'dgvSelectionGridSort_Name' and" & " ColumnName = 'Sort_Name'"
            End If

            'Set sort
            rsGeneric.Sort = rsDataGridProperties.Fields("SortField").Value

            'Clear recordset filter
            rsDataGridProperties.Filter = ADODB.FilterGroupEnum.adFilterNone

            'Set filter array
            arrFilter(0) = Trim(txtFilter.Text)
            ' Column 1 is the filtered column and also the one read as the item name. Columns
            ' exist only after GenericFormatDatagrid has run.
            arrFilterField(0) = dgvSelectionGrid.Columns(1).Name

            'Populate datagrid
            PopulateJITDataGrid(rsGeneric, dgvSelectionGrid, dgvSelectionGrid.Name & Trim(rsGeneric.Fields(1).Name.ToString), "NormalHeight", arrFilter, arrFilterField, intSelectedItemID, False)

            'Enable/disable buttons
            SetButtonState()

            'Center form
            Me.CenterToParent()

            'Set mouse cursor back to default
            Me.Cursor = Cursors.Default

            'Display form
            Me.Visible = True

        Catch Excep As Exception
            ErrorProcess(Excep)
        End Try
    End Sub

    Private Sub SizeAndPositionControls()
        Try
            'Size and position controls
            Me.Width = 328
            fraSelectGenericSingleField.Width = Me.ClientSize.Width - 14
            fraSelectGenericSingleField.Left = 7
            fraSelectGenericSingleField.Top = 3
            fraSelectGenericSingleField.Height = 300
            dgvSelectionGrid.Top = 15
            dgvSelectionGrid.Left = 7
            ' 300 - 7 - 15 = 278: the grid starts 15 down in the frame and leaves 7 at the bottom.
            dgvSelectionGrid.Height = fraSelectGenericSingleField.Height - 7 - 15
            dgvSelectionGrid.Width = fraSelectGenericSingleField.Width - 14
            fraFilter.Left = dgvSelectionGrid.Left
            fraFilter.Top = CInt(fraSelectGenericSingleField.Top + fraSelectGenericSingleField.Height + 5)
            fraFilter.Width = fraSelectGenericSingleField.Width

            btnShowAll.Height = 24
            btnShowAll.Width = 57
            btnShowAll.Top = 15

            'Calculate the height difference between the two boxes and then adjust the top
            'position of the second box so that they are both aligned in the centre
            txtFilter.Top = CInt(btnShowAll.Top + ((btnShowAll.Height - txtFilter.Height) / 2))
            txtFilter.Width = 232
            txtFilter.Height = 21
            txtFilter.Left = 7
            btnShowAll.Left = txtFilter.Left + txtFilter.Width + 7
            ' 15 + 24 + 7 = 46, so the frame ends 7 below the Show All button.
            fraFilter.Height = btnShowAll.Top + btnShowAll.Height + 7

            btnOk.Width = 57
            btnAddNew.Width = 57
            btnMaintain.Width = 57
            btnDelete.Width = 57
            btnExit.Width = 57
            btnOk.Height = 24
            btnAddNew.Height = 24
            btnMaintain.Height = 24
            btnDelete.Height = 24
            btnExit.Height = 24

            'Buttons are different if we are selecting
            If blnSelectLookupDataOkButton Then
                ' 288 is four 57-wide buttons plus three 20-wide gaps (228 + 60). With Me.Width =
                ' 328 this gives Left = 20, and the buttons sit at 20, 97, 174 and 251. Exactly
                ' four buttons show in either mode: Delete is hidden when selecting, Ok otherwise.
                btnOk.Left = CInt((Me.Width - 288) / 2)
                btnAddNew.Left = btnOk.Left + 57 + 20
                btnMaintain.Left = btnOk.Left + 57 + 57 + 20 + 20
                btnExit.Left = btnOk.Left + 57 + 57 + 57 + 20 + 20 + 20
                btnDelete.Visible = False
                btnExit.Text = "&Cancel"
            Else
                btnAddNew.Left = CInt((Me.Width - 288) / 2)
                btnMaintain.Left = btnAddNew.Left + 57 + 20
                btnDelete.Left = btnAddNew.Left + 57 + 57 + 20 + 20
                btnExit.Left = btnAddNew.Left + 57 + 57 + 57 + 20 + 20 + 20
                btnOk.Visible = False
            End If

            btnAddNew.Top = fraFilter.Top + fraFilter.Height + 7
            btnOk.Top = btnAddNew.Top
            btnMaintain.Top = btnAddNew.Top
            btnDelete.Top = btnAddNew.Top
            btnExit.Top = btnAddNew.Top

            'Resize form
            Me.Height = btnAddNew.Top + btnAddNew.Height + 7 + BorderSize + SystemInformation.CaptionHeight

        Catch Excep As Exception
            ErrorProcess(Excep)
        End Try
    End Sub

    Private Sub SetToolTipText()
        Try
            'Set control tooltips
            ttp.SetToolTip(btnOk, "Select " & ReplaceUnderscore(strSelectGenericType))
            ttp.SetToolTip(btnAddNew, "Add " & ReplaceUnderscore(strSelectGenericType))
            ttp.SetToolTip(btnMaintain, "Maintain " & ReplaceUnderscore(strSelectGenericType))
            ttp.SetToolTip(btnDelete, "Delete " & ReplaceUnderscore(strSelectGenericType))
            ttp.SetToolTip(btnExit, "Exit")
            ttp.SetToolTip(btnShowAll, "Show all")
            ttp.SetToolTip(txtFilter, "Filter " & ReplaceUnderscore(strSelectGenericType))

        Catch Excep As Exception
            ErrorProcess(Excep)
        End Try
    End Sub

    Private Sub PopulateRecordset(ByVal TableName As String)
        Try
            ' The source name is built from the lookup type, e.g. a type of Genre reads
            ' "SelectionList_Genre". Load relies on the result having at least two fields, since
            ' it reads Fields(1).
            SelectAllRecords(rsGeneric, "SelectionList_" & TableName)

        Catch Excep As Exception
            ErrorProcess(Excep)
        End Try
    End Sub

    Private Sub dgvSelectionGrid_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles dgvSelectionGrid.CellValueNeeded
        Try
            'Abort routine if we have no records
            If rsGeneric.RecordCount = 0 Or blnDataGridClear Then
                Exit Sub
            End If

            'Go to the first record
            rsGeneric.MoveFirst()

            'Move to correct record
            rsGeneric.Move(e.RowIndex)

            'Show data
            e.Value = rsGeneric.Fields(dgvSelectionGrid.Columns(e.ColumnIndex).Name).Value
            blnDataGridError = False

        Catch Excep As Exception
            ' The handler calls itself once more with the flag set; if that fails too, the cell
            ' stays empty. No message is shown.
            If blnDataGridError Then
                blnDataGridError = False
                Exit Sub
            End If
            blnDataGridError = True
            'No message displayed to user because this error is handled in this routine
            dgvSelectionGrid_CellValueNeeded(sender, e)
        End Try
    End Sub

    Private Sub dgvSelectionGrid_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvSelectionGrid.MouseClick
        Try
            'Note: When dgvSelectionGrid_MouseClick is called, dgvSelectionGrid_CellMouseDown is also called so
            'I have to make sure that I'm doing the same things in both dgvSelectionGrid_CellMouseDown and
            'dgvSelectionGrid_MouseClick

            'Check which data grid cell the user has clicked
            Dim dataGrid As DataGridView = DirectCast(sender, DataGridView)
            ' The hit test is taken before ReselectDataGridRow so it reflects where the click
            ' landed.
            Dim hti As DataGridView.HitTestInfo = dataGrid.HitTest(e.X, e.Y)

            'Reselect current datagrid row if clicking on an unselected row
            ReselectDataGridRow(DirectCast(sender, DataGridView))

            'Check which mouse button the user has clicked and then take the 
            'appropriate action
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                'Right click
                If hti.Type = DataGridViewHitTestType.Cell Then
                    'They have right clicked on a cell
                    'Populate the context menu
                    PopulateContextMenu(Me.Name, sender.name, strSelectGenericType, "", cmsDgvSelectionGrid)
                    ' Cursor.Position is in screen coordinates, which is what Show(x, y) expects
                    ' here.
                    cmsDgvSelectionGrid.Show(sender.Cursor.position.x, sender.Cursor.position.y)

                    'Datagrid row selection as this is not done automatically by the datagrid 
                    dgvSelectionGrid.Rows(hti.RowIndex).Selected = True

                    'Set blnAllowMaintain to False so that a maintain won't occur
                    blnAllowMaintain = False
                End If
            Else
                'Left click
                If hti.Type = DataGridViewHitTestType.Cell Then
                    'They have left clicked on something
                    'Set blnAllowMaintain to allow a double click on the datagrid
                    'to work
                    blnAllowMaintain = True
                End If
            End If

        Catch Excep As Exception
            ErrorProcess(Excep)
        End Try
    End Sub

    Private Sub dgvSelectionGrid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvSelectionGrid.CellDoubleClick
        Try
            'Set mouse cursor to hourglass
            Me.Cursor = Cursors.WaitCursor

            'Reselect current datagrid row if clicking on an unselected row
            ReselectDataGridRow(DirectCast(sender, DataGridView))

            'Run maintain data or select data depending on flag
            If blnAllowMaintain Then
                ' Double-click picks the item when the Ok button is in use, and otherwise opens
                ' maintenance.
                If blnSelectLookupDataOkButton Then
                    'Allow lookup data to be selected
                    SelectLookupData()
                Else
                    'Allow lookup data to be maintained
                    MaintainSelectedLookupData()
                End If
            End If

            'Set mouse cursor back to default
            Me.Cursor = Cursors.Default

        Catch Excep As Exception
            ErrorProcess(Excep)
        End Try
    End Sub

    Private Sub dgvSelectionGrid_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvSelectionGrid.ColumnHeaderMouseClick
        Try
            'Reset boolean
            blnAllowMaintain = False

            'Check which mouse button the user has clicked and then take the 
            'appropriate action 
            If e.Button = System.Windows.Forms.MouseButtons.Left Then
                'Sort the datagrid by the selected column
                If dgvSelectionGrid.Columns(e.ColumnIndex).SortMode = DataGridViewColumnSortMode.Programmatic Then
                    If Trim(rsGeneric.Fields(1).Name.ToString) = "Name" Then
                        GenericColumnSorting(rsGeneric, dgvSelectionGrid, dgvSelectionGrid.Name & Trim(rsGeneric.Fields(1).Name.ToString), dgvSelectionGrid.Columns(e.ColumnIndex))
                    Else
                        GenericColumnSorting(rsGeneric, dgvSelectionGrid, dgvSelectionGrid.Name & Trim(rsGeneric.Fields(1).Name.ToString), dgvSelectionGrid.Columns(e.ColumnIndex))
                    End If

                    'Set filter array
                    arrFilter(0) = Trim(txtFilter.Text)
                    arrFilterField(0) = dgvSelectionGrid.Columns(1).Name

                    PopulateJITDataGrid(rsGeneric, dgvSelectionGrid, dgvSelectionGrid.Name & Trim(rsGeneric.Fields(1).Name.ToString), "NormalHeight", arrFilter, arrFilterField, intSelectedItemID, False)
                    If dgvSelectionGrid.RowCount > 0 Then
                        'The datagrid misses out one cell every time when virtualmode is set due to a bug in the datagrid control
                        'I've set the first record to be selected as I can't see an obvious way around this!
                        dgvSelectionGrid.Rows(0).Selected = True
                        dgvSelectionGrid.Rows(0).Cells(e.ColumnIndex).Selected = True
                    End If
                End If
            End If

        Catch Excep As Exception
            ErrorProcess(Excep)
        End Try
    End Sub

    Private Sub dgvSelectionGrid_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvSelectionGrid.CellMouseDown
        Try
            'Save the current data grid row index
            If sender.rowcount > 0 Then
                If sender.SelectedRows.count > 0 Then
                    ' Runs on mouse down, before MouseClick and CellDoubleClick. This records the
                    ' row that was selected before this click changes it.
                    intCtrlSelectedRow = CInt(sender.SelectedRows(0).Index)
                End If
            End If

        Catch Excep As Exception
            ErrorProcess(Excep)
        End Try
    End Sub

    Private Sub dgvSelectionGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvSelectionGrid.KeyDown
        Try
            ' Enter in the grid always opens maintenance, even in select mode. Enter in the filter
            ' box selects in that mode.
            If dgvSelectionGrid.RowCount > 0 Then
                'Check which key the user has pressed

                'Enter
                If e.KeyCode = Keys.Enter Then
                    'Allow the user to maintain the record
                    MaintainSelectedLookupData()

                    'Set the routine as handled so that the annoying 'ding' 
                    'noise that windows makes doesn't happen!
                    e.SuppressKeyPress = True
                End If
            End If

        Catch Excep As Exception
            ErrorProcess(Excep)
        End Try
    End Sub

    Private Sub dgvSelectionGrid_RowPrePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) Handles dgvSelectionGrid.RowPrePaint
        Try
            PaintRowWithoutFocusRectangle(DirectCast(sender, DataGridView), e)

        Catch Excep As Exception
            ErrorProcess(Excep)
        End Try
    End Sub

    Private Sub txtFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFilter.KeyDown
        Try
            'Check datagrid has some data in it
            If dgvSelectionGrid.RowCount = 0 Then
                Exit Sub
            End If

            'Check which key has been pressed
            If e.KeyCode = Keys.Up And dgvSelectionGrid.CurrentRow.Index > 0 Then
                'Up arrow key
                dgvSelectionGrid.Rows(dgvSelectionGrid.CurrentRow.Index - 1).Cells(dgvSelectionGrid.CurrentCell.ColumnIndex).Selected = True
            End If

            ' Up and Down move the grid selection while focus stays in the filter box. The index
            ' checks leave the first and last rows in place.
            If e.KeyCode = Keys.Down And dgvSelectionGrid.CurrentRow.Index < dgvSelectionGrid.RowCount - 1 Then
                'Down arrow key
                dgvSelectionGrid.Rows(dgvSelectionGrid.CurrentRow.Index + 1).Cells(1).Selected = True
            End If

        Catch Excep As Exception
            ErrorProcess(Excep)
        End Try
    End Sub

    Private Sub txtFilter_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFilter.KeyPress
        Try
            'Check datagrid has some data in it
            If dgvSelectionGrid.RowCount = 0 Then
                Exit Sub
            End If

            'Add return key functionality to search box
            If e.KeyChar = ControlChars.Cr Then

                'Return key
                'Allow the user to maintain the record
                If blnSelectLookupDataOkButton Then
                    'Allow lookup data to be selected
                    SelectLookupData()
                Else
                    'Allow lookup data to be maintained
                    MaintainSelectedLookupData()
                End If

                'Wipe out the return key so that the datagrid doesn't hear it!
                e.Handled = True
            End If

            'Check which key has been pressed
            If e.KeyChar = "&"c And dgvSelectionGrid.CurrentRow.Index > 0 Then
                'Up arrow key
                dgvSelectionGrid.Rows(dgvSelectionGrid.CurrentRow.Index - 1).Cells(dgvSelectionGrid.CurrentCell.ColumnIndex).Selected = True
            End If

            ' The characters '&' and '(' have codes 38 and 40, the same numbers as Keys.Up and
            ' Keys.Down. Typing either character in the filter box therefore also moves the grid
            ' selection up or down.
            If e.KeyChar = "("c And dgvSelectionGrid.CurrentRow.Index < dgvSelectionGrid.RowCount - 1 Then
                'Down arrow key
                dgvSelectionGrid.Rows(dgvSelectionGrid.CurrentRow.Index + 1).Cells(1).Selected = True
            End If

        Catch Excep As Exception
            ErrorProcess(Excep)
        End Try
    End Sub

    Private Sub txtFilter_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilter.TextChanged
        Try
            'Set filter array
            arrFilter(0) = Trim(txtFilter.Text)
            arrFilterField(0) = dgvSelectionGrid.Columns(1).Name

            ' Every change of filter text rebuilds the grid. Leading and trailing spaces are
            ' trimmed, so they do not change the match.
            PopulateJITDataGrid(rsGeneric, dgvSelectionGrid, dgvSelectionGrid.Name & Trim(rsGeneric.Fields(1).Name.ToString), "NormalHeight", arrFilter, arrFilterField, intSelectedItemID, False)

            'Enable/disable buttons
            SetButtonState()

        Catch Excep As Exception
            ErrorProcess(Excep)
        End Try
    End Sub

    Private Sub btnShowAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShowAll.Click
        Try
            'Set mouse cursor to hourglass
            Me.Cursor = Cursors.WaitCursor

            'Clear the filter text box
            txtFilter.Text = ""

            'Set focus to filter text box
            txtFilter.Focus()

            'Move cursor to end of text
            txtFilter.SelectionStart = Len(txtFilter.Text)

            'Set mouse cursor back to default
            Me.Cursor = Cursors.Default

        Catch Excep As Exception
            ErrorProcess(Excep)
        End Try
    End Sub

    Private Sub cmsDgvSelectionGrid_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsDgvSelectionGrid.ItemClicked
        Try
            'Get the menu item clicked by the user
            Dim clickedItem As Object = e.ClickedItem

            'Make sure this is not a separator otherwise we'll throw an error!
            If clickedItem.GetType().Name = "ToolStripMenuItem" Then
                'Continue
            Else
                'abort routine
                Exit Sub
            End If

            'Close the context menu
            sender.close()

            'Set mouse cursor to hourglass
            Me.Cursor = Cursors.WaitCursor

            'Check which menu item the user has clicked
            Select Case e.ClickedItem.Name
                ' These names must match the items PopulateContextMenu creates. Any other name
                ' falls through and does nothing.
                Case "LookupDataAdd"
                    'Add a new row into the database
                    AddNewLookupData()

                Case "LookupDataMaintain"
                    'Maintain the selected row
                    MaintainSelectedLookupData()

                Case "LookupDataDelete"
                    'Delete the selected row
                    cmsDgvSelectionGrid.Close()
                    DeleteSelectedLookupData()

            End Select

            'Set mouse cursor back to default
            Me.Cursor = Cursors.Default

        Catch Excep As Exception
            ErrorProcess(Excep)
        End Try
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            'Set mouse cursor to hourglass
            Me.Cursor = Cursors.WaitCursor

            'Allow the user to select the record
            SelectLookupData()

            'Set mouse cursor back to default
            Me.Cursor = Cursors.Default

        Catch Excep As Exception
            ErrorProcess(Excep)
        End Try
    End Sub

    Private Sub btnAddNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddNew.Click
        Try
            'Set mouse cursor to hourglass
            Me.Cursor = Cursors.WaitCursor

            'Add a new row into the database
            AddNewLookupData()

            'Set mouse cursor back to default
            Me.Cursor = Cursors.Default

        Catch Excep As Exception
            ErrorProcess(Excep)
        End Try
    End Sub

    Private Sub btnMaintain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMaintain.Click
        Try
            'Set mouse cursor to hourglass
            Me.Cursor = Cursors.WaitCursor

            'Allow the user to maintain the record
            MaintainSelectedLookupData()

            'Set mouse cursor back to default
            Me.Cursor = Cursors.Default

        Catch Excep As Exception
            ErrorProcess(Excep)
        End Try
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            'Set mouse cursor to hourglass
            Me.Cursor = Cursors.WaitCursor

            'Delete the selected row
            DeleteSelectedLookupData()

            'Set mouse cursor back to default
            Me.Cursor = Cursors.Default

        Catch Excep As Exception
            ErrorProcess(Excep)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            'Set mouse cursor to hourglass
            Me.Cursor = Cursors.WaitCursor

            'Reset form variables
            blnResetVariables = True

            'Close the form
            Me.Close()

            'Set mouse cursor back to default
            Me.Cursor = Cursors.Default

        Catch Excep As Exception
            ErrorProcess(Excep)
        End Try
    End Sub

    Private Sub SetButtonState()
        Try
            ' Add New stays enabled on an empty grid. Delete, Maintain and Ok read
            ' SelectedRows(0), so they are disabled when no rows exist, including when the filter
            ' matches nothing.
            If dgvSelectionGrid.RowCount = 0 Then
                'No records so can't do anything with them
                btnDelete.Enabled = False
                btnMaintain.Enabled = False
                btnOk.Enabled = False
            Else
                'Enable all the buttons as we may be able to do something with the data
                btnDelete.Enabled = True
                btnMaintain.Enabled = True
                btnOk.Enabled = True
            End If

        Catch Excep As Exception
            ErrorProcess(Excep)
        End Try
    End Sub

    Private Sub SelectLookupData()
        Try
            'Set global variables
            intSelectedItemID = CInt(dgvSelectionGrid.SelectedRows(0).Cells("ID").Value)
            strSelectedItemName = CStr(dgvSelectionGrid.SelectedRows(0).Cells(1).Value)

            'Disable reset of form variables
            blnResetVariables = False

            'Close the form
            Me.Close()

        Catch Excep As Exception
            ErrorProcess(Excep)
        End Try
    End Sub

    Private Sub AddNewLookupData()
        Try
            'Local variables
            Dim strSort As String
            Dim intSelectedRow As Integer

            'Store previous sort
            strSort = ""
            intSelectedRow = 0
            ' The recordset is reloaded after the add, and this sort is reapplied so the grid
            ' keeps the column order the user chose.
            strSort = rsGeneric.Sort

            'Store previous selected row
            'Check if we have some data in the grid
            If dgvSelectionGrid.RowCount > 0 Then
                ' ID of the row selected before the add, or 0 when the grid is empty.
                intSelectedRow = CInt(dgvSelectionGrid.SelectedRows(0).Cells("ID").Value)
            End If

            'Add the new data 
            AddLookupData(strSelectGenericType)

            'Repopulate the recordset
            PopulateRecordset(strSelectGenericType)

            'Re-select the original sort order
            rsGeneric.Sort = strSort

            'Set filter array
            arrFilter(0) = Trim(txtFilter.Text)
            arrFilterField(0) = dgvSelectionGrid.Columns(1).Name

            'Repopulate the datagrid
            If intSelectedItemID > 0 Then
                PopulateJITDataGrid(rsGeneric, dgvSelectionGrid, dgvSelectionGrid.Name & Trim(rsGeneric.Fields(1).Name.ToString), "NormalHeight", arrFilter, arrFilterField, intSelectedItemID, False)
            Else
                PopulateJITDataGrid(rsGeneric, dgvSelectionGrid, dgvSelectionGrid.Name & Trim(rsGeneric.Fields(1).Name.ToString), "NormalHeight", arrFilter, arrFilterField, intSelectedRow, False)
            End If

            'Enable/disable buttons
            SetButtonState()

            'Set focus back to filter textbox
            txtFilter.Focus()

            'Move cursor to end of text
            txtFilter.SelectionStart = Len(txtFilter.Text)

            'Re-enable reset of form variables
            blnResetVariables = True

        Catch Excep As Exception
            ErrorProcess(Excep)
        End Try
    End Sub

    Private Sub MaintainSelectedLookupData()
        Try
            'Local variables
            Dim strSort As String
            Dim intSelectedRow As Integer

            'Store previous sort
            strSort = ""
            intSelectedRow = 0
            ' Saved for reapplying after the reload.
            strSort = rsGeneric.Sort

            'Store previous selected row
            If dgvSelectionGrid.RowCount > 0 Then
                ' The edited record is found again by ID after the reload, so its new name or sort
                ' position does not lose the selection.
                intSelectedRow = CInt(dgvSelectionGrid.SelectedRows(0).Cells("ID").Value)
            End If

            'Maintain the data
            MaintainLookupData(strSelectGenericType, CInt(dgvSelectionGrid.SelectedRows(0).Cells("ID").Value), CStr(dgvSelectionGrid.SelectedRows(0).Cells(1).Value))

            'Repopulate the recordset
            PopulateRecordset(strSelectGenericType)

            'Re-select the original sort order
            rsGeneric.Sort = strSort

            'Set filter array
            arrFilter(0) = Trim(txtFilter.Text)
            arrFilterField(0) = dgvSelectionGrid.Columns(1).Name

            'Repopulate the datagrid
            PopulateJITDataGrid(rsGeneric, dgvSelectionGrid, dgvSelectionGrid.Name & Trim(rsGeneric.Fields(1).Name.ToString), "NormalHeight", arrFilter, arrFilterField, intSelectedRow, False)

            'Enable/disable buttons
            SetButtonState()

            'Set focus back to filter textbox
            txtFilter.Focus()

            'Move cursor to end of text
            txtFilter.SelectionStart = Len(txtFilter.Text)

            'Re-enable reset of form variables
            blnResetVariables = True

        Catch Excep As Exception
            ErrorProcess(Excep)
        End Try
    End Sub

    Private Sub DeleteSelectedLookupData()
        Try
            'Local variables
            Dim strSort As String, blnDelete As Boolean

            'Store previous sort
            strSort = ""
            blnDelete = False
            strSort = rsGeneric.Sort

            'Store the selected item
            intSelectedItemID = CInt(dgvSelectionGrid.SelectedRows(0).Cells("ID").Value)
            strSelectedItemName = CStr(dgvSelectionGrid.SelectedRows(0).Cells(1).Value)

            'Delete the data
            blnDelete = DeleteData(intSelectedItemID, strSelectedItemName, strSelectGenericType)

            'Check if the user cancelled the deletion
            If blnDelete Then
                'Repopulate the data
                intSelectedItemID = 0
                ' ID 0 means no row is targeted when the grid is rebuilt without the deleted
                ' record.
                PopulateRecordset(strSelectGenericType)

                'Re-select the original sort order
                rsGeneric.Sort = strSort

                'Set filter array
                arrFilter(0) = Trim(txtFilter.Text)
                arrFilterField(0) = dgvSelectionGrid.Columns(1).Name

                'Repopulate the datagrid
                PopulateJITDataGrid(rsGeneric, dgvSelectionGrid, dgvSelectionGrid.Name & Trim(rsGeneric.Fields(1).Name.ToString), "NormalHeight", arrFilter, arrFilterField, intSelectedItemID, False)

                'Enable/disable buttons
                SetButtonState()
            End If

            'Set focus back to filter textbox
            txtFilter.Focus()

            'Move cursor to end of text
            txtFilter.SelectionStart = Len(txtFilter.Text)

            'Re-enable reset of form variables
            blnResetVariables = True

        Catch Excep As Exception
            ErrorProcess(Excep)
        End Try
    End Sub

End Class
