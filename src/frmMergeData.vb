''' <summary>
''' Lets the user pick two records of one reference type, a source and a target, from a filterable
''' virtual-mode grid and hand them to MergeData. The type comes from the shared
''' strMergeGenericType, which must be set before the form loads; Load builds the recordset, grid
''' layout key, stored sort and first grid fill in that order. The grid keeps no cell values: each
''' cell is read from rsGeneric by row position when the grid asks for it, and every filter or sort
''' change calls PopulateJITDataGrid again. A chosen record is held in txtFrom or txtTo, with its
''' name in Text and its ID in Tag, and Merge is enabled only when both names are filled. Merging
''' saves the delete preference, runs MergeData and closes the form, and closing resets the shared
''' selection globals.
''' </summary>
Public Class frmMergeData

    ''' <summary>
    ''' True only while Load runs, so column width and order changes made by formatting and sizing
    ''' are not written back as user layout changes.
    ''' </summary>
    Dim blnInitialLoad As Boolean = False
    ''' <summary>
    ''' Set by a left click on a cell and cleared by a right click on a cell or any header click;
    ''' the double-click handler adds a row only while it is True.
    ''' </summary>
    Dim blnDoubleClickAllowed As Boolean = False
    ''' <summary>
    ''' Lets CellValueNeeded retry a failed read exactly once before giving up on that cell.
    ''' </summary>
    Dim blnDataGridError As Boolean = False

    ''' <summary>
    ''' Holds the whole selection list; grid row N shows the Nth record in the recordset's current
    ''' sort order.
    ''' </summary>
    Dim rsGeneric As New ADODB.Recordset
    ''' <summary>
    ''' Key under which grid layout, column widths, column order and context menu choices are
    ''' stored.
    ''' </summary>
    Dim strDataGridName As String = ""

    ''' <summary>
    ''' Single-element arrays handed to PopulateJITDataGrid: the filter text and the field name it
    ''' is matched against, always the grid's second column.
    ''' </summary>
    Dim arrFilter(0) As String
    Dim arrFilterField(0) As String

#Region "Form and control events"

    ''' <summary>
    ''' Clears the shared type and selection globals so the next opening starts with nothing
    ''' selected; the caller must set strMergeGenericType again before showing the form, since Load
    ''' reads it.
    ''' </summary>
    Private Sub frmMergeComposers_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            strMergeGenericType = ""

            intSelectedItemID = 0
            strSelectedItemName = ""

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub
    
    ''' <summary>
    ''' The order matters: the recordset must be filled before the layout key is built from its
    ''' second field, and the grid must be formatted before its second column name is used as the
    ''' filter field. The form stays hidden until layout is done.
    ''' </summary>
    Private Sub frmMergeComposers_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            Visible = False
            Cursor = Cursors.WaitCursor

            ' Set before any formatting so the width and order change handlers ignore the changes
            ' made during load.
            blnInitialLoad = True

            Icon = frmMain.Icon

            Text = "Merge " & ReplaceUnderscore(strMergeGenericType)
            fraMergeGrid.Text = ReplaceUnderscore(strMergeGenericType)

            FormatForm(Me)
            FormatContextMenuStrip(cmsMergeData)

            SizeAndPositionControls()
            SetTooltips()

            ' Must run before anything reads rsGeneric.Fields(1) below.
            PopulateRecordset(strMergeGenericType)

            Select Case strMergeGenericType
                Case "Song"
                    ' Song gets a fixed key, for example "dgvMergeDataSong", whatever its second
                    ' field is called.
                    strDataGridName = dgvMergeData.Name & "Song"
                Case Else
                    ' Other types take the key from the trimmed name of recordset field 1, so a
                    ' type whose second field is Sort_Name gets "dgvMergeDataSort_Name" and shares
                    ' that layout with any other type whose second field has the same name.
                    strDataGridName = dgvMergeData.Name & Trim(rsGeneric.Fields(1).Name.ToString)
            End Select

            GenericFormatDatagrid(dgvMergeData, strDataGridName, cmsMergeData, False, True, True, True, True, True, True)
            ' With VirtualMode on, cell values come only from the CellValueNeeded handler.
            dgvMergeData.VirtualMode = True

            ' Picks the stored sort row by whether field 1 is Name or Sort_Name. If the filter
            ' matches no row, the stored sort is skipped and the recordset keeps its order.
            If Trim(rsGeneric.Fields(1).Name.ToString) = "Name" Then
                rsDataGridProperties.Filter = "DataGridName = '" & dgvMergeData.Name & "Name' and ColumnName = 'Name'"
            Else
                rsDataGridProperties.Filter = "DataGridName = '" & dgvMergeData.Name & "Sort_Name' and ColumnName = 'Sort_Name'"
            End If

            ' EOF is true when the filter matched no stored row.
            If Not rsDataGridProperties.EOF Then
                rsGeneric.Sort = rsDataGridProperties.Fields("SortField").Value
            End If
            ' Removes the filter so later lookups on rsDataGridProperties see all its rows again.
            rsDataGridProperties.Filter = ADODB.FilterGroupEnum.adFilterNone

            ' Trimmed so leading or trailing spaces in the box do not change the filter.
            arrFilter(0) = Trim(txtFilter.Text)
            arrFilterField(0) = dgvMergeData.Columns(1).Name

            PopulateJITDataGrid(rsGeneric, dgvMergeData, strDataGridName, "NormalHeight", arrFilter, arrFilterField, intSelectedItemID, False)

            ' Both boxes are empty at load, so this leaves Merge disabled.
            EnableMergeButton()

            CenterToParent()

            Cursor = Cursors.Default

            ' Cleared only after all layout is done, so column changes the user makes from here on
            ' are saved.
            blnInitialLoad = False
            Visible = True

            ' Focus starts in the filter box so typing filters the grid at once.
            txtFilter.Focus()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#Region "Size and position form controls"

    ''' <summary>
    ''' Lays out every control in fixed pixel sizes: the client area starts at 750 by 600, the main
    ''' frame is later widened to fit the right-hand controls, and the client width is reset to that
    ''' width plus 14.
    ''' </summary>
    Private Sub SizeAndPositionControls()

        Try

            Dim intTopOffset As Integer = 0

            ClientSize = New Size(750, 600)

            'Set the main group box boundaries
            fraMergeData.Width = ClientSize.Width - 14 'allow 1/2 border
            fraMergeData.Left = 7 'border
            fraMergeData.Top = 3
            ' With a 600-pixel client height this gives 600 - 14 - 3 - 24 = 559.
            fraMergeData.Height = ClientSize.Height - 14 - 3 - 24 ' 24 is 21 height of buttons and 3 for buffer to buttons


            'Size and position the grid group box
            fraMergeGrid.Left = 7 'border
            fraMergeGrid.Top = 15 ' top of group box
            ' 559 - 7 - 15 = 537.
            fraMergeGrid.Height = fraMergeData.Height - 7 - 15
            fraMergeGrid.Width = 400

            'Size and position the selection grid
            dgvMergeData.Top = 20
            dgvMergeData.Left = 7
            dgvMergeData.Width = fraMergeGrid.Width - 14


            'Size and position the filter group box
            fraFilter.Left = dgvMergeData.Left
            fraFilter.Height = 20 + btnShowAll.Height + 7 'Top margin + Control height + bottom margin
            fraFilter.Width = fraMergeGrid.Width - 14
            ' Places the filter frame at the bottom of the grid frame with a 7-pixel margin below
            ' it.
            fraFilter.Top = fraMergeGrid.Height - fraFilter.Height - 7

            'Size and position the filter text box
            txtFilter.Top = 20
            ' The filter frame is 400 - 14 = 386 wide, so the text box gets 386 - 78 = 308,
            ' leaving room for the 57-wide Show All button and two 7-pixel gaps plus the edge.
            txtFilter.Width = fraFilter.Width - 57 - 21
            txtFilter.Height = 21
            txtFilter.Left = 7

            'Size and position the show all button
            btnShowAll.Height = 24
            btnShowAll.Width = 57
            btnShowAll.Top = 20
            ' 7 + 308 + 7 = 322, so the button ends at 379, 7 pixels inside the 386-wide frame.
            btnShowAll.Left = txtFilter.Left + txtFilter.Width + 7

            'Adjust the size and postition of the data grid
            dgvMergeData.Height = fraMergeGrid.Height - fraFilter.Height - 14 - 20

            'Composer from button
            btnComposerFrom.Width = 24
            btnComposerFrom.Height = 24

            btnComposerFrom.Left = fraMergeGrid.Left + fraMergeGrid.Width + 7
            ' (537 - 209) / 2 = 164 with the default layout.
            btnComposerFrom.Top = (fraMergeGrid.Height - 209) / 2

            'Composer from label
            lblComposerFrom.Width = 41
            lblComposerFrom.Height = 21
            lblComposerFrom.TextAlign = ContentAlignment.MiddleRight
            ' Centres the label on the 24-high button: 164 + (24 - 21) / 2 = 165.5, which VB
            ' rounds to even when storing it as an Integer, giving 166.
            lblComposerFrom.Top = btnComposerFrom.Top + ((btnComposerFrom.Height - lblComposerFrom.Height) / 2)
            ' The button sits at 7 + 400 + 7 = 414, so the label starts at 414 + 24 + 7 = 445.
            lblComposerFrom.Left = btnComposerFrom.Left + btnComposerFrom.Width + 7

            'Composer from text box
            txtFrom.Top = lblComposerFrom.Top
            txtFrom.Left = lblComposerFrom.Left + lblComposerFrom.Width + 7
            txtFrom.Width = 184
            txtFrom.Height = 21
            txtFrom.MaxLength = 50
            ' Read-only so names get in only from the grid; Text holds the shown name and Tag the
            ' record ID.
            txtFrom.ReadOnly = True

            'Composer from remove button
            btnComposerFromRemove.Width = 24
            btnComposerFromRemove.Height = 24
            btnComposerFromRemove.Top = btnComposerFrom.Top
            ' The text box starts at 445 + 41 + 7 = 493, so this button sits at 493 + 184 + 7 =
            ' 684.
            btnComposerFromRemove.Left = txtFrom.Left + txtFrom.Width + 7

            'Composer to button
            btnComposerTo.Width = 24
            btnComposerTo.Height = 24
            ' 164 + 24 + 70 = 258.
            btnComposerTo.Top = btnComposerFrom.Top + btnComposerFrom.Height + 70
            btnComposerTo.Left = fraMergeGrid.Left + fraMergeGrid.Width + 7

            'Composer to label
            lblComposerTo.Width = 41
            lblComposerTo.Height = 21
            lblComposerTo.TextAlign = ContentAlignment.MiddleRight
            lblComposerTo.Top = btnComposerTo.Top + ((btnComposerTo.Height - lblComposerTo.Height) / 2)
            lblComposerTo.Left = btnComposerTo.Left + btnComposerTo.Width + 7

            'Composer to text box
            txtTo.Top = lblComposerTo.Top
            txtTo.Left = lblComposerTo.Left + lblComposerTo.Width + 7
            txtTo.Width = 184
            txtTo.Height = 21
            txtTo.MaxLength = 50
            txtTo.ReadOnly = True

            'Composer to remove button
            btnComposerToRemove.Width = 24
            btnComposerToRemove.Height = 24
            btnComposerToRemove.Top = btnComposerTo.Top
            btnComposerToRemove.Left = txtTo.Left + txtTo.Width + 7

            'Delete merged composer check box
            chkDeleteMerged.Width = 232
            chkDeleteMerged.Left = lblComposerTo.Left
            ' txtTo.Top is 258 + 1.5 rounded to 260, so the check box sits at 260 + 21 + 70 = 351.
            chkDeleteMerged.Top = txtTo.Top + txtTo.Height + 70
            chkDeleteMerged.Height = 21

            ' Starts from the saved preference, which is one value shared by every merge type.
            chkDeleteMerged.Checked = clsReferenceData.MergeComposer_DeleteComposer

            'Adjust the main group box width to fit the controls
            fraMergeData.Width = btnComposerToRemove.Left + btnComposerToRemove.Width + 7
            ClientSize = New Size(fraMergeData.Width + 14, ClientSize.Height)

            'Merge and cancel buttons
            btnMerge.Width = 57
            btnMerge.Height = 24
            btnCancel.Width = 57
            btnCancel.Height = 24

            ' 134 is the two 57-wide buttons plus the 20-pixel gap, so the pair is centred on the
            ' form's outer width.
            btnMerge.Left = (Me.Width - 134) / 2
            btnCancel.Left = btnMerge.Left + 57 + 20

            ' 3 + 559 + 7 = 569, so the 24-high buttons end at 593 inside the 600-high client
            ' area.
            btnMerge.Top = fraMergeData.Top + fraMergeData.Height + 7
            btnCancel.Top = btnMerge.Top

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Also sets the check box caption; every text is built from strMergeGenericType, so it must
    ''' run after that is set.
    ''' </summary>
    Private Sub SetTooltips()

        Try

            chkDeleteMerged.Text = "Delete Merged " & ReplaceUnderscore(strMergeGenericType)

            ttp.SetToolTip(txtFrom, "Merge " & ReplaceUnderscore(strMergeGenericType) & " from")
            ttp.SetToolTip(txtTo, "Merge " & ReplaceUnderscore(strMergeGenericType) & " to")

            ttp.SetToolTip(btnComposerFrom, "Add selected " & ReplaceUnderscore(strMergeGenericType) & " to merge from")
            ttp.SetToolTip(btnComposerTo, "Add selected " & ReplaceUnderscore(strMergeGenericType) & " to merge to")
            ttp.SetToolTip(btnComposerFromRemove, "Remove merge from " & ReplaceUnderscore(strMergeGenericType))
            ttp.SetToolTip(btnComposerToRemove, "Remove merge to " & ReplaceUnderscore(strMergeGenericType))

            ttp.SetToolTip(chkDeleteMerged, "Delete the merged " & ReplaceUnderscore(strMergeGenericType))

            ttp.SetToolTip(btnMerge, "Merge")
            ttp.SetToolTip(btnCancel, "Cancel")

            ttp.SetToolTip(btnShowAll, "Show all " & ReplaceUnderscore(strMergeGenericType))
            ttp.SetToolTip(txtFilter, "Filter " & ReplaceUnderscore(strMergeGenericType))

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Reads from a source named after the type, for example "SelectionList_Song" for Song.
    ''' </summary>
    Private Sub PopulateRecordset(ByVal TableName As String)

        Try

            SelectAllRecords(rsGeneric, "SelectionList_" & TableName)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#Region "Data grid events"

    ''' <summary>
    ''' Serves each visible cell on demand by moving rsGeneric to the row's position and reading the
    ''' field whose name matches the grid column's name, so grid column names must equal recordset
    ''' field names.
    ''' </summary>
    Private Sub dgvSelectionGrid_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles dgvMergeData.CellValueNeeded
        'JIT datagrid population triggered by the CellValueNeeded event

        Try

            'If there are zero records, or the data is being cleared then exit.  This prevents the use of the CellValueNeeded as a Pre-Populate event
            If rsGeneric.RecordCount = 0 Or blnDataGridClear = True Then
                ' Also skips reads while the shared blnDataGridClear flag is set during clearing.
                Exit Sub
            End If

            ' Each read walks from the first record; row 5, for example, is reached by MoveFirst
            ' then Move(5), landing on the sixth record.
            rsGeneric.MoveFirst()

            ' The flag is cleared once a value has been read.
            rsGeneric.Move(e.RowIndex)
            e.Value = rsGeneric.Fields(dgvMergeData.Columns(e.ColumnIndex).Name).Value

            blnDataGridError = False

        Catch ex As Exception
            ' Sets the flag and calls this handler again with the same arguments. If the retry
            ' fails too, the flag is cleared and the cell is left empty.
            If blnDataGridError = False Then
                blnDataGridError = True
                dgvSelectionGrid_CellValueNeeded(sender, e)
            Else
                blnDataGridError = False
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Decides whether a later double click may add a row; clicks that do not land on a cell leave
    ''' the flag as it was.
    ''' </summary>
    Private Sub dgvSelectionGrid_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvMergeData.MouseClick
        'Click event used to setup the doubleclick event.  This is required because doubleclick blocks, it can be redrawn

        Try

            Dim dgv1 As DataGridView = DirectCast(sender, DataGridView)
            Dim result = dgv1.HitTest(e.X, e.Y)

            ReselectDataGridRow(DirectCast(sender, DataGridView))

            If e.Button = Windows.Forms.MouseButtons.Right Then
                If result.Type = DataGridViewHitTestType.Cell Then
                    ' A right click on a cell also selects its row before the context menu acts.
                    dgvMergeData.Rows(result.RowIndex).Selected = True
                    blnDoubleClickAllowed = False
                End If
            Else
                If result.Type = DataGridViewHitTestType.Cell Then
                    blnDoubleClickAllowed = True
                End If
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Adds the clicked row only when the preceding click allowed it; the ID and name also go into
    ''' the shared selection globals before AddToMerge decides whether they fill From or To.
    ''' </summary>
    Private Sub dgvSelectionGrid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvMergeData.CellDoubleClick
        'DoubleClick event used instead of a mouseclick event.  This is to keep compatibility if other features are added where and return the value

        Try

            Me.Cursor = Cursors.WaitCursor

            ReselectDataGridRow(DirectCast(sender, DataGridView))

            If blnDoubleClickAllowed = True Then
                intSelectedItemID = dgvMergeData.CurrentRow.Cells("ID").Value
                strSelectedItemName = dgvMergeData.SelectedRows(0).Cells(1).Value

                AddToMerge(dgvMergeData.CurrentRow.Cells("ID").Value, dgvMergeData.SelectedRows(0).Cells(1).Value)

            End If

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' A left click on a programmatically sorted column re-sorts rsGeneric, repopulates with the
    ''' current filter and selects the first row; any other button opens the context menu.
    ''' </summary>
    Private Sub dgvSelectionGrid_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvMergeData.ColumnHeaderMouseClick
        'Apply sorting to the column that is clicked

        Dim dgvcolHeader As DataGridViewColumn

        Try

            ' Stops the double click that follows a header click from adding a row.
            blnDoubleClickAllowed = False

            If e.Button = Windows.Forms.MouseButtons.Left Then

                If dgvMergeData.Columns(e.ColumnIndex).SortMode = DataGridViewColumnSortMode.Programmatic Then

                    If Trim(rsGeneric.Fields(1).Name.ToString) = "Name" Then
                        GenericColumnSorting(rsGeneric, dgvMergeData, dgvMergeData.Name & Trim(rsGeneric.Fields(1).Name.ToString), dgvMergeData.Columns(e.ColumnIndex))
                    Else
                        GenericColumnSorting(rsGeneric, dgvMergeData, dgvMergeData.Name & Trim(rsGeneric.Fields(1).Name.ToString), dgvMergeData.Columns(e.ColumnIndex))
                    End If

                    arrFilter(0) = Trim(txtFilter.Text)
                    arrFilterField(0) = dgvMergeData.Columns(1).Name

                    PopulateJITDataGrid(rsGeneric, dgvMergeData, strDataGridName, "NormalHeight", arrFilter, arrFilterField, intSelectedItemID, False)

                    If dgvMergeData.RowCount > 0 Then
                        dgvMergeData.Rows(0).Selected = True
                        ' The first row is selected only when the filter leaves at least one row.
                        dgvMergeData.Rows(0).Cells(e.ColumnIndex).Selected = True
                    End If

                End If

            Else

                ' sender is late-bound here; the menu opens at the mouse pointer's screen
                ' position.
                cmsMergeData.Show(sender.Cursor.position.x, sender.Cursor.position.y)

            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Stores the index of the first selected row, as it was before this click changes the
    ''' selection, in the shared intCtrlSelectedRow.
    ''' </summary>
    Private Sub dgvSelectionGrid_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvMergeData.CellMouseDown

        Try

            If sender.rowcount > 0 Then
                If sender.SelectedRows.count > 0 Then
                    intCtrlSelectedRow = sender.SelectedRows(0).Index
                End If
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub
    
    Private Sub dgvMergeData_RowPrePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) Handles dgvMergeData.RowPrePaint
        'Re-draw the CurrentRow graphics to suppress the fact that the grid loses focus when it is clicked (to be part of a two zone drag and drop)

        Try

            PaintRowWithoutFocusRectangle(DirectCast(sender, DataGridView), e)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub
    
    ''' <summary>
    ''' Saves a user column width under strDataGridName, but not while Load is sizing columns.
    ''' </summary>
    Private Sub dgvMergeData_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvMergeData.ColumnWidthChanged

        Try

            If blnInitialLoad = True Then
                Exit Sub
            End If

            ChangeColumnWidth(DirectCast(sender, DataGridView), strDataGridName, e.Column.Name)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Saves the column order under strDataGridName, but not during Load.
    ''' </summary>
    Private Sub ddgvMergeData_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvMergeData.ColumnDisplayIndexChanged

        Try

            If blnInitialLoad = True Then
                Exit Sub
            End If

            ChangeColumnOrder(DirectCast(sender, DataGridView), strDataGridName)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Only clicks on ToolStripMenuItem items reach GenericContextMenuClick; separators and other
    ''' item types are ignored.
    ''' </summary>
    Private Sub cmsMergeData_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsMergeData.ItemClicked
        'Dealing with the applying the context menu options
        'This is because I've not found a way to sink a single click event for a tool strip menu

        Dim objControl As Object

        Try

            objControl = e.ClickedItem

            ' Compares the exact runtime type name, so a class derived from ToolStripMenuItem
            ' would also be ignored.
            Select Case objControl.GetType.Name
                Case "ToolStripMenuItem"
                Case Else
                    Exit Sub
            End Select

            Me.Cursor = Cursors.WaitCursor

            GenericContextMenuClick(dgvMergeData, strDataGridName, True, sender, e)

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#Region "Filter and Show All"

    ''' <summary>
    ''' Selects all the text so typing replaces the old filter.
    ''' </summary>
    Private Sub txtFilter_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFilter.Enter

        Try

            txtFilter.SelectAll()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user drive the grid from the filter box: Up and Down move the selection one row and
    ''' Enter adds the current row. With 10 rows and the last one current, Down does nothing, and
    ''' with the first row current, Up does nothing.
    ''' </summary>
    Private Sub txtFilter_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFilter.KeyDown

        Try

            If dgvMergeData.RowCount > 0 Then

                If e.KeyCode = Windows.Forms.Keys.Up And dgvMergeData.CurrentRow.Index > 0 Then
                    ' Up keeps the current column, while Down below always selects the second
                    ' column.
                    dgvMergeData.Rows(dgvMergeData.CurrentRow.Index - 1).Cells(dgvMergeData.CurrentCell.ColumnIndex).Selected = True
                End If

                If e.KeyCode = Windows.Forms.Keys.Down And dgvMergeData.CurrentRow.Index < (dgvMergeData.RowCount - 1) Then
                    dgvMergeData.Rows(dgvMergeData.CurrentRow.Index + 1).Cells(1).Selected = True
                End If

                If e.KeyCode = Windows.Forms.Keys.Enter Then

                    ' Keeps the Enter key from being passed on to the text box.
                    e.SuppressKeyPress = True

                    If dgvMergeData.RowCount > 0 Then
                        intSelectedItemID = dgvMergeData.CurrentRow.Cells("ID").Value
                        strSelectedItemName = dgvMergeData.CurrentRow.Cells(1).Value

                        AddToMerge(dgvMergeData.CurrentRow.Cells("ID").Value, dgvMergeData.CurrentRow.Cells(1).Value)

                        ' Focus returns to the filter with its text selected so the next search
                        ' can be typed straight over it.
                        txtFilter.Focus()
                        txtFilter.SelectionStart = 0
                        txtFilter.SelectionLength = Len(txtFilter.Text)

                    End If

                End If

            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Every text change re-filters the whole grid on the second column's field.
    ''' </summary>
    Private Sub txtFilter_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilter.TextChanged
        'Standard procedure for filtering the data (refer pupulate procedures for full ducumentation)

        Try

            arrFilter(0) = Trim(txtFilter.Text)
            arrFilterField(0) = dgvMergeData.Columns(1).Name

            PopulateJITDataGrid(rsGeneric, dgvMergeData, strDataGridName, "NormalHeight", arrFilter, arrFilterField, intSelectedItemID, False)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub btnShowAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShowAll.Click

        Try

            Me.Cursor = Cursors.WaitCursor

            ' Clearing the text fires TextChanged, which repopulates the grid with an empty
            ' filter.
            txtFilter.Text = ""
            txtFilter.Focus()
            txtFilter.SelectionStart = Len(txtFilter.Text)

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Puts the current row into From unless its ID is already the To item. Tag is Nothing at start
    ''' and "" after a remove, both of length 0, so the duplicate check runs only once an ID has
    ''' been stored.
    ''' </summary>
    Private Sub btnComposerFrom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnComposerFrom.Click

        Try

            Me.Cursor = Cursors.WaitCursor

            If dgvMergeData.RowCount > 0 Then
                If Len(txtTo.Tag) > 0 Then
                    If txtTo.Tag = dgvMergeData.CurrentRow.Cells("ID").Value Then
                        DisplayMessagebox("Merge " & ReplaceUnderscore(strMergeGenericType), ReplaceUnderscore(strMergeGenericType) & " '" & dgvMergeData.CurrentRow.Cells(1).Value & "' already selecetd as " & ReplaceUnderscore(strMergeGenericType) & " to merge to", MsgBoxStyle.OkOnly)
                    Else
                        AddToMergeFrom(dgvMergeData.CurrentRow.Cells("ID").Value, dgvMergeData.CurrentRow.Cells(1).Value)
                    End If
                Else
                    AddToMergeFrom(dgvMergeData.CurrentRow.Cells("ID").Value, dgvMergeData.CurrentRow.Cells(1).Value)
                End If
            End If

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Mirror of the From button: fills To unless the row's ID is already the From item.
    ''' </summary>
    Private Sub btnComposerTo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnComposerTo.Click

        Try

            Me.Cursor = Cursors.WaitCursor

            If dgvMergeData.RowCount > 0 Then
                If Len(txtFrom.Tag) > 0 Then
                    If txtFrom.Tag = dgvMergeData.CurrentRow.Cells("ID").Value Then
                        DisplayMessagebox("Merge " & ReplaceUnderscore(strMergeGenericType), ReplaceUnderscore(strMergeGenericType) & " '" & dgvMergeData.CurrentRow.Cells(1).Value & "' already selecetd as " & strMergeGenericType & " to merge from", MsgBoxStyle.OkOnly)
                    Else
                        AddToMergeTo(dgvMergeData.CurrentRow.Cells("ID").Value, dgvMergeData.CurrentRow.Cells(1).Value)
                    End If
                Else
                    AddToMergeTo(dgvMergeData.CurrentRow.Cells("ID").Value, dgvMergeData.CurrentRow.Cells(1).Value)
                End If
            End If

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub
 
    ''' <summary>
    ''' Fills whichever box is empty, From first; if From is filled, To is filled next, and if both
    ''' are filled the call does nothing until one is removed. Emptiness is judged by the trimmed
    ''' Text, while the duplicate check compares IDs in Tag.
    ''' </summary>
    Private Sub AddToMerge(ByVal ID As Integer, ByVal Name As String)

        Try

            Me.Cursor = Cursors.WaitCursor

            If dgvMergeData.RowCount > 0 Then

                If Len(Trim(txtFrom.Text)) = 0 Then
                    If Len(txtTo.Tag) > 0 Then
                        If txtTo.Tag = ID Then
                            DisplayMessagebox("Merge " & strMergeGenericType, strMergeGenericType & " '" & dgvMergeData.CurrentRow.Cells(1).Value & "' already selecetd as " & ReplaceUnderscore(strMergeGenericType) & " to merge to", MsgBoxStyle.OkOnly)
                        Else
                            AddToMergeFrom(ID, Name)
                        End If
                    Else
                        AddToMergeFrom(ID, Name)
                    End If
                ElseIf Len(Trim(txtTo.Text)) = 0 Then
                    If Len(txtFrom.Tag) > 0 Then
                        If txtFrom.Tag = ID Then
                            DisplayMessagebox("Merge " & ReplaceUnderscore(strMergeGenericType), ReplaceUnderscore(strMergeGenericType) & " '" & dgvMergeData.CurrentRow.Cells(1).Value & "' already selecetd as " & ReplaceUnderscore(strMergeGenericType) & " to merge from", MsgBoxStyle.OkOnly)
                        Else
                            AddToMergeTo(ID, Name)
                        End If
                    Else
                        AddToMergeTo(ID, Name)
                    End If
                End If

            End If

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Setting Text raises TextChanged, which re-checks the Merge button.
    ''' </summary>
    Private Sub AddToMergeFrom(ByVal ID As Integer, ByVal Name As String)
        'Add the selected parameters to the from parameters

        Try

            txtFrom.Text = Trim(Name)
            txtFrom.Tag = ID

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' As with From, the text change re-checks the Merge button.
    ''' </summary>
    Private Sub AddToMergeTo(ByVal ID As Integer, ByVal Name As String)
        'Add the selected parameters to the to parameters

        Try

            txtTo.Text = Trim(Name)
            txtTo.Tag = ID

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Resets Tag to "", whose length of 0 makes the duplicate checks and the merge check treat
    ''' From as unset.
    ''' </summary>
    Private Sub btnFromRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnComposerFromRemove.Click

        Try

            txtFrom.Text = ""
            txtFrom.Tag = ""

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same reset for To; the Text change disables Merge.
    ''' </summary>
    Private Sub btnToRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnComposerToRemove.Click

        Try

            txtTo.Text = ""
            txtTo.Tag = ""

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#Region "Enable merge button and merge data"

    Private Sub txtComposerFrom_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFrom.TextChanged
        'When there are values in both text boxes, then enable the merge button

        Try

            EnableMergeButton()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub txtComposerTo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTo.TextChanged
        'When there are values in both text boxes, then enable the merge button

        Try

            EnableMergeButton()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Merge is enabled only when both trimmed names are non-empty.
    ''' </summary>
    Private Sub EnableMergeButton()
        'When there are values in both text boxes, then enable the merge button

        Try

            If Len(Trim(txtFrom.Text)) > 0 And Len(Trim(txtTo.Text)) > 0 Then
                btnMerge.Enabled = True
            Else
                btnMerge.Enabled = False
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs only when both Tags hold IDs; otherwise nothing happens and the form stays open. The
    ''' delete choice is saved both in memory and through MaintainReferenceData under one
    ''' MergeComposer setting for every type before MergeData is called.
    ''' </summary>
    Private Sub btnMerge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMerge.Click
        'Carry out the merge data process

        Try

            Me.Cursor = Cursors.WaitCursor


            If Len(txtFrom.Tag) > 0 And Len(txtTo.Tag) > 0 Then

                clsReferenceData.MergeComposer_DeleteComposer = chkDeleteMerged.Checked
                MaintainReferenceData("MergeComposer", "DeleteComposer", "", chkDeleteMerged.Checked)

                MergeData(txtFrom.Tag, txtFrom.Text, txtTo.Tag, txtTo.Text, chkDeleteMerged.Checked, strMergeGenericType)

                ' Closing raises FormClosed, which clears the shared type and selection globals.
                Me.Close()

            End If

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Closes without merging; FormClosed still clears the shared globals.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        'Close the merge composer without doing anything

        Try

            Me.Cursor = Cursors.WaitCursor

            Me.Close()

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#End Region

End Class
