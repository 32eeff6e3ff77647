Public Class frmExportAlbum
    Private blnInitialLoad As Boolean = False
    Private blnDatagridError As Boolean = False
    Dim arrFilter(1) As String
    Dim arrFilterField(1) As String

    Private Sub frmExport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Initialise form
            Me.Visible = False
            Me.Cursor = Cursors.WaitCursor

            Me.Icon = frmMain.Icon

            Me.Cursor = Cursors.WaitCursor
            Me.Text = "Export Albums"
            ' The flag stays True until the grid is built, so the column width and order handlers
            ' do not save layout changes made during setup.
            blnInitialLoad = True

            'Set form controls to user preference settings
            modFormatControls.FormatForm(Me)
            modFormatControls.FormatContextMenuStrip(cmsdgvExportAlbum)

            SizeAndPositionControls()
            SetText()

            'Set up the recordset used for the datagrid
            modDataAccess.PopulateSelectAlbumRecordset()

            'Set up the datagrid
            modDataGrid.GenericFormatDatagrid(Me.dgvExportAlbum, dgvExportAlbum.Name, cmsdgvExportAlbum, False, True, True, True, True, True, True)
            'Note set the datagrid to virtual
            dgvExportAlbum.VirtualMode = True
            dgvExportAlbum.MultiSelect = True
            'MultiSelect = True - required for the slow wwwing multi-select
            'Must trap the click event and work out whether the user is just pressing the mouse button
            'or drag selecting the grid with the mouse button held down

            'Retrieve the sort order from the datagrid properties table
            modDataAccess.rsDataGridProperties.Filter = "DataGridName = '" & Me.dgvExportAlbum.Name & "' and ColumnName = 'Name'"
            ' The filter must be applied before this read so Fields returns the properties row for
            ' this grid's Name column. Its SortField becomes the recordset's starting sort.
            modDataAccess.rsSelectAlbum.Sort = CStr(modDataAccess.rsDataGridProperties.Fields("SortField").Value)

            'Set up array to show all the records
            arrFilter(0) = Trim(txtFilterName.Text)
            arrFilterField(0) = "Name"
            arrFilter(1) = Trim(txtFilterArtistName.Text)
            arrFilterField(1) = "ArtistName"

            'Populate the datagrid using data from the disconnected recordset
            modDataGrid.PopulateJITDataGrid(modDataAccess.rsSelectAlbum, dgvExportAlbum, dgvExportAlbum.Name, "NormalHeight", arrFilter, arrFilterField, 0, False)

            ' Removes the filter so other users of the shared properties recordset see all rows
            ' again.
            modDataAccess.rsDataGridProperties.Filter = ADODB.FilterGroupEnum.adFilterNone

            ' From here on, column resizing and reordering by the user are saved.
            blnInitialLoad = False
            Me.CenterToParent()
            Me.Cursor = Cursors.Default
            Me.Visible = True
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub SizeAndPositionControls()
        'Constants for variable or fixed size controls and borders
        'These constants are for sizing and positioning and are set at runtime.
        'Resizing the frmMain is not handled so if the screen resolution is changed
        'leaving and re-entering the maintenance form, this reflects the new screen resolution
        'NB: NO form sizing required here, because the resolution and hence datagrid size
        'hasn't changed

        Try
            Me.Width = 770
            ' The width is taken from ClientSize after the form width is fixed to 770, so these
            ' two lines must stay in this order. Placed at left 7, the frame keeps a 7-pixel
            ' margin on each side.
            fraExport.Width = Me.ClientSize.Width - 14
            fraExport.Left = 7
            fraExport.Top = 3
            fraExport.Height = 331

            'Position the datagrid top, left - using default height and width
            dgvExportAlbum.Top = 15
            dgvExportAlbum.Left = 7
            ' Grid height leaves room for the margins and the button row below it: 331 - 14 - 15 -
            ' 24 = 278.
            dgvExportAlbum.Height = fraExport.Height - 14 - 15 - 24
            ' Width minus 14 at left 7 leaves a 7-pixel gap on both sides inside the frame.
            dgvExportAlbum.Width = fraExport.Width - 14

            btnSelectAll.Width = 24
            btnSelectAll.Height = 24
            ' The select and clear buttons sit 7 pixels below the grid, with clear 7 pixels to the
            ' right of select.
            btnSelectAll.Top = dgvExportAlbum.Top + dgvExportAlbum.Height + 7
            btnSelectAll.Left = dgvExportAlbum.Left

            btnClearAll.Width = 24
            btnClearAll.Height = 24
            btnClearAll.Top = dgvExportAlbum.Top + dgvExportAlbum.Height + 7
            btnClearAll.Left = btnSelectAll.Left + btnSelectAll.Width + 7

            ' The keys "SelectAll" and "ClearAll" must exist in the main form's image list.
            btnSelectAll.Image = frmMain.imgIcon.Images.Item("SelectAll")
            btnClearAll.Image = frmMain.imgIcon.Images.Item("ClearAll")

            'Filters
            'Position the filter group box control
            fraFilter.Left = dgvExportAlbum.Left
            ' Filter frame top is 3 + 331 + 5 = 339, just under the export frame.
            fraFilter.Top = CInt(fraExport.Top + fraExport.Height + (10 / 2))
            fraFilter.Width = fraExport.Width

            'Name filter Label
            lblFilterName.Width = 100
            lblFilterName.Height = 21
            lblFilterName.Top = 15
            lblFilterName.Left = 7
            lblFilterName.TextAlign = ContentAlignment.MiddleRight

            'Song name filter textbox
            txtFilterName.Top = lblFilterName.Top
            txtFilterName.Width = 232
            txtFilterName.Height = 21
            txtFilterName.Left = lblFilterName.Left + lblFilterName.Width + 7

            'Artist filter Label
            lblFilterArtistName.Top = lblFilterName.Top + lblFilterName.Height + 7
            lblFilterArtistName.Left = 7
            lblFilterArtistName.Width = 100
            lblFilterArtistName.Height = 21
            lblFilterArtistName.TextAlign = ContentAlignment.MiddleRight

            'Artist filter textbox
            txtFilterArtistName.Top = lblFilterArtistName.Top
            txtFilterArtistName.Width = 232
            txtFilterArtistName.Height = 21
            txtFilterArtistName.Left = lblFilterArtistName.Left + lblFilterArtistName.Width + 7

            btnShowAll.Height = 24
            btnShowAll.Width = 57
            btnShowAll.Left = txtFilterArtistName.Left + txtFilterArtistName.Width + 7

            ' Frame height is the artist textbox bottom plus 7: (15 + 21 + 7) + 21 + 7 = 71.
            fraFilter.Height = txtFilterArtistName.Top + txtFilterArtistName.Height + 7
            ' This overrides the width set at 310. It fits the frame to its contents: 353 + 57 + 7
            ' = 417, where 353 is the Show All left edge.
            fraFilter.Width = btnShowAll.Left + btnShowAll.Width + 7
            ' Centres Show All vertically: (71 - 24) / 2 = 23.5, and CInt rounds that to 24.
            btnShowAll.Top = CInt((fraFilter.Height - btnShowAll.Height) / 2)

            btnExport.Width = 57
            btnCancel.Width = 57
            btnExport.Height = 24
            btnCancel.Height = 24

            ' With the form width at 770, Export is placed at (770 - 134) / 2 = 318 and Cancel 7
            ' pixels to its right.
            btnExport.Left = CInt((Me.Width - 134) / 2)
            btnCancel.Left = btnExport.Left + btnExport.Width + 7

            btnExport.Top = fraFilter.Top + fraFilter.Height + 7
            btnCancel.Top = btnExport.Top

            ' Form height is set last because it depends on every control placed above it.
            Me.Height = btnCancel.Top + btnCancel.Height + 7 + BorderSize + SystemInformation.CaptionHeight
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub SetText()
        'TOOLTIPS
        'Toolstrip buttons
        Try
            ttp.SetToolTip(btnSelectAll, "Select All")
            ttp.SetToolTip(btnClearAll, "Clear All")
            ttp.SetToolTip(btnExport, "Export")
            ttp.SetToolTip(btnCancel, "Cancel")
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

#Region "API Calls to be able to fill the cursor image from a path to a file"
    Private Sub dgvExportAlbum_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles dgvExportAlbum.CellValueNeeded
        Dim imgCell As System.Drawing.Image
        Dim fstImage As System.IO.FileStream
        Dim fstImage2 As System.IO.FileStream
        Dim imgPicture As System.Drawing.Image
        Try
            ' With an empty recordset, or while the grid is being cleared between refreshes, no
            ' value is supplied and cells stay blank. This check also keeps MoveFirst from running
            ' on an empty recordset.
            If rsSelectAlbum.RecordCount = 0 Or blnDataGridClear Then
                'Clear the contents of the datagrid between refreshes (so missing data displayed
                Exit Sub
            End If

            rsSelectAlbum.MoveFirst()
            ' In virtual mode the grid holds no data, so each cell request repositions the
            ' shared recordset: MoveFirst, then Move by the row index, also on a retry. Grid row 3
            ' therefore reads the fourth record in the recordset's current sort and filter. Any
            ' change to the recordset's sort or filter must be followed by a grid refresh, or rows
            ' show the wrong albums.
            rsSelectAlbum.Move(e.RowIndex, 0)

            Select Case dgvExportAlbum.Columns(e.ColumnIndex).CellType.Name
                Case "DataGridViewImageCell"
                    Select Case dgvExportAlbum.Columns(e.ColumnIndex).Name
                        Case "PictureThumbnail"
                            ' The thumbnail path is preferred; the full picture is used only when
                            ' the thumbnail is empty or its file is missing. With neither file
                            ' present the cell gets Nothing.
                            If rsSelectAlbum.Fields("PictureThumbnail").Value <> "" And System.IO.File.Exists(CStr(rsSelectAlbum.Fields("PictureThumbnail").Value)) Then
                                fstImage = New System.IO.FileStream(CStr(rsSelectAlbum.Fields("PictureThumbnail").Value), System.IO.FileMode.Open, System.IO.FileAccess.Read)
                                Try
                                    imgPicture = System.Drawing.Image.FromStream(fstImage)
                                    imgCell = New System.Drawing.Bitmap(imgPicture)
                                    imgPicture.Dispose()
                                Finally
                                    fstImage.Dispose()
                                End Try
                            ElseIf rsSelectAlbum.Fields("Picture").Value <> "" And System.IO.File.Exists(CStr(rsSelectAlbum.Fields("Picture").Value)) Then
                                imgPicture = Nothing
                                fstImage2 = New System.IO.FileStream(CStr(rsSelectAlbum.Fields("Picture").Value), System.IO.FileMode.Open, System.IO.FileAccess.Read)
                                Try
                                    imgPicture = System.Drawing.Image.FromStream(fstImage2)
                                    imgCell = New System.Drawing.Bitmap(imgPicture)
                                    imgPicture.Dispose()
                                Finally
                                    fstImage2.Dispose()
                                End Try
                            Else
                                imgCell = Nothing
                            End If

                            If imgCell Is Nothing Then
                                ' Row height follows the image cell: 17 when there is no image and
                                ' 50 when there is one. It is set again every time that cell is
                                ' requested.
                                dgvExportAlbum.Rows(e.RowIndex).Height = 17
                            Else
                                dgvExportAlbum.Rows(e.RowIndex).Height = 50
                            End If

                            e.Value = imgCell
                        Case "Rating" 'e) Choose the image you wish to display
                            ' The rating image key is the Rating value as text, so a rating of 3
                            ' looks up key "3". The image list must hold one image for every
                            ' rating value stored.
                            e.Value = frmMain.imgDefaultRatingImages.Images.Item(rsSelectAlbum.Fields("Rating").Value.ToString())
                    End Select
                Case "DataGridViewTextBoxCell"
                    Select Case dgvExportAlbum.Columns(e.ColumnIndex).Tag
                        Case "Normal"
                            e.Value = rsSelectAlbum.Fields(dgvExportAlbum.Columns(e.ColumnIndex).Name).Value
                        Case "Artist"
                            ' An album with a single artist shows the stored field. With more
                            ' artists the text is built from the album Id: the ArtistName column
                            ' gets the "Name" form and any other Artist-tagged column gets
                            ' "SortName".
                            If rsSelectAlbum.Fields("MoreArtists").Value = "N" Then
                                e.Value = rsSelectAlbum.Fields(dgvExportAlbum.Columns(e.ColumnIndex).Name).Value
                            Else
                                If sender.Columns(e.ColumnIndex).Name = "ArtistName" Then
                                    e.Value = FormatAlbumArtist(CInt(rsSelectAlbum.Fields("Id").Value), "Name")
                                Else
                                    e.Value = FormatAlbumArtist(CInt(rsSelectAlbum.Fields("Id").Value), "SortName")
                                End If
                            End If
                        Case "Tick"
                            If rsSelectAlbum.Fields(dgvExportAlbum.Columns(e.ColumnIndex).Name).Value = True Then
                                ' A true Tick field shows the character "a" and a false one shows
                                ' blank; how that character looks depends on the column's font.
                                e.Value = ChrW(97)
                            Else
                                e.Value = ""
                            End If
                        Case "Price"
                            ' Only prices above zero are shown, with a pound sign and two
                            ' decimals, so 7.5 displays as "£7.50"; zero or negative shows blank.
                            If rsSelectAlbum.Fields(dgvExportAlbum.Columns(e.ColumnIndex).Name).Value > 0 Then
                                e.Value = "£" & Format(rsSelectAlbum.Fields(dgvExportAlbum.Columns(e.ColumnIndex).Name).Value, "#0.00")
                            Else
                                e.Value = ""
                            End If
                        Case Else
                            e.Value = rsSelectAlbum.Fields(dgvExportAlbum.Columns(e.ColumnIndex).Name).Value
                    End Select
                Case Else
            End Select

            ' Clearing the flag after a successful read lets the next cell move to its own row
            ' again.
            blnDatagridError = False
        Catch ex As Exception
            'Retry once from the cell's own row, then stop to avoid an endless loop
            If Not blnDatagridError Then
                blnDatagridError = True
                ' Retries the same cell once with the flag set. If the retry also fails, the flag
                ' is cleared and e.Value stays unset, which ends the recursion instead of looping.
                dgvExportAlbum_CellValueNeeded(sender, e)
            Else
                blnDatagridError = False
            End If
        End Try
    End Sub
#End Region 'API Calls to be able to fill the cursor image from a path to a file

#Region "Code to overcome partial selection of rows by dragging down the datagrid"
    Private Sub dgvExportAlbum_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvExportAlbum.MouseClick
        Dim hitTest As DataGridView.HitTestInfo
        Dim dgrDataGrid As DataGridView
        Try
            dgrDataGrid = CType(sender, DataGridView)

            'Find out which row and column of the datagrid have been clicked on
            hitTest = dgrDataGrid.HitTest(e.X, e.Y)

            'If the user has cancel selected more than one row
            'go back to the current row.
            ReselectDataGridRow(CType(sender, DataGridView))

            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' The menu opens only over cells, not headers or empty space. The clicked row is
                ' then selected so the menu acts on it.
                If hitTest.Type = DataGridViewHitTestType.Cell Then
                    'Use this method because we're passing 2 parameters which are instance of the same object
                    PopulateContextMenu(Me.Name, sender.name, "Album", "", cmsdgvExportAlbum)
                    cmsdgvExportAlbum.Show(sender.Cursor.position.x, sender.Cursor.position.y)
                    dgvExportAlbum.Rows(hitTest.RowIndex).Selected = True
                End If
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub dgvExportAlbum_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvExportAlbum.CellDoubleClick
        Try
            Me.Cursor = Cursors.WaitCursor

            'Reselect the datagrid row after a user abuts the border clicks on no change
            'then double clicks on grid to view record
            ReselectDataGridRow(CType(sender, DataGridView))

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
#End Region 'Code to overcome partial selection of rows by dragging down the datagrid

#Region "Code to format column headers"
    Private Sub dgvExportAlbum_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvExportAlbum.ColumnHeaderMouseClick
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' Only columns with programmatic sort mode are re-sorted and refiltered here.
                ' After that the first row and the clicked column's cell are selected when rows
                ' remain.
                If dgvExportAlbum.Columns(e.ColumnIndex).SortMode = DataGridViewColumnSortMode.Programmatic Then
                    'If the sort mode is Automatic, it would already have done it's sorting
                    'This is to do sorting via the datagridview standard sorting
                    GenericColumnSorting(rsSelectAlbum, dgvExportAlbum, dgvExportAlbum.Name, dgvExportAlbum.Columns(e.ColumnIndex))

                    'set up array of filters to apply
                    arrFilter(0) = Trim(Me.txtFilterName.Text)
                    arrFilterField(0) = "Name"

                    arrFilter(1) = Trim(Me.txtFilterArtistName.Text)
                    arrFilterField(1) = "ArtistName"

                    'populate the datagrid using data from the disconnected recordset
                    PopulateJITDataGrid(rsSelectAlbum, dgvExportAlbum, dgvExportAlbum.Name, "NormalHeight", arrFilter, arrFilterField, 0, False)

                    'Enable the correct buttons on the toolbar
                    EnableButtons()

                    If dgvExportAlbum.RowCount > 0 Then
                        dgvExportAlbum.Rows(0).Selected = True
                        dgvExportAlbum.Rows(0).Cells(e.ColumnIndex).Selected = True
                    End If
                End If
            Else
                ' Any non-left click on a header opens the grid's context menu.
                cmsdgvExportAlbum.Show(sender.Cursor.position.x, sender.Cursor.position.y)
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
#End Region

#Region "Code to handle user resizing and moving of columns in datagrid"
    Private Sub dgvExportAlbum_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvExportAlbum.ColumnWidthChanged
        Try
            'Code to handle user resizing and moving of columns in datagrid
            If blnInitialLoad = True Then Exit Sub 'Database tables being opened so datagrid may not be present
            ' Saves the new width against this grid's name and the resized column's name.
            ChangeColumnWidth(CType(sender, DataGridView), sender.Name, e.Column.Name)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub dgvExportAlbum_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvExportAlbum.ColumnDisplayIndexChanged
        Try
            'Code to handle user resizing and moving of columns in datagrid
            If blnInitialLoad = True Then Exit Sub 'Database tables being opened so datagrid may not be present
            ' Saves the new column order against this grid's name.
            ChangeColumnOrder(CType(sender, DataGridView), sender.Name)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
#End Region 'Code to handle user resizing and moving of columns in datagrid

#Region "Code to handle CTRL + DownArrow problem"
    'Virtual DBGRID in adm ove down the dbgrid by 2 or more rows
    '"Manually move to first selected row, keeping a track of first selectedrow index
    'Just after or just before e.rowindex has changed 
    '(depending when the row index change event is raised) 
    'check if e.rowindex = firstselectedrow + 1. If yes then do nothing 
    'If not then reset the dbgrid scroll bar to the current row index and update the firstselectedrow 
    'variable to reflect the new position."
    Private Sub dgvExportAlbum_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvExportAlbum.CellMouseDown
        Try
            If sender.rowcount > 0 Then
                If sender.SelectedRows.count > 0 Then
                    ' Records the first selected row before the mouse changes the selection, for
                    ' use by the shared row-tracking code.
                    intCtrlSelectedRow = sender.SelectedRows(0).Index
                End If
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
#End Region

#Region "Code to handle keydown in datagrid to edit settings"
    Private Sub dgvExportAlbum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvExportAlbum.KeyDown
        If dgvExportAlbum.RowCount > 0 Then
            If e.KeyCode = Keys.Enter Then
                ExportSelectedAlbums()

                ' Suppressing the key stops Enter from also moving the grid to the next row after
                ' starting the export.
                e.SuppressKeyPress = True
            End If
        End If
    End Sub
#End Region 'Code to handle keydown in datagrid to edit settings

    Private Sub dgvExportAlbum_RowPrePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) Handles dgvExportAlbum.RowPrePaint
        Try
            ' Rows are painted without the dotted focus rectangle.
            PaintRowWithoutFocusRectangle(CType(sender, DataGridView), e)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

#Region "Code to handle filtering and searching on datagrid"
    'Filter textbox control logic for keyboard use e,g. arrow keys and enter
    Private Sub txtFilter_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFilterName.KeyDown
        Try
            If dgvExportAlbum.RowCount = 0 Then Exit Sub

            'This code handles the up and down arrow keys when the focus is in the
            'Song filter text box
            'If up arrow pressed and selected row is not at the top
            If e.KeyCode = Keys.Up And dgvExportAlbum.SelectedRows(0).Index > 0 Then
                'Move the selected row up by 1
                Dim intNewRow As Integer = dgvExportAlbum.SelectedRows(0).Index - 1
                dgvExportAlbum.ClearSelection()
                dgvExportAlbum.Rows(intNewRow).Selected = True
                ' After the selection moves, SelectedRows(0) is the new row; selecting its Name
                ' cell moves the current cell with it.
                dgvExportAlbum.Rows(dgvExportAlbum.SelectedRows(0).Index).Cells("Name").Selected = True
            End If

            'If down arrow pressed and selected row is not at the bottom
            If e.KeyCode = Keys.Down And dgvExportAlbum.SelectedRows(0).Index < dgvExportAlbum.RowCount - 1 Then
                'Move the selected row down by 1
                Dim intNewRow As Integer = dgvExportAlbum.SelectedRows(0).Index + 1
                dgvExportAlbum.ClearSelection()
                dgvExportAlbum.Rows(intNewRow).Selected = True
                dgvExportAlbum.Rows(dgvExportAlbum.SelectedRows(0).Index).Cells("Name").Selected = True
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub txtFilter_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFilterName.KeyPress
        Try
            'Code to edit or create new record when the user presses the enter key
            If dgvExportAlbum.RowCount = 0 Then Exit Sub

            If e.KeyChar = ControlChars.Cr Then
                ' Enter in a filter box starts the export of the selected rows, the same as the
                ' Export button.
                ExportSelectedAlbums()

                'Chrw(13) = carriage return so this stops a beep when music is playing to
                'indicate wrong key press - like a right mouse keypress
                e.Handled = True
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    'Code to handle what happens when the contents of the two filter text boxes change
    Private Sub txtFilter_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFilterName.TextChanged
        'reset the array of filters to apply
        Try
            ' Both filters are rebuilt from both text boxes whichever one changed, so the name and
            ' artist filters always apply together. Index 0 is Name and index 1 is ArtistName.
            arrFilter(0) = Trim(txtFilterName.Text)
            arrFilterField(0) = "Name"

            arrFilter(1) = Trim(txtFilterArtistName.Text)
            arrFilterField(1) = "ArtistName"

            'populate the datagrid using data from the disconnected recordset
            PopulateJITDataGrid(rsSelectAlbum, dgvExportAlbum, dgvExportAlbum.Name, "NormalHeight", arrFilter, arrFilterField, 0, False)

            'Enable the correct buttons on the toolbar
            EnableButtons()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub txtFilterArtist_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFilterArtistName.KeyDown
        Try
            If dgvExportAlbum.RowCount = 0 Then Exit Sub

            'This code handles the up and down arrow keys when the focus is in the
            'Artist filter text box
            'If up arrow pressed and selected row is not at the top
            If e.KeyCode = Keys.Up And dgvExportAlbum.SelectedRows(0).Index > 0 Then
                'Move the selected row up by 1
                Dim intNewRow As Integer = dgvExportAlbum.SelectedRows(0).Index - 1
                dgvExportAlbum.ClearSelection()
                dgvExportAlbum.Rows(intNewRow).Selected = True
                dgvExportAlbum.Rows(dgvExportAlbum.SelectedRows(0).Index).Cells("Name").Selected = True
            End If

            'If down arrow pressed and selected row is not at the bottom
            If e.KeyCode = Keys.Down And dgvExportAlbum.SelectedRows(0).Index < dgvExportAlbum.RowCount - 1 Then
                'Move the selected row down by 1
                Dim intNewRow As Integer = dgvExportAlbum.SelectedRows(0).Index + 1
                dgvExportAlbum.ClearSelection()
                dgvExportAlbum.Rows(intNewRow).Selected = True
                dgvExportAlbum.Rows(dgvExportAlbum.SelectedRows(0).Index).Cells("Name").Selected = True
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub txtFilterArtist_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFilterArtistName.KeyPress
        Try
            'Code to edit or create new record when the user presses the enter key
            If dgvExportAlbum.RowCount = 0 Then Exit Sub

            If e.KeyChar = ControlChars.Cr Then
                ExportSelectedAlbums()

                'Chrw(13) = carriage return so this stops a beep when music is playing to
                'indicate wrong key press - like a right mouse keypress
                e.Handled = True
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub
    Private Sub txtFilterArtist_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFilterArtistName.TextChanged
        'reset the array of filters to apply
        Try
            arrFilter(0) = Trim(txtFilterName.Text)
            arrFilterField(0) = "Name"

            arrFilter(1) = Trim(txtFilterArtistName.Text)
            arrFilterField(1) = "ArtistName"

            'populate the datagrid using data from the disconnected recordset
            PopulateJITDataGrid(rsSelectAlbum, dgvExportAlbum, dgvExportAlbum.Name, "NormalHeight", arrFilter, arrFilterField, 0, False)

            'Enable the correct buttons on the toolbar
            EnableButtons()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    'Sub to handle what happens when the 'Show All' Button is clicked
    Private Sub btnShowAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowAll.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            'Clear the filter textboxes and reset the filter array
            txtFilterName.Text = ""
            ' Each assignment raises that box's TextChanged handler, so the grid is repopulated
            ' twice and ends with no filter.
            txtFilterArtistName.Text = ""

            'Set the focus to the song filter textbox
            txtFilterName.Focus()
            ' The text is empty here, so the caret goes to position 0.
            txtFilterName.SelectionStart = Len(txtFilterName.Text)

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
#End Region 'Code to handle filtering and searching on datagrid

#Region "Code to handle context menu"
    Private Sub cmsdgvExportAlbum_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsdgvExportAlbum.ItemClicked
        Try
            ' Only menu items are acted on; clicks on other strip items such as separators are
            ' ignored.
            Select Case e.ClickedItem.GetType.Name
                Case "ToolStripMenuItem"
                    'OK do nothing - just continue to the remaining code
                Case Else
                    Exit Sub
            End Select

            Me.Cursor = Cursors.WaitCursor
            GenericContextMenuClick(dgvExportAlbum, dgvExportAlbum.Name, True, sender, e)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub
#End Region

    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            Dim rowSingleRow As DataGridViewRow
            For Each rowSingleRow In dgvExportAlbum.Rows
                rowSingleRow.Selected = True
            Next rowSingleRow
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub btnClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearAll.Click
        Try
            dgvExportAlbum.ClearSelection()
            ' After clearing, the first row and its first cell are reselected, so a grid with rows
            ' is never left with no selection.
            If dgvExportAlbum.RowCount > 0 Then
                dgvExportAlbum.Rows(0).Selected = True
                dgvExportAlbum.Rows(0).Cells(0).Selected = True
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub
    Private Sub EnableButtons()
        Try
            ' Export is enabled only while the current filter leaves at least one row.
            If dgvExportAlbum.RowCount > 0 Then
                btnExport.Enabled = True
            Else
                btnExport.Enabled = False
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

#Region "Code to handle export button"
    Private Sub btnLoad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ExportSelectedAlbums()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
#End Region

#Region "Code to handle exit button in toolstrip"
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Me.Close()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
#End Region

    Private Function ExportSelectedAlbums() As Boolean
        Dim blnSuccess As Boolean = False
        Try
            Dim arrTemp() As String
            Dim dgrSingleRow As DataGridViewRow
            Dim dlgSaveFile As New SaveFileDialog
            Dim strFileName As String = ""
            Dim strFilePath As String = ""
            dlgSaveFile.Filter = "xml|*.xml"
            dlgSaveFile.FileName = ""

            'parse the folder location from the filename
            arrTemp = clsReferenceData.ExportFileLocation.Split("\"c, IO.Path.DirectorySeparatorChar)
            strFileName = arrTemp(UBound(arrTemp))
            strFilePath = Mid(clsReferenceData.ExportFileLocation, 1, Len(clsReferenceData.ExportFileLocation) - Len(strFileName))

            ' Only the drive root of the remembered folder is checked here.
            If IO.Directory.Exists(System.IO.Directory.GetDirectoryRoot(strFilePath)) Then
                dlgSaveFile.InitialDirectory = GetExistingDirectory(strFilePath)
            Else
                dlgSaveFile.InitialDirectory = "0"
            End If

            ' Cancelling the dialog returns False and leaves the stored location unchanged.
            If dlgSaveFile.ShowDialog = DialogResult.OK Then
                'save the file location held in the database user table
                'to reflect the new value
                MaintainReferenceData("Export", "FileLocation", "", dlgSaveFile.FileName)
                'also update the in memory variable to this value
                'so the next time a user goes to this form the last selected path is displayed
                clsReferenceData.ExportFileLocation = dlgSaveFile.FileName

                Me.Cursor = Cursors.WaitCursor

                'Load the album and directory collections
                For Each dgrSingleRow In dgvExportAlbum.SelectedRows
                    ' Only rows the user has selected are exported, and each one must have an ID
                    ' cell. The IDs go into the shared list read during the progress window.
                    arrExportAlbumID.Add(dgrSingleRow.Cells("ID").Value)
                Next

                ' The progress mode and the ID list are set only while OpenForm runs and are reset
                ' as soon as it returns.
                strProgressMode = "ExportAlbums"
                OpenForm(frmProgress)
                strProgressMode = ""
                arrExportAlbumID.Clear()

                blnSuccess = True
                ' A successful export closes the dialog; the True result is still returned to the
                ' caller.
                Me.Close()
            Else
                blnSuccess = False
            End If
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

        Return blnSuccess
    End Function

End Class
