' Shows albums in a virtual-mode DataGridView backed by the shared ADODB recordset rsSelectAlbum,
' narrowed by two filter boxes for album name and artist name. Load builds the recordset, applies
' the saved Name-column sort from rsDataGridProperties and seeds a filter from the initial-filter
' globals. It then fills the grid through PopulateJITDataGrid, after which CellValueNeeded reads
' each cell by moving the recordset to the requested row. blnSelectAlbumOkButton switches between
' association mode, where choosing an album writes it into clsSelectedAlbum and closes the form,
' and maintenance mode, where Enter or double-click opens the album. Add, maintain and delete all
' save the sort, call a shared routine and rebuild the grid only when hasAlbumDataChanged reports
' a change.
Imports System.IO

Public Class frmSelectAlbum

#Region "Variable Declarations"
    ''' <summary>
    ''' True only while the Load handler runs, so column width and order events raised by the
    ''' initial formatting are not saved as user changes.
    ''' </summary>
    Private blnInitialLoad As Boolean = False
    ''' <summary>
    ''' Set by a left click on a cell and cleared by a right click on a cell or any header click. In
    ''' maintenance mode a double-click opens the album only while it is True.
    ''' </summary>
    Private blnAllowMaintain As Boolean = False
    ''' <summary>
    ''' Stays True until SelectAlbum runs, so closing the form any other way clears clsSelectedAlbum
    ''' in FormClosed.
    ''' </summary>
    Private blnResetAlbumVariables As Boolean = True
    ''' <summary>
    ''' Read by both Load and SizeAndPositionControls, so the caller must set it before the form
    ''' loads for the title, button layout and Enter behaviour to match.
    ''' </summary>
    Public blnSelectAlbumOkButton As Boolean = False
    ''' <summary>
    ''' Guards the single retry in CellValueNeeded: True means the current call is already the
    ''' retry.
    ''' </summary>
    Private blnDataGridError As Boolean = False
    ''' <summary>
    ''' Paired by index with arrFilterField: slot 0 holds the trimmed name text for field "Name",
    ''' slot 1 the trimmed artist text for "ArtistName". Both arrays are refilled before every
    ''' PopulateJITDataGrid call.
    ''' </summary>
    Private arrFilter(1) As String
    Private arrFilterField(1) As String
#End Region

#Region "Form Event Procedures"
    Private Sub frmSelectAlbum_FormClosed(ByVal sender As Object, _
                                          ByVal e As System.Windows.Forms.FormClosedEventArgs) _
                                          Handles Me.FormClosed

        Try

            ' Only SelectAlbum clears this flag, so Exit, Cancel or the window close box all reset
            ' the shared album object.
            If blnResetAlbumVariables Then

                'Clear global variables
                ResetAlbumClass(clsSelectedAlbum)

            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub frmSelectAlbum_Load(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) _
                                    Handles MyBase.Load

        Try

            'Initialise form
            Me.Visible = False
            Me.Cursor = Cursors.WaitCursor
            ' Set before any formatting so the ColumnWidthChanged and ColumnDisplayIndexChanged
            ' handlers ignore changes made while the grid is being built. It is cleared again just
            ' before the form is shown.
            blnInitialLoad = True

            Me.Icon = frmMain.Icon

            'Initialise forms
            FormatForm(Me)
            FormatContextMenuStrip(cmsSelectAlbum)
            FormatContextMenuStrip(cmsDgvSelectAlbum)
            SizeAndPositionControls()
            ' The title follows the mode that was set by the caller before load.
            If blnSelectAlbumOkButton Then
                Me.Text = "Select Album To Associate"
            Else
                Me.Text = "Select Album"
            End If
            SetToolTipText()

            'Set up Data Grid and Populate
            PopulateSelectAlbumRecordset()
            ' Runs after PopulateSelectAlbumRecordset so the grid is formatted against the freshly
            ' built recordset.
            GenericFormatDatagrid(dgvSelectAlbum, dgvSelectAlbum.Name, cmsSelectAlbum, False, True, True, True, True, True, True)

            'Force select album data grid to be virtual
            dgvSelectAlbum.VirtualMode = True

            ' Narrows the shared properties recordset to this grid's Name column row and uses its
            ' SortField as the album sort. The filter is then removed so the shared recordset is
            ' left unfiltered.
            rsDataGridProperties.Filter = "DataGridName = '" & dgvSelectAlbum.Name & "' and ColumnName = 'Name'"
            rsSelectAlbum.Sort = rsDataGridProperties.Fields("SortField").Value
            rsDataGridProperties.Filter = ADODB.FilterGroupEnum.adFilterNone

            'Fill in default filter if required
            If Len(strSelectAlbumInitialFilter) > 0 Then
                ' The name filter takes precedence, and the artist filter is seeded only when
                ' there is no initial name filter. Changing the Text raises TextChanged, whose
                ' handler repopulates the grid before the explicit population below.
                txtFilterName.Text = strSelectAlbumInitialFilter
            ElseIf Len(strSelectAlbumInitialArtistFilter) > 0 Then
                txtFilterArtistName.Text = strSelectAlbumInitialArtistFilter
            End If

            arrFilter(0) = Trim(txtFilterName.Text)
            arrFilterField(0) = "Name"
            arrFilter(1) = Trim(txtFilterArtistName.Text)
            arrFilterField(1) = "ArtistName"
            ' Initial fill uses both trimmed filters and the current clsSelectedAlbum.ID.
            PopulateJITDataGrid(rsSelectAlbum, dgvSelectAlbum, dgvSelectAlbum.Name, _
                                "NormalHeight", arrFilter, arrFilterField, clsSelectedAlbum.ID, False)

            'Disable buttons and context menu items if necessary
            SetButtonState()

            'Show form
            Me.CenterToParent()
            ' The cursor is restored and the load flag cleared before the form becomes visible, so
            ' user column changes after this point are persisted.
            Me.Cursor = Cursors.Default
            blnInitialLoad = False
            Me.Visible = True

            'Set focus
            txtFilterName.Focus()
            ' Puts the caret after any seeded filter text so typing appends to it.
            txtFilterName.SelectionStart = Len(txtFilterName.Text)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

#End Region

#Region "Form Control Procedures"
        ''' <summary>
        ''' Lays out every control in pixels from a fixed form width of 770. The grid is 300 - 7 -
        ''' 15 = 278 high, the filter frame sits at 3 + 300 + 5 = 308, and its height comes to 15 +
        ''' 21 + 7 + 21 + 7 = 71. The button row therefore lands at 308 + 71 + 7 = 386, and the
        ''' window height adds the button height, a margin, the border and the caption.
        ''' </summary>
        Private Sub SizeAndPositionControls()

            Try

                'Size form
                Me.Width = 770

                ' Select Album
                fraSelectAlbum.Width = Me.ClientSize.Width - 14
                fraSelectAlbum.Left = 7
                fraSelectAlbum.Top = 3
                fraSelectAlbum.Height = 300
                ' Select datagrid
                dgvSelectAlbum.Top = 15
                dgvSelectAlbum.Left = 7
                dgvSelectAlbum.Height = fraSelectAlbum.Height - 7 - 15
                dgvSelectAlbum.Width = fraSelectAlbum.Width - 14

                ' Franame Filter
                fraFilter.Left = dgvSelectAlbum.Left
                fraFilter.Top = fraSelectAlbum.Top + fraSelectAlbum.Height + 5
                fraFilter.Width = fraSelectAlbum.Width
                ' Label lblFilterName and txtFilter
                lblFilterName.Width = 100
                lblFilterName.Height = 21
                lblFilterName.Top = 15
                lblFilterName.Left = 7
                lblFilterName.TextAlign = ContentAlignment.MiddleRight
                txtFilterName.Top = lblFilterName.Top
                txtFilterName.Width = 232
                txtFilterName.Height = 21
                txtFilterName.Left = lblFilterName.Left + lblFilterName.Width + 7
                ' Label lblFilterArtistName and txtFilterArtistName
                lblFilterArtistName.Top = lblFilterName.Top + lblFilterName.Height + 7
                lblFilterArtistName.Left = 7
                lblFilterArtistName.Width = 100
                lblFilterArtistName.Height = 21
                lblFilterArtistName.TextAlign = ContentAlignment.MiddleRight
                txtFilterArtistName.Top = lblFilterArtistName.Top
                txtFilterArtistName.Width = 232
                txtFilterArtistName.Height = 21
                txtFilterArtistName.Left = lblFilterArtistName.Left + lblFilterArtistName.Width + 7
                ' btnShowAll
                btnShowAll.Height = 24
                btnShowAll.Width = 57
                btnShowAll.Left = txtFilterArtistName.Left + txtFilterArtistName.Width + 7
                ' Finalise fraFilter dimensions
                fraFilter.Height = txtFilterArtistName.Top + txtFilterArtistName.Height + 7
                fraFilter.Width = btnShowAll.Left + btnShowAll.Width + 7
                ' (71 - 24) / 2 = 23.5; assigning the Double to an Integer property rounds to
                ' even, giving 24.
                btnShowAll.Top = (fraFilter.Height - btnShowAll.Height) / 2
                'Buttons
                btnAddNew.Width = 57
                btnMaintain.Width = 57
                btnDelete.Width = 57
                btnExit.Width = 57
                btnOk.Width = 57
                btnAddNew.Height = 24
                btnMaintain.Height = 24
                btnDelete.Height = 24
                btnExit.Height = 24
                btnOk.Height = 24
                'If part of an association
                If blnSelectAlbumOkButton Then
                    ' Four visible 57-wide buttons with gaps of 20 take 4 * 57 + 3 * 20 = 288.
                    ' They start at (770 - 288) / 2 = 241, so the lefts are 241, 318, 395 and 472.
                    ' In association mode OK takes the first slot, Delete is hidden and Exit
                    ' becomes Cancel. In maintenance mode Add takes the first slot and OK is
                    ' hidden.
                    btnOk.Left = (Me.Width - 288) / 2
                    btnAddNew.Left = btnOk.Left + 57 + 20
                    btnMaintain.Left = btnOk.Left + 114 + 40
                    btnExit.Left = btnOk.Left + 171 + 60
                    btnDelete.Visible = False
                    btnExit.Text = "&Cancel"
                Else
                    btnAddNew.Left = (Me.Width - 288) / 2
                    btnMaintain.Left = btnAddNew.Left + 57 + 20
                    btnDelete.Left = btnAddNew.Left + 114 + 40
                    btnExit.Left = btnAddNew.Left + 171 + 60
                    btnOk.Visible = False
                End If


                ' All five buttons share one row below the filter frame. Hidden buttons keep their
                ' size and top but are not shown.
                btnAddNew.Top = fraFilter.Top + fraFilter.Height + 7
                btnMaintain.Top = btnAddNew.Top
                btnDelete.Top = btnAddNew.Top
                btnExit.Top = btnAddNew.Top
                btnOk.Top = btnAddNew.Top
                'Size window
                Me.Height = btnAddNew.Top + btnAddNew.Height + 7 + _
                            BorderSize + SystemInformation.CaptionHeight

            Catch ex As Exception

                ErrorProcess(ex)

            End Try

        End Sub

        ''' <summary>
        ''' Only the buttons and the name filter get tooltips; OK and the artist filter box have
        ''' none.
        ''' </summary>
        Private Sub SetToolTipText()
        Try

            ttp.SetToolTip(btnAddNew, "Add album")
            ttp.SetToolTip(btnMaintain, "Maintain album")
            ttp.SetToolTip(btnDelete, "Delete album")
            ttp.SetToolTip(btnExit, "Exit")
            ttp.SetToolTip(btnShowAll, "Show all")
            ttp.SetToolTip(txtFilterName, "Filter albums")
        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub

#End Region

#Region "Data Grid Procedures"
    ''' <summary>
    ''' The grid is in virtual mode, so it asks for each cell here. The handler reaches row n by
    ''' MoveFirst and then Move(n), which means grid rows must line up one-to-one with the
    ''' recordset's current sort and filter. For example, row 4 is the fifth record in that order.
    ''' </summary>
    Private Sub dgvSelectAlbum_CellValueNeeded(ByVal sender As Object, _
                                               ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) _
                                               Handles dgvSelectAlbum.CellValueNeeded
        Try

            Dim fs As FileStream
            Dim img As Image

            ' Returns with no value while the recordset is empty or the blnDataGridClear flag is
            ' set, leaving the cells blank.
            If rsSelectAlbum.RecordCount = 0 Or blnDataGridClear Then

                Exit Sub

            End If

            'Move to first record in recordset
            rsSelectAlbum.MoveFirst()
            'Move to required record
            rsSelectAlbum.Move(e.RowIndex)

            ' Image columns are chosen by column name, text columns by the column's Tag.
            Select Case dgvSelectAlbum.Columns.Item(e.ColumnIndex).CellType.Name

                Case "DataGridViewImageCell"
                    Select Case dgvSelectAlbum.Columns.Item(e.ColumnIndex).Name

                        Case "PictureThumbnail"
                            ' Prefers the thumbnail file and falls back to the full picture. A
                            ' path that is empty or not on disk moves on to the next choice, and
                            ' with neither usable the cell gets no image.
                            If rsSelectAlbum.Fields("PictureThumbnail").Value <> "" And _
                               System.IO.File.Exists(rsSelectAlbum.Fields("PictureThumbnail").Value) Then
                                ' The image is copied into a new Bitmap so the file stream can be
                                ' closed. An image from Image.FromStream needs its stream open for
                                ' its lifetime, so the copy is what lets the file be released.
                                fs = New FileStream(rsSelectAlbum.Fields("PictureThumbnail").Value, FileMode.Open, FileAccess.Read)
                                Using fs
                                    Using imgThumb As Image = System.Drawing.Image.FromStream(fs)
                                        img = New Bitmap(imgThumb)
                                    End Using
                                End Using
                            ElseIf rsSelectAlbum.Fields("Picture").Value <> "" And _
                                   System.IO.File.Exists(rsSelectAlbum.Fields("Picture").Value) Then

                                Dim imgTmp As Image = Nothing

                                fs = New FileStream(rsSelectAlbum.Fields("Picture").Value, FileMode.Open, FileAccess.Read)
                                Using fs
                                    Using imgPicture As Image = System.Drawing.Image.FromStream(fs)
                                        img = New Bitmap(imgPicture)
                                    End Using
                                End Using
                            Else
                                img = Nothing
                            End If

                            ' Rows grow to 50 pixels when they show a picture and shrink to 17
                            ' when they do not, so row height follows the data.
                            If img Is Nothing Then
                                dgvSelectAlbum.Rows(e.RowIndex).Height = 17
                            Else
                                dgvSelectAlbum.Rows(e.RowIndex).Height = 50
                            End If
                            e.Value = img

                        Case "Rating"
                            ' Looks up the rating image in frmMain's image list using the rating
                            ' value as a string key; for example, rating 3 uses key "3".
                            e.Value = frmMain.imgDefaultRatingImages.Images.Item(rsSelectAlbum.Fields("Rating").Value.ToString)

                    End Select

                Case "DataGridViewTextBoxCell"
                    ' The Tag values Normal, Artist, Tick and Price select a formatting rule. A
                    ' text column with any other Tag gets the raw field value.
                    Dim tag As Object = dgvSelectAlbum.Columns.Item(e.ColumnIndex).Tag

                    If tag = "Normal" Then

                        e.Value = rsSelectAlbum.Fields(dgvSelectAlbum.Columns.Item(e.ColumnIndex).Name).Value

                    ElseIf tag = "Artist" Then

                        ' With MoreArtists equal to "N", the column's own field is shown.
                        ' Otherwise FormatAlbumArtist builds the text from the album Id, using
                        ' "Name" for the ArtistName column and "SortName" for any other
                        ' Artist-tagged column.
                        If rsSelectAlbum.Fields("MoreArtists").Value = "N" Then
                            e.Value = rsSelectAlbum.Fields(dgvSelectAlbum.Columns.Item(e.ColumnIndex).Name).Value
                        Else
                            If sender.Columns(e.ColumnIndex).Name = "ArtistName" Then
                                e.Value = FormatAlbumArtist(rsSelectAlbum.Fields("Id").Value, "Name")
                            Else
                                e.Value = FormatAlbumArtist(rsSelectAlbum.Fields("Id").Value, "SortName")
                            End If

                        End If

                    ElseIf tag = "Tick" Then
                        ' A True field shows "a", anything else shows an empty string.
                        If rsSelectAlbum.Fields(dgvSelectAlbum.Columns.Item(e.ColumnIndex).Name).Value = True Then
                            e.Value = "a"
                        Else
                            e.Value = ""
                        End If

                    ElseIf tag = "Price" Then

                        ' Only positive prices are shown, as a pound sign plus two decimals; for
                        ' example, 7.5 becomes "£7.50". Zero or negative values are left blank.
                        If rsSelectAlbum.Fields(dgvSelectAlbum.Columns.Item(e.ColumnIndex).Name).Value > 0 Then
                            e.Value = "£" & Format(rsSelectAlbum.Fields(dgvSelectAlbum.Columns.Item(e.ColumnIndex).Name).Value, "#0.00")
                        Else
                            e.Value = ""
                        End If

                    Else
                        e.Value = rsSelectAlbum.Fields(dgvSelectAlbum.Columns.Item(e.ColumnIndex).Name).Value

                    End If

            End Select

            ' A successful read clears the retry flag so the next failing cell gets its own retry.
            blnDataGridError = False

        Catch ex As Exception

            ' A failed read sets the flag and runs the handler again for the same row. If that
            ' second pass fails too, the flag is cleared and the cell is left empty.
            If blnDataGridError Then
                blnDataGridError = False
            Else
                blnDataGridError = True
                dgvSelectAlbum_CellValueNeeded(sender, e)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Reselects the current row before looking at the button. A right click on a cell fills and
    ''' shows the row menu at the screen cursor, selects the clicked row and blocks double-click
    ''' maintenance. A left click on a cell allows it. Clicks outside cells leave blnAllowMaintain
    ''' unchanged.
    ''' </summary>
    Private Sub dgvSelectAlbum_MouseClick(ByVal sender As Object, _
                                          ByVal e As System.Windows.Forms.MouseEventArgs) _
                                          Handles dgvSelectAlbum.MouseClick
        Dim dgv As DataGridView
        Try

            'Procedure to catch right click events
            dgv = sender
            Dim myHitTest As DataGridView.HitTestInfo = dgv.HitTest(e.X, e.Y)

            'Ensure Current Row in Datagrid Has A Cell Selected
            ReselectDataGridRow(sender)

            'Process Right Click
            If e.Button = Windows.Forms.MouseButtons.Right Then
                If myHitTest.Type = DataGridViewHitTestType.Cell Then
                    PopulateContextMenu(Me.Name, sender.name, "Album", "", cmsDgvSelectAlbum)
                    cmsDgvSelectAlbum.Show(sender.Cursor.position.x, sender.Cursor.position.y)
                    dgvSelectAlbum.Rows(myHitTest.RowIndex).Selected = True
                    blnAllowMaintain = False
                End If
            Else
                'Process Left Click
                If myHitTest.Type = DataGridViewHitTestType.Cell Then
                    blnAllowMaintain = True
                End If
            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub

    ''' <summary>
    ''' In association mode a double-click always selects the album. In maintenance mode it opens
    ''' the album only after a left click on a cell, so a double-click on a header after sorting
    ''' does not open anything.
    ''' </summary>
    Private Sub dgvSelectAlbum_CellDoubleClick(ByVal sender As Object, _
                                               ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
                                                Handles dgvSelectAlbum.CellDoubleClick
        Try

            Me.Cursor = Cursors.WaitCursor
            ReselectDataGridRow(sender)
            If blnSelectAlbumOkButton Then
                SelectAlbum()
            ElseIf blnAllowMaintain Then
                MaintainSelectedAlbum()
            End If
            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Only a left click on a column with programmatic sort mode re-sorts. That path sorts through
    ''' GenericColumnSorting, refills the grid with the current filters and selects the clicked
    ''' column's cell in the first row. Any other button shows the header menu, and left clicks on
    ''' other columns do nothing beyond clearing the maintain flag.
    ''' </summary>
    Private Sub dgvSelectAlbum_ColumnHeaderMouseClick(ByVal sender As Object, _
                                                      ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) _
                                                      Handles dgvSelectAlbum.ColumnHeaderMouseClick

        Try

            'Reset maintain song flag as we are re-sorting
            blnAllowMaintain = False

            'Procedure to catch left click events or right click
            If e.Button = Windows.Forms.MouseButtons.Left Then

                If dgvSelectAlbum.Columns(e.ColumnIndex).SortMode = DataGridViewColumnSortMode.Programmatic Then

                    GenericColumnSorting(rsSelectAlbum, dgvSelectAlbum, dgvSelectAlbum.Name, _
                                        dgvSelectAlbum.Columns(e.ColumnIndex))

                    arrFilter(0) = Trim(txtFilterName.Text)
                    arrFilterField(0) = "Name"
                    arrFilter(1) = Trim(txtFilterArtistName.Text)
                    arrFilterField(1) = "ArtistName"
                    PopulateJITDataGrid(rsSelectAlbum, dgvSelectAlbum, dgvSelectAlbum.Name, _
                                        "NormalHeight", arrFilter, arrFilterField, clsSelectedAlbum.ID, False)
                    If dgvSelectAlbum.RowCount > 0 Then
                        dgvSelectAlbum.Rows(0).Selected = True
                        dgvSelectAlbum.Rows(0).Cells(e.ColumnIndex).Selected = True
                    End If
                End If
            Else
                cmsSelectAlbum.Show(sender.Cursor.position.x, sender.Cursor.position.y)
            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Saves a user's column resize through ChangeColumnWidth, but not resizes made while the form
    ''' is loading.
    ''' </summary>
    Private Sub dgvSelectAlbum_ColumnWidthChanged(ByVal sender As Object, _
                                                  ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) _
                                                  Handles dgvSelectAlbum.ColumnWidthChanged

        Try

            'If column being resized as part of form initialisation then stop
            If blnInitialLoad Then
                Exit Sub
            End If

            ChangeColumnWidth(sender, sender.Name, e.Column.Name)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Saves a user's column reorder through ChangeColumnOrder, skipping moves made during load.
    ''' </summary>
    Private Sub dgvSelectAlbum_ColumnDisplayIndexChanged(ByVal sender As Object, _
                                                         ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) _
                                                         Handles dgvSelectAlbum.ColumnDisplayIndexChanged

        Try

            'If column being moved as part of form initialisation then stop
            If blnInitialLoad Then
                Exit Sub
            End If

            ChangeColumnOrder(sender, sender.Name)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Stores the index of the first selected row at mouse-down into the shared intCtrlSelectedRow,
    ''' and only when the grid has rows and a selection.
    ''' </summary>
    Private Sub dgvSelectAlbum_CellMouseDown(ByVal sender As Object, _
                                             ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) _
                                             Handles dgvSelectAlbum.CellMouseDown

        Try

            'Save selected row index
            If sender.rowcount > 0 Then
                If sender.SelectedRows.count > 0 Then
                    intCtrlSelectedRow = sender.SelectedRows(0).Index
                End If
            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Enter selects or opens the album of the first selected row. Unlike double-click, it ignores
    ''' blnAllowMaintain in maintenance mode.
    ''' </summary>
    Private Sub dgvSelectAlbum_KeyDown(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.KeyEventArgs) _
                                       Handles dgvSelectAlbum.KeyDown
        'Select or maintain the album when Enter is pressed
        If dgvSelectAlbum.RowCount > 0 Then
            If e.KeyCode = Keys.Return Then
                If blnSelectAlbumOkButton Then
                    SelectAlbum()
                Else
                    MaintainSelectedAlbum()
                End If

                'Set key press to handled
                e.SuppressKeyPress = True

            End If
        End If

    End Sub

    Private Sub dgvSelectAlbum_RowPrePaint(sender As Object, e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) _
                    Handles dgvSelectAlbum.RowPrePaint

        Try

            'Procedure to ensure there is just row selected
            'No cell or focus rectangle in case of reload
            'of data grid
            PaintRowWithoutFocusRectangle(sender, e)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

#End Region

#Region "Filter Procedures"
    ''' <summary>
    ''' Lets the Up and Down arrows in either filter box move the grid selection one row and select
    ''' that row's Name cell, so the user can pick a row without leaving the box. Up stops at row 0
    ''' and Down at the last row.
    ''' </summary>
    Private Sub txtFilter_KeyDown(ByVal sender As Object, _
                                  ByVal e As System.Windows.Forms.KeyEventArgs) _
                                  Handles txtFilterName.KeyDown, txtFilterArtistName.KeyDown

        Try
            'If datagrid is empty then exit
            If dgvSelectAlbum.RowCount = 0 Then
                Exit Sub
            End If

            If e.KeyCode = Keys.Up And dgvSelectAlbum.SelectedRows(0).Index > 0 Then
                dgvSelectAlbum.Rows(dgvSelectAlbum.SelectedRows(0).Index - 1).Selected = True
                dgvSelectAlbum.Rows(dgvSelectAlbum.SelectedRows(0).Index).Cells("Name").Selected = True
            End If
            If e.KeyCode = Keys.Down And dgvSelectAlbum.SelectedRows(0).Index < dgvSelectAlbum.RowCount - 1 Then
                dgvSelectAlbum.Rows(dgvSelectAlbum.SelectedRows(0).Index + 1).Selected = True
                dgvSelectAlbum.Rows(dgvSelectAlbum.SelectedRows(0).Index).Cells("Name").Selected = True
            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Enter in either filter box acts as Enter in the grid. Marking the key handled stops the text
    ''' box from processing it further.
    ''' </summary>
    Private Sub txtFilter_KeyPress(ByVal sender As Object, _
                                   ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                   Handles txtFilterName.KeyPress, txtFilterArtistName.KeyPress

        Try

            If dgvSelectAlbum.RowCount = 0 Then
                Exit Sub
            End If

            If e.KeyChar = ControlChars.Cr Then
                If blnSelectAlbumOkButton Then
                    SelectAlbum()
                Else
                    MaintainSelectedAlbum()
                End If
                e.Handled = True
            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Every edit in either box rebuilds the grid from both trimmed filters and then refreshes the
    ''' buttons. Because of the trim, leading and trailing spaces never change the result.
    ''' </summary>
    Private Sub txtFilter_TextChanged(ByVal sender As Object, _
                                      ByVal e As System.EventArgs) _
                                      Handles txtFilterName.TextChanged, txtFilterArtistName.TextChanged

        Try

            arrFilter(0) = Trim(txtFilterName.Text)
            arrFilterField(0) = "Name"
            arrFilter(1) = Trim(txtFilterArtistName.Text)
            arrFilterField(1) = "ArtistName"
            PopulateJITDataGrid(rsSelectAlbum, dgvSelectAlbum, dgvSelectAlbum.Name, _
                                "NormalHeight", arrFilter, arrFilterField, clsSelectedAlbum.ID, False)

            SetButtonState()

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Clearing each box raises TextChanged if it had text, and that handler refills the grid, so
    ''' the grid may be rebuilt twice and is not repopulated here directly.
    ''' </summary>
    Private Sub btnShowAll_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) _
                                 Handles btnShowAll.Click

        'Clear filter and show all rows in recordset
        Try

            Me.Cursor = Cursors.WaitCursor

            txtFilterName.Text = ""
            txtFilterArtistName.Text = ""
            txtFilterName.Focus()
            txtFilterName.SelectionStart = Len(txtFilterName.Text)

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

#End Region

#Region "Context Menu Procedures"
    ''' <summary>
    ''' Header menu: clicks on items that are not ToolStripMenuItem, such as separators, are
    ''' ignored. The chosen action is carried out by GenericContextMenuClick on this grid.
    ''' </summary>
    Private Sub cmsSelectAlbum_ItemClicked(sender As Object, _
                                       e As System.Windows.Forms.ToolStripItemClickedEventArgs) _
                                       Handles cmsSelectAlbum.ItemClicked

        'Get name of datagridview that called context menu so that operation to be performed on the correct
        'datagrid is carried out.
        Try

            Select Case e.ClickedItem.GetType().Name

                Case "ToolStripMenuItem"

            Case Else
                'Filter for menu items only
                Exit Sub

            End Select

            'Turn cursor to hourglass
            Me.Cursor = Cursors.WaitCursor

            'Carry out operations for particular datagrid
            GenericContextMenuClick(dgvSelectAlbum, dgvSelectAlbum.Name, True, sender, e)

            'Turn cursor back to default
            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row menu: only real menu items act, and the menu is closed before the action runs. The item
    ''' names must match those given by PopulateContextMenu; any other name does nothing.
    ''' </summary>
    Private Sub cmsDgvSelectAlbum_ItemClicked(sender As Object, _
                                              e As System.Windows.Forms.ToolStripItemClickedEventArgs) _
                              Handles cmsDgvSelectAlbum.ItemClicked

        'Get name of menu item selected
        Try

            Select Case e.ClickedItem.GetType().Name

                Case "ToolStripMenuItem"
                    'Filter for menu items only
                Case Else

                    Exit Sub

            End Select

            sender.close()

            'Turn cursor to hourglass
            Me.Cursor = Cursors.WaitCursor

            'Carry out operation on currently selected album in
            'data grid row of data grid that called context menu.
            Select Case e.ClickedItem.Name

                Case "AlbumAdd"
                    AddNewAlbum()
                Case "AlbumMaintain"
                    MaintainSelectedAlbum()
                Case "AlbumDelete"
                    cmsDgvSelectAlbum.Close()
                    DeleteSelectedAlbum()

            End Select

            'Turn cursor to back to default
            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

#End Region

#Region "Button Procedures"
    Private Sub btnAddNew_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles btnAddNew.Click

        Try

            Me.Cursor = Cursors.WaitCursor
            AddNewAlbum()
            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub btnMaintain_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) _
                                  Handles btnMaintain.Click

        Try

            Me.Cursor = Cursors.WaitCursor
            MaintainSelectedAlbum()
            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles btnDelete.Click

        Try

            Me.Cursor = Cursors.WaitCursor
            DeleteSelectedAlbum()
            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Closing raises FormClosed, which clears clsSelectedAlbum because SelectAlbum has not run. In
    ''' association mode this button is labelled Cancel.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) _
                              Handles btnExit.Click

        Try

            Me.Cursor = Cursors.WaitCursor
            Me.Close()
            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) _
                              Handles btnOk.Click

        Try

            Me.Cursor = Cursors.WaitCursor
            SelectAlbum()
            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

#End Region

#Region "Other Procedures"
    ''' <summary>
    ''' Copies the ID and Name of the first selected row into clsSelectedAlbum. The reset flag is
    ''' cleared before Close so that FormClosed keeps these values for the caller. With no selected
    ''' row the indexer throws, ErrorProcess handles it and the form stays open with the flag
    ''' unchanged.
    ''' </summary>
    Private Sub SelectAlbum()

        Try

            clsSelectedAlbum.ID = dgvSelectAlbum.SelectedRows(0).Cells("ID").Value
            clsSelectedAlbum.Name = dgvSelectAlbum.SelectedRows(0).Cells("Name").Value
            'Prevent reset of global album class variables
            blnResetAlbumVariables = False
            Me.Close()

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Enables Delete, Maintain and OK exactly when the grid has at least one row. It is run after
    ''' every repopulation so the buttons track the filtered count, including zero.
    ''' </summary>
    Private Sub SetButtonState()

        Try

            'Disable buttons and context menu options if necessary
            If dgvSelectAlbum.RowCount = 0 Then
                btnDelete.Enabled = False
                btnMaintain.Enabled = False
                btnOk.Enabled = False
            Else
                btnDelete.Enabled = True
                btnMaintain.Enabled = True
                btnOk.Enabled = True
            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' The current sort is saved first because PopulateSelectAlbumRecordset rebuilds the recordset,
    ''' and the saved sort is reapplied afterwards so row order is unchanged. The grid is rebuilt
    ''' only when hasAlbumDataChanged reports a change, and focus returns to the name filter either
    ''' way.
    ''' </summary>
    Private Sub AddNewAlbum()
        Dim strSaveSort As String = ""

        Try

            'Save the current sort
            strSaveSort = rsSelectAlbum.Sort

            'Call sub to add new album
            AddAlbum(0, 0, -1, -1, "", False, False, "")

            'Refresh album data grid if changes have been made
            If hasAlbumDataChanged() Then
                PopulateSelectAlbumRecordset()
                rsSelectAlbum.Sort = strSaveSort
                arrFilter(0) = Trim(txtFilterName.Text)
                arrFilterField(0) = "Name"
                arrFilter(1) = Trim(txtFilterArtistName.Text)
                arrFilterField(1) = "ArtistName"
                PopulateJITDataGrid(rsSelectAlbum, dgvSelectAlbum, dgvSelectAlbum.Name, _
                                    "NormalHeight", arrFilter, arrFilterField, clsSelectedAlbum.ID, False)

                SetButtonState()
            End If
            txtFilterName.Focus()
            txtFilterName.SelectionStart = Len(txtFilterName.Text)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Sets strMaintainAlbumMode to "Maintain" before calling MaintainAlbum with the ID of the
    ''' first selected row. It then refreshes in the same way as the add path.
    ''' </summary>
    Private Sub MaintainSelectedAlbum()
        Dim strSaveSort As String = ""


        Try

            'Call sub to maintain selected album
            strMaintainAlbumMode = "Maintain"
            'Save the current sort
            strSaveSort = rsSelectAlbum.Sort
            MaintainAlbum(dgvSelectAlbum.SelectedRows(0).Cells("ID").Value)
            'Refresh album data grid if changes have been made

            If hasAlbumDataChanged() Then
                PopulateSelectAlbumRecordset()
                rsSelectAlbum.Sort = strSaveSort
                arrFilter(0) = Trim(txtFilterName.Text)
                arrFilterField(0) = "Name"
                arrFilter(1) = Trim(txtFilterArtistName.Text)
                arrFilterField(1) = "ArtistName"
                PopulateJITDataGrid(rsSelectAlbum, dgvSelectAlbum, dgvSelectAlbum.Name, _
                                    "NormalHeight", arrFilter, arrFilterField, clsSelectedAlbum.ID, False)
                SetButtonState()
            End If

            txtFilterName.Focus()
            txtFilterName.SelectionStart = Len(txtFilterName.Text)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the album of the first selected row and refreshes like the add path. Unlike the add
    ''' and maintain paths, it passes 0 where they pass clsSelectedAlbum.ID.
    ''' </summary>
    Private Sub DeleteSelectedAlbum()
        Dim strSaveSort As String = ""

        Try

            'Save the current sort
            strSaveSort = rsSelectAlbum.Sort

            'Call sub to delete selected album
            DeleteAlbum(dgvSelectAlbum.SelectedRows(0).Cells("ID").Value)

            'Refresh album data grid if changes have been made
            If hasAlbumDataChanged() Then
                PopulateSelectAlbumRecordset()
                rsSelectAlbum.Sort = strSaveSort
                arrFilter(0) = Trim(txtFilterName.Text)
                arrFilterField(0) = "Name"
                arrFilter(1) = Trim(txtFilterArtistName.Text)
                arrFilterField(1) = "ArtistName"
                PopulateJITDataGrid(rsSelectAlbum, dgvSelectAlbum, dgvSelectAlbum.Name, _
                                    "NormalHeight", arrFilter, arrFilterField, 0, False)
                SetButtonState()
            End If

            txtFilterName.Focus()
            txtFilterName.SelectionStart = Len(txtFilterName.Text)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub
#End Region

End Class
