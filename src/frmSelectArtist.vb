Public Class frmSelectArtist

    ''' <summary>
    ''' Set by a left click on a cell and cleared by a right click or a header click. A double click
    ''' only selects or maintains while it is set.
    ''' </summary>
    Private blnAllowMaintain As Boolean = False
    ''' <summary>
    ''' While true, closing the form clears clsSelectedArtist. Only SelectArtist sets it false,
    ''' which lets the chosen artist survive the close for the calling form.
    ''' </summary>
    Private blnResetArtistVariables As Boolean = True
    Private blnDataGridError As Boolean = False

    'Data grid filter variables
    Private arrFilter(0) As String
    ''' <summary>
    ''' The two arrays pair by index, so filter text 0 applies to field 0. Both are rebuilt from
    ''' txtFilter before every repopulate, so the grid always matches what the textbox shows.
    ''' </summary>
    Private arrFilterField(0) As String


#Region "Form Specific"

    'Form Activated
    Private Sub frmSelectArtist_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            'Put focus in the filter textbox
            txtFilter.Focus()
            ' Caret goes to the end so typing adds to the existing filter text.
            txtFilter.SelectionStart = Len(txtFilter.Text)
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    'Form Closed
    Private Sub frmSelectArtist_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            'Reset artist varables if required
            If blnResetArtistVariables Then Call ResetArtistClass(clsSelectedArtist)

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    'Form Load
    Private Sub frmSelectArtist_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Hidden while it is formatted, sized and filled, then shown once after centring.
            Me.Visible = False
            Me.Cursor = Cursors.WaitCursor

            'Set Form Icon
            Me.Icon = frmMain.Icon

            'Format the form and the context menu strip
            Call FormatForm(Me)
            Call FormatContextMenuStrip(cmsDgvSelectArtist)

            ' Layout, title and the Enter and double-click actions all depend on
            ' blnSelectArtistOkButton, so it must be set before the form loads.
            Call SizeAndPositionControls()

            'Set form title
            If blnSelectArtistOkButton Then Me.Text = "Select Artist For Album" Else Me.Text = "Select Artist"

            'Set tooltips
            ttpSelectArtist.SetToolTip(Me.btnOk, "Select " & strSelectGenericType)
            ttpSelectArtist.SetToolTip(Me.btnAddNew, "Add New " & strSelectGenericType)
            ttpSelectArtist.SetToolTip(Me.btnMaintain, "Maintain Selected " & strSelectGenericType)
            ttpSelectArtist.SetToolTip(Me.btnDelete, "Delete Selected " & strSelectGenericType)
            ttpSelectArtist.SetToolTip(Me.btnExit, "Exit Select " & strSelectGenericType)
            ttpSelectArtist.SetToolTip(Me.btnShowAll, "Show All")
            ttpSelectArtist.SetToolTip(Me.txtFilter, "Filter " & strSelectGenericType & " List")

            'Format datagrid
            Call GenericFormatDatagrid(dgvSelectArtist, dgvSelectArtist.Name, Nothing, False, False, False, False, False, True, True)

            'Set datagrid to virtual mode
            dgvSelectArtist.VirtualMode = True

            'Sort the artist recordset so that jump to letter can work
            rsDataGridProperties.Filter = "DataGridName = '" & dgvSelectArtist.Name & "' and ColumnName = 'SortName'"
            ' The sort is applied to rsArtist itself rather than to the grid because virtual mode
            ' maps rows straight onto recordset positions. The filter on rsDataGridProperties must
            ' be set before SortField is read and cleared straight after, so later lookups on that
            ' shared recordset see every row.
            rsArtist.Sort = rsDataGridProperties.Fields("SortField").Value
            rsDataGridProperties.Filter = ADODB.FilterGroupEnum.adFilterNone

            'Populate datagrid
            arrFilter(0) = Trim(txtFilter.Text)
            arrFilterField(0) = "SortName"
            Call PopulateJITDataGrid(rsArtist, dgvSelectArtist, dgvSelectArtist.Name, "NormalHeight", arrFilter, arrFilterField, clsSelectedArtist.ID, False)

            'Sets the state of the buttons
            Call SetButtonState()

            Me.CenterToParent()
            Me.Cursor = Cursors.Default
            Me.Visible = True

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    'Sets the controls on the form to the correct so and position
    Private Sub SizeAndPositionControls()
        Try
            'Size and position controls
            'Form
            Me.Width = 328
            'GroupBox fraSelectArtist
            fraSelectArtist.Width = Me.ClientSize.Width - 14
            fraSelectArtist.Left = 7
            fraSelectArtist.Top = 3
            fraSelectArtist.Height = 300
            'Datagrid dgvSelectArtist
            dgvSelectArtist.Top = 15
            dgvSelectArtist.Left = 7
            ' Leaves 15 above the grid and 7 below inside the frame, so with a frame height of 300
            ' the grid is 278 high.
            dgvSelectArtist.Height = fraSelectArtist.Height - 7 - 15
            dgvSelectArtist.Width = fraSelectArtist.Width - 14
            'GroupBox fraFilter
            fraFilter.Left = dgvSelectArtist.Left
            ' Places the filter frame 5 below the grid frame, at 3 + 300 + 5 = 308.
            fraFilter.Top = fraSelectArtist.Top + fraSelectArtist.Height + 5
            fraFilter.Width = fraSelectArtist.Width
            'ShowAll
            btnShowAll.Height = 24
            btnShowAll.Width = 57
            btnShowAll.Top = 15
            'Filter
            txtFilter.Top = btnShowAll.Top + ((btnShowAll.Height - txtFilter.Height) / 2)
            txtFilter.Width = 232
            txtFilter.Height = 21
            txtFilter.Left = 7
            'ShowAll
            btnShowAll.Left = txtFilter.Left + txtFilter.Width + 7
            'fraFilter
            fraFilter.Height = btnShowAll.Top + btnShowAll.Height + 7
            'Buttons
            'Width
            btnAddNew.Width = 57
            btnMaintain.Width = 57
            btnDelete.Width = 57
            btnExit.Width = 57
            btnOk.Width = 57
            'Height
            btnAddNew.Height = 24
            btnMaintain.Height = 24
            btnDelete.Height = 24
            btnExit.Height = 24
            btnOk.Height = 24

            'Based on whether the form is called to select an artist
            'for and album or to maintain artist details, position the
            'control on the form accordingly
            If blnSelectArtistOkButton Then
                ' Width 328 minus 288, halved, gives a left edge of 20. The 288 is four 57-wide
                ' buttons plus three 20 gaps (228 + 60), so the offsets 77, 154 and 231 centre
                ' exactly four buttons. Changing a button width or gap means changing 288 and
                ' these offsets together.
                btnOk.Left = (Me.Width - 288) / 2
                btnAddNew.Left = btnOk.Left + 57 + 20
                btnMaintain.Left = btnOk.Left + 114 + 40
                btnExit.Left = btnOk.Left + 171 + 60
                ' Both modes show four buttons. Album mode drops Delete and renames Exit to
                ' Cancel, and maintain mode drops Ok.
                btnDelete.Visible = False
                btnExit.Text = "&Cancel"
            Else
                btnAddNew.Left = (Me.Width - 288) / 2
                btnMaintain.Left = btnAddNew.Left + 57 + 20
                btnDelete.Left = btnAddNew.Left + 114 + 40
                btnExit.Left = btnAddNew.Left + 171 + 60
                btnOk.Visible = False
            End If

            'Fix bottom of buttons
            btnAddNew.Top = fraFilter.Top + fraFilter.Height + 7
            btnMaintain.Top = btnAddNew.Top
            btnDelete.Top = btnAddNew.Top
            btnExit.Top = btnAddNew.Top
            btnOk.Top = btnAddNew.Top
            'End Size and position controls

            Me.Height = btnAddNew.Top + _
                        btnAddNew.Height + 7 + _
                        BorderSize + _
                        SystemInformation.CaptionHeight
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

#End Region


#Region "dgvSelectArtist"

    'Get the cell value when needed
    Private Sub dgvSelectArtist_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles dgvSelectArtist.CellValueNeeded
        Try
            'Check if the recordset is empty or we are trying to clear the datagrid
            If rsArtist.RecordCount = 0 Or blnDataGridClear = True Then
                ' In virtual mode each cell is read by moving RowIndex records on from the first
                ' record of rsArtist, so grid row N is always record N in the recordset's current
                ' sort and filter. An empty recordset, or a clear in progress, leaves the cell
                ' blank instead of calling MoveFirst on nothing.
                Exit Sub
            End If

            'Move to the first record in the recordset
            'This is OK as the default recordset is a static client side recordset
            rsArtist.MoveFirst()
            'Move to the correct record using the row id passed by the datagrid, also on a retry
            rsArtist.Move(e.RowIndex, 0)

            'Put the data in the cell
            e.Value = rsArtist.Fields(dgvSelectArtist.Columns(e.ColumnIndex).Name).Value

            'No error
            blnDataGridError = False

        Catch ex As Exception
            'Try again, this will happen the first time some one views the data grid offset
            'This bug has happened fewer times when try again is implemented properly
            'Bug can happen without this, it just doesn't display values
            If Not blnDataGridError Then
                blnDataGridError = True

                Call dgvSelectArtist_CellValueNeeded(sender, e)
            Else
                blnDataGridError = False
            End If
        End Try
    End Sub

    'Selects the artist in the datagrid to cope with right click context menu
    'Also fires the context menu
    Private Sub dgvSelectArtist_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvSelectArtist.MouseClick
        Dim HTI As DataGridView.HitTestInfo
        Dim objDataGrid As DataGridView

        Try
            objDataGrid = sender
            ' The hit test uses the click position before ReselectDataGridRow changes the
            ' selection.
            HTI = objDataGrid.HitTest(e.X, e.Y)

            'Allow for scroll bars in datagrid if present and reselects datagrid row
            Call modDataGrid.ReselectDataGridRow(sender)

            'Right click
            If e.Button = Windows.Forms.MouseButtons.Right Then

                'Select the row
                If HTI.Type = DataGridViewHitTestType.Cell Then

                    'Set the context menu
                    modPopulateControls.PopulateContextMenu(Me.Name, sender.name, "Artist", "", cmsDgvSelectArtist)
                    'show context menu
                    cmsDgvSelectArtist.Show(sender.Cursor.position.x, sender.Cursor.position.y)

                    ' The row is selected after the menu is shown. Clearing blnAllowMaintain means
                    ' a double click that follows a right click does nothing.
                    dgvSelectArtist.Rows(HTI.RowIndex).Selected = True
                    'Good for only one press of maintain button
                    blnAllowMaintain = False
                End If

                'Lft click
            Else
                If HTI.Type = DataGridViewHitTestType.Cell Then
                    blnAllowMaintain = True
                End If
            End If

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    'If the double click mode of the datagrid = cellclick then this will just capture the double 
    'click n the datagrid
    Private Sub dgvSelectArtist_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvSelectArtist.CellDoubleClick
        Try
            Me.Cursor = Cursors.WaitCursor
            Call modDataGrid.ReselectDataGridRow(sender)

            'Maintain only happens if double clicked
            If blnAllowMaintain Then
                ' In album mode a double click picks the artist and closes the form. Otherwise it
                ' opens maintenance.
                If blnSelectArtistOkButton Then Call SelectArtist() Else Call MaintainSelectedArtist()
            Else
                'Double click on already selected row
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    'Sorts the datagrid
    Private Sub dgvSelectArtist_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvSelectArtist.ColumnHeaderMouseClick
        Try
            'Reset maintain flag
            blnAllowMaintain = False

            'Left click
            If e.Button = Windows.Forms.MouseButtons.Left Then

                'Only want to sort the columns with programtic sort mode
                If dgvSelectArtist.Columns(e.ColumnIndex).SortMode = DataGridViewColumnSortMode.Programmatic Then
                    Call GenericColumnSorting(rsArtist, dgvSelectArtist, dgvSelectArtist.Name, dgvSelectArtist.Columns(e.ColumnIndex))
                    arrFilter(0) = Trim(txtFilter.Text)
                    arrFilterField(0) = "SortName"
                    Call PopulateJITDataGrid(rsArtist, dgvSelectArtist, dgvSelectArtist.Name, "NormalHeight", arrFilter, arrFilterField, intSelectedItemID, False)

                    If dgvSelectArtist.RowCount > 0 Then
                        ' After a sort the first row becomes current, with the clicked column's
                        ' cell, but only if any rows remain.
                        dgvSelectArtist.Rows(0).Selected = True
                        dgvSelectArtist.Rows(0).Cells(e.ColumnIndex).Selected = True
                    End If

                End If
            End If

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    'To select multiple rows in a datagrid
    Private Sub dgvSelectArtist_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvSelectArtist.CellMouseDown
        Try
            If sender.rowcount > 0 Then
                If sender.SelectedRows.count > 0 Then
                    ' Records the index of the row that was selected before this mouse down
                    ' changes the selection.
                    intCtrlSelectedRow = sender.SelectedRows(0).Index
                End If
            End If

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub


    'Allows the enter key to properly work on the datagrid
    Private Sub dgvSelectArtist_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvSelectArtist.KeyDown
        Try
            If dgvSelectArtist.RowCount > 0 Then
                ' Suppressing the key press stops the grid from moving
                ' to the next row after the action.
                If e.KeyCode = Keys.Enter Then
                    If blnSelectArtistOkButton Then Call SelectArtist() Else Call MaintainSelectedArtist()

                    e.SuppressKeyPress = True
                End If
            End If

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    'Paints datagrid rows but removes the focus rectangle
    Private Sub dgvSelectArtist_RowPrePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) Handles dgvSelectArtist.RowPrePaint
        Try
            Call PaintRowWithoutFocusRectangle(sender, e)

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

#End Region


#Region "txtFilter"

    'allows the txtFilter keydown to work with datagrid 
    Private Sub txtFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFilter.KeyDown
        Try
            ' With no rows there is no selected row to move or act on, so the keys keep their
            ' normal textbox behaviour.
            If dgvSelectArtist.RowCount = 0 Then
                Exit Sub
            End If
            ' The Up and Down keys move the grid selection one row while
            ' the focus stays in the filter box, and they stop at the first and last rows. This
            ' needs a selected row whenever rows exist.
            If e.KeyCode = Keys.Up And dgvSelectArtist.SelectedRows(0).Index > 0 Then
                dgvSelectArtist.Rows(dgvSelectArtist.SelectedRows(0).Index - 1).Selected = True
                ' The selection has already moved, so SelectedRows(0) now refers to the new row.
                dgvSelectArtist.Rows(dgvSelectArtist.SelectedRows(0).Index).Cells("SortName").Selected = True
            End If
            If e.KeyCode = Keys.Down And dgvSelectArtist.SelectedRows(0).Index < dgvSelectArtist.RowCount - 1 Then
                dgvSelectArtist.Rows(dgvSelectArtist.SelectedRows(0).Index + 1).Selected = True
                dgvSelectArtist.Rows(dgvSelectArtist.SelectedRows(0).Index).Cells("SortName").Selected = True
            End If

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    'allows the enter key to work with datagrid and txtfilter
    Private Sub txtFilter_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFilter.KeyPress
        Try
            If dgvSelectArtist.RowCount = 0 Then
                Exit Sub
            End If

            'If enter is pressed is stops the standard windows beep
            If e.KeyChar = ChrW(Windows.Forms.Keys.Enter) Then
                ' Enter in the filter box does the same thing as Enter in the grid.
                If blnSelectArtistOkButton Then Call SelectArtist() Else Call MaintainSelectedArtist()

                e.Handled = True
            End If

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    'Changes the datagrid when the txtfilter.text changes
    Private Sub txtFilter_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilter.TextChanged
        Try
            arrFilter(0) = Trim(txtFilter.Text)
            arrFilterField(0) = "SortName"
            Call PopulateJITDataGrid(rsArtist, dgvSelectArtist, dgvSelectArtist.Name, "NormalHeight", arrFilter, arrFilterField, clsSelectedArtist.ID, False)

            'Sets the state of the buttons
            Call SetButtonState()

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

#End Region


#Region "btnShowAll"

    'Sets the filter back to empty so show all records
    Private Sub btnShowAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowAll.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Clearing the text raises TextChanged, which rebuilds the grid unfiltered. If the
            ' text is already empty, no event fires and the grid is left as it is.
            txtFilter.Text = ""
            txtFilter.Focus()
            txtFilter.SelectionStart = Len(txtFilter.Text)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

#End Region

#Region "ContextMenuStrip cmsDgvSelectArtist"

    'Seperate process for clicking properties as it requires the argument
    ' "e" to get to clickedItem
    'Note, this requires the underlying tostring to be set appropriately
    Private Sub cmsDgvSelectArtist_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsDgvSelectArtist.ItemClicked
        Dim ctrl As Object

        Try
            ctrl = e.ClickedItem

            'Only work if it is a ToolStripMenuItem
            If ctrl.GetType().Name = "ToolStripMenuItem" Then
            Else
                ' Separators and other non-menu items are ignored.
                Exit Sub
            End If

            'Close the context menu
            sender.close()
            Me.Cursor = Cursors.WaitCursor

            'Use the underlying string to set case
            'This is more efficient
            Select Case e.ClickedItem.Name
                ' Items are matched by Name, so PopulateContextMenu must give them exactly these
                ' names. Any other name only toggles the cursor.
                Case "ArtistAdd"
                    Call AddNewArtist()
                Case "ArtistMaintain"
                    Call MaintainSelectedArtist()
                Case "ArtistDelete"
                    cmsDgvSelectArtist.Close()
                    Call DeleteSelectedArtist()
            End Select

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

#End Region

#Region "Buttons"

    'Ok Button
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Call SelectArtist()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    'Add New Button
    Private Sub btnAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNew.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Call AddNewArtist()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    'Maintain Button
    Private Sub btnMaintain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaintain.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Call MaintainSelectedArtist()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    'Delete Button
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Call DeleteSelectedArtist()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    'Exit Button
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            ' Exit or Cancel never hands an artist back to the caller.
            blnResetArtistVariables = True
            Me.Close()

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

#End Region


#Region "Procedures"

    'Sets the state of the buttons at the bottom of the form
    Private Sub SetButtonState()
        'Based on if there are artists in the database or not set the state of the buttons
        If dgvSelectArtist.RowCount = 0 Then
            'No names in database so disable all buttons except the add new button
            btnDelete.Enabled = False
            ' Ok, Maintain and Delete all read SelectedRows(0), so they are disabled when the grid
            ' is empty. Add New is always left enabled. This runs after every repopulate.
            btnMaintain.Enabled = False
            btnOk.Enabled = False
        Else
            'Names are present so enable all buttons except the add new button
            btnDelete.Enabled = True
            btnMaintain.Enabled = True
            btnOk.Enabled = True
        End If
    End Sub


    'Selects the artist displayed as star and closes this form
    'this data is then available so it can be added to the data fields
    Private Sub SelectArtist()
        Try
            'Set the global variable clsSelectedArtist
            clsSelectedArtist.ID = dgvSelectArtist.SelectedRows(0).Cells("ID").Value
            clsSelectedArtist.Sortname = dgvSelectArtist.SelectedRows(0).Cells("SortName").Value

            'Return so that the artist can be added to the data fields on the background form without being reset
            blnResetArtistVariables = False

            'Close the form
            Me.Close()

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub


    'Add a new artist
    Private Sub AddNewArtist()
        ' The recordset sort is saved before AddArtist and put back afterwards, so the grid keeps
        ' its order. The grid is then rebuilt with the current filter and the focus returned to
        ' the filter box.
        Try
            'This holds the current sort state of the data
            Dim strSort As String = ""

            'Store the previous sort state
            strSort = rsArtist.Sort()

            'Add new artist
            Call AddArtist()

            'Reset the sort
            rsArtist.Sort = strSort

            'Populate datagrid
            arrFilter(0) = Trim(txtFilter.Text)
            arrFilterField(0) = "SortName"
            Call PopulateJITDataGrid(rsArtist, dgvSelectArtist, dgvSelectArtist.Name, "NormalHeight", arrFilter, arrFilterField, clsSelectedArtist.ID, False)

            'Sets the state of the buttons
            Call SetButtonState()

            'Put focus in the filter textbox
            txtFilter.Focus()
            txtFilter.SelectionStart = Len(txtFilter.Text)

            'Set flag to delete artist variables
            blnResetArtistVariables = True

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub


    'Maintains an already existing artist
    Private Sub MaintainSelectedArtist()
        ' Same save and restore of the sort as when adding. The selected row's ID is passed, so a
        ' row must be selected.
        Try
            'This holds the current sort state of the data
            Dim strSort As String = ""

            'Store the previous sort state
            strSort = rsArtist.Sort()

            'Maintain selected artist
            Call MaintainArtist(dgvSelectArtist.SelectedRows(0).Cells("ID").Value)

            'Reset the sort
            rsArtist.Sort = strSort

            'Populate datagrid
            arrFilter(0) = Trim(txtFilter.Text)
            arrFilterField(0) = "SortName"
            Call PopulateJITDataGrid(rsArtist, dgvSelectArtist, dgvSelectArtist.Name, "NormalHeight", arrFilter, arrFilterField, clsSelectedArtist.ID, False)

            'Sets the state of the buttons
            Call SetButtonState()

            'Put focus in the filter textbox
            txtFilter.Focus()
            txtFilter.SelectionStart = Len(txtFilter.Text)

            'Set flag to delete artist variables
            blnResetArtistVariables = True

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub


    'Delete an artist
    Private Sub DeleteSelectedArtist()
        ' The ID and name are stored first because DeleteData needs both. The sort is restored and
        ' the grid rebuilt only when DeleteData returns true. The focus and the reset flag are set
        ' either way.
        Try
            'This holds the current sort state of the data
            Dim strSort As String = ""

            'Store the previous sort state
            strSort = rsArtist.Sort()

            'Store the artist information to allow it to be deleted
            clsSelectedArtist.ID = dgvSelectArtist.SelectedRows(0).Cells("ID").Value
            clsSelectedArtist.Sortname = dgvSelectArtist.SelectedRows(0).Cells("Sortname").Value

            'Delete the selected artist if pass referential integrity
            If DeleteData(clsSelectedArtist.ID, clsSelectedArtist.Sortname, "Artist") Then

                'Clear the artist variables
                Call ResetArtistClass(clsSelectedArtist)

                'Reset the sort
                rsArtist.Sort = strSort

                'Populate datagrid
                arrFilter(0) = Trim(txtFilter.Text)
                arrFilterField(0) = "SortName"
                PopulateJITDataGrid(rsArtist, dgvSelectArtist, dgvSelectArtist.Name, "NormalHeight", arrFilter, arrFilterField, clsSelectedArtist.ID, False)

                'Sets the state of the buttons
                Call SetButtonState()
            End If

            'Put focus in the filter textbox
            txtFilter.Focus()
            txtFilter.SelectionStart = Len(txtFilter.Text)

            'Set flag to delete artist variables
            blnResetArtistVariables = True

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

#End Region

End Class
