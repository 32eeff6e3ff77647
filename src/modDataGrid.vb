' Builds, fills and keeps in step DataGridView controls from a shared properties recordset,
' rsDataGridProperties. That recordset has one row per column, keyed by DataGridName and ordered
' by ColumnNumber then ColumnSubNumber, and each row gives the column's type, header, width,
' visibility, sort field and context-menu settings. GenericFormatDatagrid creates the columns and
' must run before GenericPopulateDatagrid or PopulateJITDataGrid, which address cells by
' ColumnName. Changes the user makes to width, order and visibility go back into the same
' recordset through ChangeColumnWidth, ChangeColumnOrder and GenericContextMenuClick.
' ResetPropertiesToDefault copies the Default fields back. Module flags such as
' blnDataGridFormatting, blnDataGridClear and blnDataGridReset mark work in progress.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports System.Object
Imports System.Security.Permissions
Imports System.Drawing.Drawing2D
Imports QuataBex.modMain
Imports QuataBex.modDataAccess

Module modDataGrid

#Region "Format DataGrid Code"
    ''' <summary>
    ''' Rebuilds the grid's columns from scratch. Existing columns and rows are cleared, and
    ''' grid-wide options are set from the parameters and the colour settings. Then each properties
    ''' row for DataGridName, read in ColumnNumber/ColumnSubNumber order, becomes one column
    ''' inserted at the next free position. Errors go to ErrorProcess and are not passed to the
    ''' caller.
    ''' </summary>
    Public Sub GenericFormatDatagrid(ByVal DataGrid As DataGridView, _
        ByVal DataGridName As String, _
        Optional ByVal ContextMenu As ContextMenuStrip = Nothing, _
        Optional ByVal AllowEdits As Boolean = False, _
        Optional ByVal AllowColumnWidthChange As Boolean = False, _
        Optional ByVal AllowColumnReorder As Boolean = False, _
        Optional ByVal AllowColumnSorting As Boolean = False, _
        Optional ByVal HorizontalScrollbarDisplay As Boolean = False, _
        Optional ByVal VerticalScrollbarDisplay As Boolean = False, _
        Optional ByVal FullRowSelect As Boolean = False)

        'This sub generically formats a datagrid, using information stored in the data grid 
        'properties table in the Access database.
        Try
            ' Counts the columns actually created. It is the insert position for the next column,
            ' and minus one it is the column an Append row changes. Append rows do not advance it.
            Dim intNumberOfColumnsPopulated As Short
            Dim colColumn As DataGridViewTextBoxColumn
            Dim colPriceColumn As DataGridViewTextBoxColumn
            Dim colSmallDetailColumn As DataGridViewTextBoxColumn
            Dim colSmallSmallDetailColumn As DataGridViewTextBoxColumn
            Dim colRichTextBox As DataGridViewTextBoxColumn

            Dim colImageColumn As DataGridViewImageColumn
            Dim colRatingColumn As DataGridViewImageColumn
            Dim colTextBoxColumn As DataGridViewTextBoxColumn
            Dim colTickColumn As DataGridViewTextBoxColumn
            Dim colTimeColumn As DataGridViewTextBoxColumn

            'Flag that the datagrid is being formatted.
            blnDataGridFormatting = True

            intNumberOfColumnsPopulated = 0

            ' Columns and rows are both cleared so that nothing from an earlier layout survives;
            ' every column below is created fresh.
            DataGrid.Columns.Clear()
            DataGrid.Rows.Clear()

            DataGrid.AllowUserToAddRows = False
            DataGrid.AllowUserToDeleteRows = False

            ' These two values are overwritten further down by AllowColumnWidthChange and
            ' AllowColumnReorder, so the parameters decide the final settings.
            DataGrid.AllowUserToResizeColumns = True
            DataGrid.AllowUserToResizeRows = False
            DataGrid.AllowUserToOrderColumns = True

            DataGrid.MultiSelect = False

            DataGrid.ShowCellToolTips = False

            ' Gives DefaultCellStyle an explicit font and colours before anything reads it. When
            ' the colour scheme is on, the block below then overrides its back, fore and
            ' selection-back colours.
            DataGrid.DefaultCellStyle = NewDefaultCellStyle(DataGrid)
            ' RowsDefaultCellStyle starts empty each time, so selection colours from a previous
            ' formatting do not carry over.
            DataGrid.RowsDefaultCellStyle = New DataGridViewCellStyle

            'Check to see if datagrid editable, if it is then allow data input.
            If AllowEdits = True Then
                ' Editable grids enter edit mode as soon as a cell gets focus, and StandardTab
                ' False makes Tab move between cells. Read-only grids let Tab leave the control.
                DataGrid.ReadOnly = False
                DataGrid.EditMode = DataGridViewEditMode.EditOnEnter
                DataGrid.StandardTab = False
            Else
                DataGrid.ReadOnly = True
                DataGrid.StandardTab = True
            End If

            'Highlight all of the selected row...
            If FullRowSelect = True Then
                DataGrid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                DataGrid.RowsDefaultCellStyle.SelectionBackColor = clrHighlight
                DataGrid.RowsDefaultCellStyle.SelectionForeColor = clrText

            Else
                DataGrid.SelectionMode = DataGridViewSelectionMode.CellSelect
                ' In cell-select mode the selection back colour is transparent, so a selected cell
                ' is not painted with a highlight block.
                DataGrid.RowsDefaultCellStyle.SelectionBackColor = Color.Transparent
                DataGrid.RowsDefaultCellStyle.SelectionForeColor = clrText

            End If

            DataGrid.RowHeadersVisible = False

            DataGrid.ColumnHeadersDefaultCellStyle.Font = fntNormalSize

            ' With the colour scheme on, rows alternate between clrRow and clrAlternateRow and the
            ' background uses the form colour. Otherwise the system colours from
            ' NewDefaultCellStyle stay.
            If clsReferenceData.UseColourScheme = True Then
                DataGrid.AlternatingRowsDefaultCellStyle.BackColor = clrAlternateRow
                DataGrid.AlternatingRowsDefaultCellStyle.ForeColor = clrText
                DataGrid.DefaultCellStyle.BackColor = clrRow
                DataGrid.DefaultCellStyle.ForeColor = clrText
                DataGrid.DefaultCellStyle.SelectionBackColor = Color.Transparent
                DataGrid.BackgroundColor = clrFormBackground
            End If

            ' 17 pixels is the standard row height used throughout this module. The fill routines
            ' reset rows to it when taller content is absent or removed.
            DataGrid.RowTemplate.Height = 17
            DataGrid.AllowUserToResizeColumns = AllowColumnWidthChange
            DataGrid.AllowUserToOrderColumns = AllowColumnReorder
            DataGrid.BorderStyle = BorderStyle.None
            DataGrid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            ' The two flags map onto the four ScrollBars values; both False leaves the grid with
            ' no scroll bars.
            If HorizontalScrollbarDisplay = True And VerticalScrollbarDisplay = True Then
                DataGrid.ScrollBars = ScrollBars.Both
            ElseIf HorizontalScrollbarDisplay = True Then
                DataGrid.ScrollBars = ScrollBars.Horizontal
            ElseIf VerticalScrollbarDisplay = True Then
                DataGrid.ScrollBars = ScrollBars.Vertical
            Else
                DataGrid.ScrollBars = ScrollBars.None
            End If

            ' Narrows the shared recordset to this grid's rows. The sort makes insertion order
            ' match the saved column order, with ColumnSubNumber ordering rows that share a
            ' ColumnNumber, such as an Append row after the column it appends to.
            rsDataGridProperties.Filter = "DataGridName = '" & DataGridName & "'"
            rsDataGridProperties.Sort = "ColumnNumber, ColumnSubNumber"

            ' Each pass handles one properties row. A type with no Case below creates no column,
            ' yet the lines after the Select still index the column at
            ' intNumberOfColumnsPopulated. Every non-Append type stored for a grid therefore needs
            ' a Case here.
            Do While rsDataGridProperties.EOF = False

                Select Case rsDataGridProperties.Fields("ColumnType").Value

                    Case "Normal"

                        colColumn = New DataGridViewTextBoxColumn
                        colColumn.Name = rsDataGridProperties.Fields("ColumnName").Value
                        ' Tag records the properties ColumnType on the column itself. The Image
                        ' and Rating columns below get no Tag.
                        colColumn.Tag = rsDataGridProperties.Fields("ColumnType").Value
                        If rsDataGridProperties.Fields("Sortable").Value = True Then
                            ' With programmatic sort mode, a header click does not reorder rows by
                            ' itself. GenericColumnSorting sorts the recordset and sets the header
                            ' glyph instead.
                            colColumn.SortMode = DataGridViewColumnSortMode.Programmatic
                        Else
                            colColumn.SortMode = DataGridViewColumnSortMode.NotSortable
                        End If

                        DataGrid.Columns.Insert(intNumberOfColumnsPopulated, colColumn)

                    Case "Details"

                        colSmallDetailColumn = New DataGridViewTextBoxColumn
                        colSmallDetailColumn.Name = rsDataGridProperties.Fields("ColumnName").Value
                        colSmallDetailColumn.Tag = rsDataGridProperties.Fields("ColumnType").Value
                        ' Details text wraps inside the cell, so values with several lines need
                        ' taller rows to be read.
                        colSmallDetailColumn.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                        If rsDataGridProperties.Fields("Sortable").Value = True Then
                            colSmallDetailColumn.SortMode = DataGridViewColumnSortMode.Programmatic
                        Else
                            colSmallDetailColumn.SortMode = DataGridViewColumnSortMode.NotSortable
                        End If

                        DataGrid.Columns.Insert(intNumberOfColumnsPopulated, colSmallDetailColumn)

                    Case "Artist"
                        colSmallSmallDetailColumn = New DataGridViewTextBoxColumn
                        colSmallSmallDetailColumn.Name = rsDataGridProperties.Fields("ColumnName").Value
                        colSmallSmallDetailColumn.Tag = rsDataGridProperties.Fields("ColumnType").Value
                        If rsDataGridProperties.Fields("Sortable").Value = True Then
                            colSmallSmallDetailColumn.SortMode = DataGridViewColumnSortMode.Programmatic
                        Else
                            colSmallSmallDetailColumn.SortMode = DataGridViewColumnSortMode.NotSortable
                        End If
                        DataGrid.Columns.Insert(intNumberOfColumnsPopulated, colSmallSmallDetailColumn)

                    Case "RichText"
                        colRichTextBox = New DataGridViewTextBoxColumn
                        colRichTextBox.Name = rsDataGridProperties.Fields("ColumnName").Value
                        colRichTextBox.Tag = rsDataGridProperties.Fields("ColumnType").Value
                        ' Wrapping is off for RichText. GenericPopulateDatagrid turns the RTF into
                        ' plain text and sizes the row itself.
                        colRichTextBox.DefaultCellStyle.WrapMode = DataGridViewTriState.False
                        If rsDataGridProperties.Fields("Sortable").Value = True Then
                            colRichTextBox.SortMode = DataGridViewColumnSortMode.Programmatic
                        Else
                            colRichTextBox.SortMode = DataGridViewColumnSortMode.NotSortable
                        End If
                        DataGrid.Columns.Insert(intNumberOfColumnsPopulated, colRichTextBox)

                    Case "Image"
                        colImageColumn = New DataGridViewImageColumn
                        colImageColumn.Name = rsDataGridProperties.Fields("ColumnName").Value
                        ' Zoom scales each picture to fit the cell while keeping its shape.
                        ' NullValue Nothing stops an empty image cell from drawing the grid's
                        ' placeholder picture. Image columns are never sortable.
                        colImageColumn.ImageLayout = DataGridViewImageCellLayout.Zoom
                        colImageColumn.DefaultCellStyle.NullValue = Nothing
                        colImageColumn.SortMode = DataGridViewColumnSortMode.NotSortable
                        DataGrid.Columns.Insert(intNumberOfColumnsPopulated, colImageColumn)

                    Case "Rating"
                        colRatingColumn = New DataGridViewImageColumn
                        colRatingColumn.Name = rsDataGridProperties.Fields("ColumnName").Value
                        ' Rating images are drawn at their own size instead of being scaled like
                        ' the Image column.
                        colRatingColumn.ImageLayout = DataGridViewImageCellLayout.Normal
                        colRatingColumn.DefaultCellStyle.NullValue = Nothing
                        If rsDataGridProperties.Fields("Sortable").Value = True Then
                            colRatingColumn.SortMode = DataGridViewColumnSortMode.Programmatic
                        Else
                            colRatingColumn.SortMode = DataGridViewColumnSortMode.NotSortable
                        End If
                        DataGrid.Columns.Insert(intNumberOfColumnsPopulated, colRatingColumn)

                    Case "Tick"
                        colTickColumn = New DataGridViewTextBoxColumn
                        colTickColumn.Name = rsDataGridProperties.Fields("ColumnName").Value
                        ' Tick cells hold the text "a" or an empty string (see
                        ' GenericPopulateDatagrid), drawn in fntDataGridTick.
                        colTickColumn.DefaultCellStyle.Font = fntDataGridTick
                        colTickColumn.Tag = rsDataGridProperties.Fields("ColumnType").Value
                        If rsDataGridProperties.Fields("Sortable").Value = True Then
                            colTickColumn.SortMode = DataGridViewColumnSortMode.Programmatic
                        Else
                            colTickColumn.SortMode = DataGridViewColumnSortMode.NotSortable
                        End If

                        DataGrid.Columns.Insert(intNumberOfColumnsPopulated, colTickColumn)

                    Case "Time"
                        colTimeColumn = New DataGridViewTextBoxColumn
                        colTimeColumn.Name = rsDataGridProperties.Fields("ColumnName").Value
                        colTimeColumn.Tag = rsDataGridProperties.Fields("ColumnType").Value
                        If rsDataGridProperties.Fields("Sortable").Value = True Then
                            colTimeColumn.SortMode = DataGridViewColumnSortMode.Programmatic
                        Else
                            colTimeColumn.SortMode = DataGridViewColumnSortMode.NotSortable
                        End If

                        DataGrid.Columns.Insert(intNumberOfColumnsPopulated, colTimeColumn)

                    Case "Price"
                        colPriceColumn = New DataGridViewTextBoxColumn
                        colPriceColumn.Name = rsDataGridProperties.Fields("ColumnName").Value
                        colPriceColumn.Tag = rsDataGridProperties.Fields("ColumnType").Value
                        If rsDataGridProperties.Fields("Sortable").Value = True Then
                            colPriceColumn.SortMode = DataGridViewColumnSortMode.Programmatic
                        Else
                            colPriceColumn.SortMode = DataGridViewColumnSortMode.NotSortable
                        End If

                        DataGrid.Columns.Insert(intNumberOfColumnsPopulated, colPriceColumn)


                    Case "MultiTrack"

                        colTextBoxColumn = New DataGridViewTextBoxColumn
                        colTextBoxColumn.Name = rsDataGridProperties.Fields("ColumnName").Value
                        colTextBoxColumn.Tag = rsDataGridProperties.Fields("ColumnType").Value
                        colTextBoxColumn.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                        If rsDataGridProperties.Fields("Sortable").Value = True Then
                            colTextBoxColumn.SortMode = DataGridViewColumnSortMode.Programmatic
                        Else
                            colTextBoxColumn.SortMode = DataGridViewColumnSortMode.NotSortable
                        End If

                        DataGrid.Columns.Insert(intNumberOfColumnsPopulated, colTextBoxColumn)

                    Case "Append"

                        ' Append adds no column. It turns on wrapping for the last column created,
                        ' because GenericPopulateDatagrid writes appended values into that column
                        ' on new lines. An Append row sorted first would index column -1 and end
                        ' in the Catch.
                        DataGrid.Columns(intNumberOfColumnsPopulated - 1).DefaultCellStyle.WrapMode = DataGridViewTriState.True

                End Select


                ' Header text, width, visibility and alignment apply only to a column just
                ' inserted, which is why intNumberOfColumnsPopulated is advanced only here.
                If rsDataGridProperties.Fields("ColumnType").Value <> "Append" Then

                    DataGrid.Columns(intNumberOfColumnsPopulated).HeaderText = rsDataGridProperties.Fields("HeaderText").Value

                    ' Width never falls below the column's MinimumWidth. For example, a stored
                    ' width of 0 with the default minimum of 5 gives 5.
                    DataGrid.Columns(intNumberOfColumnsPopulated).Width = Math.Max(CInt(rsDataGridProperties.Fields("ColumnWidth").Value), DataGrid.Columns(intNumberOfColumnsPopulated).MinimumWidth)

                    DataGrid.Columns(intNumberOfColumnsPopulated).Visible = rsDataGridProperties.Fields("Visible").Value

                    ' Only MiddleLeft and MiddleCentre are recognised; any other stored value
                    ' leaves the alignment from DefaultCellStyle.
                    Select Case rsDataGridProperties.Fields("ColumnAlignment").Value
                        Case "MiddleLeft"
                            DataGrid.Columns(intNumberOfColumnsPopulated).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                        Case "MiddleCentre"
                            DataGrid.Columns(intNumberOfColumnsPopulated).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    End Select

                    intNumberOfColumnsPopulated = intNumberOfColumnsPopulated + 1

                End If

                rsDataGridProperties.MoveNext()

            Loop

            blnDataGridFormatting = False
            'Remove the filter on the data grid properties recordset.

            rsDataGridProperties.Filter = adFilterNone

            ' The context menu is rebuilt from the same properties only when a menu was passed in.
            If ContextMenu Is Nothing Then
                'Do nothing
            Else
                Call PopulateContextMenuStrip(DataGridName, ContextMenu)
            End If


        Catch ex As Exception
            ErrorProcess(ex)

        End Try


    End Sub
#End Region

#Region "Populate DataGrid Code"

    ''' <summary>
    ''' Fills the grid from rsDatagridTemp, one grid row per record. The exception is a MultiTrack
    ''' column, which folds consecutive records with the same Sequence into one row. For each
    ''' record, every properties row of the grid is applied in column order, and each ColumnType
    ''' decides how the field named ColumnName is shown. Existing rows are reused and surplus rows
    ''' are trimmed.
    ''' </summary>
    Public Sub GenericPopulateDatagrid(ByVal DataGrid As DataGridView, _
    ByVal DataGridName As String, _
    ByVal rsDatagridTemp As ADODB.Recordset, _
    ByVal RowIndexToSelect As Integer, _
    ByVal DisplayTrackArtists As Boolean, _
    ByVal strArtists As String)

        Try
            Dim blnNoMoreItems As Boolean
            Dim arrMultiTrack() As String
            ' Index of the grid row being filled. It falls behind the record position whenever
            ' MultiTrack groups several records into one row.
            Dim intCount As Short
            ' Number of records a MultiTrack group spans, counting the first. After the record's
            ' columns are done, the cursor moves forward by this many instead of one.
            Dim intRowsInMultiRowToSkip As Integer
            Dim intMultiTrackSequence As Integer
            Dim rsMultiRowTemp As ADODB.Recordset
            Dim strTickFieldValue As String
            Dim rtbTemp As RichTextBox

            intCount = 0
            strTickFieldValue = ""

            intRowsInMultiRowToSkip = 0
            intMultiTrackSequence = 0
            blnNoMoreItems = False
            rsMultiRowTemp = Nothing

            rsDataGridProperties.Filter = "DataGridName = '" & DataGridName & "'"
            rsDataGridProperties.Sort = "ColumnNumber, ColumnSubNumber"

            ReDim arrMultiTrack(0 To rsDataGridProperties.RecordCount - 1)

            ' With no properties rows there are no columns to fill, so the grid is left untouched.
            If rsDataGridProperties.RecordCount = 0 Then Exit Sub
            ' MoveFirst runs only when records exist, because earlier use may have left the
            ' recordset at any position.
            If rsDatagridTemp.RecordCount > 0 Then rsDatagridTemp.MoveFirst()

            intCount = 0

            ' An empty source leaves the grid with no rows.
            If rsDatagridTemp.EOF Then
                DataGrid.RowCount = 0
            End If

            Do While rsDatagridTemp.EOF = False

                ' A row is added only when the grid has fewer rows than needed, so rows from an
                ' earlier fill are reused and overwritten.
                If DataGrid.RowCount <= intCount Then
                    DataGrid.RowCount = DataGrid.RowCount + 1
                End If

                ' Compares the index of the grid's current last row with RowIndexToSelect. A match
                ' selects that row and the cell in column 1, the second column.
                If DataGrid.Rows(DataGrid.RowCount - 1).Index = RowIndexToSelect Then
                    DataGrid.Rows(RowIndexToSelect).Selected = True
                    DataGrid.Rows(RowIndexToSelect).Cells(1).Selected = True
                End If

                ' The properties rows are rewound for every record, so each record visits all
                ' columns in ColumnNumber/ColumnSubNumber order.
                rsDataGridProperties.MoveFirst()

                Do While rsDataGridProperties.EOF = False

                    Select Case rsDataGridProperties.Fields("ColumnType").Value
                        Case "Normal"

                            DataGrid.Rows(intCount).Cells.Item(rsDataGridProperties.Fields("ColumnName").Value).value = rsDatagridTemp.Fields(rsDataGridProperties.Fields("ColumnName").Value).Value

                        Case "Artist"

                            DataGrid.Rows(intCount).Cells.Item(rsDataGridProperties.Fields("ColumnName").Value).value = rsDatagridTemp.Fields(rsDataGridProperties.Fields("ColumnName").Value).Value


                        Case "RichText"
                            ' A temporary RichTextBox converts the stored value. If the value is
                            ' not valid RTF, setting Rtf throws and the raw value is used as plain
                            ' text. The box is disposed once its text has been copied.
                            rtbTemp = New RichTextBox
                            Try
                                rtbTemp.Rtf = rsDatagridTemp.Fields(rsDataGridProperties.Fields("ColumnName").Value).Value
                            Catch ex As Exception
                                rtbTemp.Text = rsDatagridTemp.Fields(rsDataGridProperties.Fields("ColumnName").Value).Value
                            End Try
                            DataGrid.Rows(intCount).Cells.Item(rsDataGridProperties.Fields("ColumnName").Value).value = Trim(rtbTemp.Text)

                            ' Rows with text are auto-sized, but anything under 25 pixels drops
                            ' back to the standard 17. For example, an auto-size of 22 becomes 17,
                            ' while 40 stays 40.
                            If Len(Trim(rtbTemp.Text)) > 0 Then
                                DataGrid.AutoResizeRow(intCount)

                                If DataGrid.Rows(intCount).Height < 25 Then
                                    DataGrid.Rows(intCount).Height = 17
                                End If
                            Else
                                DataGrid.Rows(intCount).Height = 17
                            End If
                            rtbTemp.Dispose()

                        Case "Image"
                            ' The field holds an image file path. The first branch uses the
                            ' ColumnName path. The second falls back to the path in the field
                            ' named by AlternateField. With neither present, the cell is emptied
                            ' and the row returns to 17 pixels.
                            If rsDatagridTemp.Fields(rsDataGridProperties.Fields("ColumnName").Value).Value <> "" And File.Exists(rsDatagridTemp.Fields(rsDataGridProperties.Fields("ColumnName").Value).Value) Then
                                'Resize the datagrid row if the image is visible in the column.
                                If rsDataGridProperties.Fields("Visible").Value = True Then

                                    ' Rows grow to 50 only when the image column is visible. A
                                    ' hidden image column still gets its cell value but leaves the
                                    ' height alone.
                                    DataGrid.Rows(intCount).Height = 50

                                End If


                                Dim imgDisplayedImage As Image = Nothing

                                Dim se As IO.FileStream
                                ' The file is opened read-only through a stream that is disposed
                                ' in Finally whether or not the image decodes.
                                se = New IO.FileStream(rsDatagridTemp.Fields(rsDataGridProperties.Fields("ColumnName").Value).Value, IO.FileMode.Open, IO.FileAccess.Read)
                                Try
                                    imgDisplayedImage = Image.FromStream(se)
                                Finally
                                    se.Dispose()
                                End Try

                                ' ResizeImage is asked for 50 by 50 to match the row height. The
                                ' loaded image is disposed only when a different object came back,
                                ' so the cell is never given a disposed image.
                                Dim imgResizedImage As Image = ResizeImage(imgDisplayedImage, 50, 50)
                                If imgResizedImage IsNot imgDisplayedImage Then imgDisplayedImage.Dispose()
                                DataGrid.Rows(intCount).Cells.Item(rsDataGridProperties.Fields("ColumnName").Value).value = imgResizedImage
                            ElseIf rsDatagridTemp.Fields(rsDataGridProperties.Fields("AlternateField").Value).Value <> "" And File.Exists(rsDatagridTemp.Fields(rsDataGridProperties.Fields("AlternateField").Value).Value) Then
                                'Resize the datagrid row if the image is visible in the column.
                                If rsDataGridProperties.Fields("Visible").Value = True Then
                                    DataGrid.Rows(intCount).Height = 50
                                End If
                                Dim imgDisplayedImage As Image = Nothing

                                Dim se As IO.FileStream
                                se = New IO.FileStream(rsDatagridTemp.Fields(rsDataGridProperties.Fields("AlternateField").Value).Value, IO.FileMode.Open, IO.FileAccess.Read)
                                Try
                                    imgDisplayedImage = Image.FromStream(se)
                                Finally
                                    se.Dispose()
                                End Try

                                Dim imgResizedImage As Image = ResizeImage(imgDisplayedImage, 50, 50)
                                If imgResizedImage IsNot imgDisplayedImage Then imgDisplayedImage.Dispose()
                                DataGrid.Rows(intCount).Cells.Item(rsDataGridProperties.Fields("ColumnName").Value).value = imgResizedImage

                            Else
                                DataGrid.Rows(intCount).Height = 17
                                DataGrid.Rows(intCount).Cells.Item(rsDataGridProperties.Fields("ColumnName").Value).value = Nothing
                            End If

                        Case "Rating"

                            ' The field value, as a string, is the key into frmMain's rating image
                            ' list, and the matching image becomes the cell value.
                            DataGrid.Rows(intCount).Cells.Item(rsDataGridProperties.Fields("ColumnName").Value).value = frmMain.imgDefaultRatingImages.Images(rsDatagridTemp.Fields(rsDataGridProperties.Fields("ColumnName").Value).Value.ToString)

                        Case "Boolean"
                            DataGrid.Rows(intCount).Cells.Item(rsDataGridProperties.Fields("ColumnName").Value).value = rsDatagridTemp.Fields(rsDataGridProperties.Fields("ColumnName").Value).Value

                        Case "Tick"
                            'Populate the columns by reading from the rsDataGrid recordset. If the value is
                            'True then put a tick in the cell, otherwise leave it blank.


                            If rsDatagridTemp.Fields(rsDataGridProperties.Fields("ColumnName").Value).Value = True Then
                                ' True becomes the single character "a" and anything else becomes
                                ' an empty string; the column's tick font decides how it appears.
                                strTickFieldValue = "a"
                            Else
                                strTickFieldValue = ""
                            End If

                            DataGrid.Rows(intCount).Cells.Item(rsDataGridProperties.Fields("ColumnName").Value).value = strTickFieldValue

                        Case "Time"
                            DataGrid.Rows(intCount).Cells.Item(rsDataGridProperties.Fields("ColumnName").Value).value = rsDatagridTemp.Fields(rsDataGridProperties.Fields("ColumnName").Value).Value

                        Case "Price"
                            ' Positive prices are shown in pounds with two decimals, so 7.5
                            ' becomes "£7.50". Zero or a negative value shows blank.
                            If rsDatagridTemp.Fields(rsDataGridProperties.Fields("ColumnName").Value).Value > 0 Then
                                DataGrid.Rows(intCount).Cells.Item(rsDataGridProperties.Fields("ColumnName").Value).value = "£" & Format(rsDatagridTemp.Fields(rsDataGridProperties.Fields("ColumnName").Value).Value, "#0.00")
                            Else
                                DataGrid.Rows(intCount).Cells.Item(rsDataGridProperties.Fields("ColumnName").Value).value = ""
                            End If

                        ' Append writes into the column named by AlternateField, which earlier
                        ' properties rows in the sort have already filled for this record. A
                        ' non-empty cell gets a new line plus the value, and the row grows to at
                        ' least 50 pixels. An empty cell just takes the value at height 17.
                        Case "Append"

                            ' When ConcatenateDataIDField is set, the appended value comes from
                            ' ConcatenateArtistOrComposer using the ID in that field. Otherwise it
                            ' is the raw ColumnName field.
                            If Len(Trim(rsDataGridProperties.Fields("ConcatenateDataIDField").Value)) > 0 Then
                                If Len(DataGrid.Rows(intCount).Cells(rsDataGridProperties.Fields("AlternateField").Value).Value) > 0 Then

                                    DataGrid.Rows(intCount).Cells(rsDataGridProperties.Fields("AlternateField").Value).Value = DataGrid.Rows(intCount).Cells(rsDataGridProperties.Fields("AlternateField").Value).value & vbNewLine & ConcatenateArtistOrComposer(rsDatagridTemp, rsDataGridProperties.Fields("ColumnName").Value, rsDatagridTemp.Fields(rsDataGridProperties.Fields("ConcatenateDataIDField").Value).Value)

                                    DataGrid.AutoResizeRow(intCount)
                                    If DataGrid.Rows(intCount).Height < 50 Then
                                        DataGrid.Rows(intCount).Height = 50
                                    End If
                                Else
                                    DataGrid.Rows(intCount).Height = 17
                                    DataGrid.Rows(intCount).Cells(rsDataGridProperties.Fields("AlternateField").Value).Value = ConcatenateArtistOrComposer(rsDatagridTemp, rsDataGridProperties.Fields("ColumnName").Value, rsDatagridTemp.Fields(rsDataGridProperties.Fields("ConcatenateDataIDField").Value).Value)
                                End If
                            Else
                                If Len(DataGrid.Rows(intCount).Cells(rsDataGridProperties.Fields("AlternateField").Value).Value) > 0 Then

                                    DataGrid.Rows(intCount).Cells(rsDataGridProperties.Fields("AlternateField").Value).Value = DataGrid.Rows(intCount).Cells(rsDataGridProperties.Fields("AlternateField").Value).Value & vbNewLine & rsDatagridTemp.Fields(rsDataGridProperties.Fields("ColumnName").Value).Value

                                    DataGrid.AutoResizeRow(intCount)
                                    If DataGrid.Rows(intCount).Height < 50 Then
                                        DataGrid.Rows(intCount).Height = 50
                                    End If
                                Else
                                    DataGrid.Rows(intCount).Height = 17
                                    DataGrid.Rows(intCount).Cells(rsDataGridProperties.Fields("AlternateField").Value).Value = rsDatagridTemp.Fields(rsDataGridProperties.Fields("ColumnName").Value).Value
                                End If
                            End If

                        ' MultiTrack first shows one record's ColumnName field. It then reads
                        ' forward through the following records with the same Sequence and, when
                        ' clsReferenceData.MultiTrackDisplayed is on, adds each as an indented
                        ' line of its AlternateField and ColumnName values.
                        Case "MultiTrack"
                            Dim blnUsePlainName As Boolean
                            Dim strTrackArtists As String

                            blnUsePlainName = False
                            strTrackArtists = ""

                            ' Only the Name column can carry track artists. When
                            ' DisplayTrackArtists is on and getTrackArtistsToDisplay returns text
                            ' for strArtists and ArtistName, the value becomes the name followed
                            ' by that text in brackets. Every other path uses the plain field.
                            If rsDataGridProperties.Fields("ColumnName").Value = "Name" Then

                                If DisplayTrackArtists = True Then
                                    strTrackArtists = getTrackArtistsToDisplay(strArtists, rsDatagridTemp.Fields("ArtistName").Value)
                                    If Len(strTrackArtists) > 0 Then
                                        DataGrid.Rows(intCount).Cells(rsDataGridProperties.Fields("ColumnName").Value).Value = rsDatagridTemp.Fields(rsDataGridProperties.Fields("ColumnName").Value).Value & " (" & Trim(strTrackArtists) & ")"
                                    Else
                                        blnUsePlainName = True
                                    End If
                                Else
                                    blnUsePlainName = True
                                End If
                            Else
                                blnUsePlainName = True
                            End If

                            If blnUsePlainName = True Then
                                DataGrid.Rows(intCount).Cells(rsDataGridProperties.Fields("ColumnName").Value).Value = rsDatagridTemp.Fields(rsDataGridProperties.Fields("ColumnName").Value).Value
                            End If


                            ' The source recordset must have a Sequence field; its value on the
                            ' first record defines the group.
                            intMultiTrackSequence = rsDatagridTemp.Fields("Sequence").Value

                            rsDatagridTemp.MoveNext()
                            ' The count starts at 1 for the record just left. The loop below stops
                            ' at the first record with another Sequence, or at EOF.
                            intRowsInMultiRowToSkip = 1

                            Do Until blnNoMoreItems = True Or rsDatagridTemp.EOF = True

                                If rsDatagridTemp.Fields("Sequence").Value = intMultiTrackSequence Then
                                    If clsReferenceData.MultiTrackDisplayed Then

                                        DataGrid.Rows(intCount).Cells(rsDataGridProperties.Fields("ColumnName").Value).Value = DataGrid.Rows(intCount).Cells(rsDataGridProperties.Fields("ColumnName").Value).value & vbNewLine & "    " & rsDatagridTemp.Fields(rsDataGridProperties.Fields("AlternateField").Value).Value & "    " & rsDatagridTemp.Fields(rsDataGridProperties.Fields("ColumnName").Value).Value

                                    End If

                                    rsDatagridTemp.MoveNext()
                                    intRowsInMultiRowToSkip = intRowsInMultiRowToSkip + 1

                                Else
                                    blnNoMoreItems = True
                                End If

                            Loop

                            DataGrid.AutoResizeRow(intCount)

                            If clsReferenceData.MultiTrackDisplayed Then
                                ' Height grows with the group size. One record gives 13 + 0.5 +
                                ' 3.5 = 17, the standard height, and three records give 39 + 1.5 +
                                ' 3.5 = 44.
                                DataGrid.Rows(intCount).Height = (intRowsInMultiRowToSkip * 13 + intRowsInMultiRowToSkip * 0.5 + 3.5)
                            Else
                                DataGrid.Rows(intCount).Height = 17
                            End If

                            ' Moves back to the group's first record so the remaining columns of
                            ' this row read that record's fields. The outer loop later skips the
                            ' whole group.
                            rsDatagridTemp.Move(-intRowsInMultiRowToSkip)

                    End Select

                    ' Append rows name no grid column, so they are left out. Other cells take
                    ' their column's font explicitly, which keeps the tick font on Tick cells.
                    If rsDataGridProperties.Fields("ColumnType").Value <> "Append" Then
                        DataGrid.Rows(intCount).Cells(rsDataGridProperties.Fields("ColumnName").Value).Style.Font = DataGrid.Columns(rsDataGridProperties.Fields("ColumnName").Value).DefaultCellStyle.Font
                    End If

                    rsDataGridProperties.MoveNext()
                Loop

                ' intCount now equals the number of rows filled. Trimming here removes rows left
                ' from a previous fill: a grid of 10 rows becomes 1 after the first record and
                ' then grows by one per record.
                intCount = intCount + 1

                If DataGrid.RowCount > intCount Then
                    DataGrid.RowCount = intCount
                End If

                ' After a MultiTrack group the cursor jumps past all of its records; otherwise it
                ' advances by one. The group counters then reset for the next record.
                If intRowsInMultiRowToSkip > 0 Then
                    rsDatagridTemp.Move(intRowsInMultiRowToSkip)
                Else
                    rsDatagridTemp.MoveNext()
                End If

                intMultiTrackSequence = 0
                intRowsInMultiRowToSkip = 0
                blnNoMoreItems = False

            Loop

            rsDatagridTemp = New ADODB.Recordset

        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Returns the artist or composer text for one row. When MoreArtists is "N", the row's own
    ''' ColumnName field is returned. Otherwise a Format helper builds the text from ID, with the
    ''' helper and its Name, SortName or DisplayName form chosen by ColumnName. Unknown column names
    ''' give an empty string, and after an error the value reached so far is returned.
    ''' </summary>
    Public Function ConcatenateArtistOrComposer(ByVal rsDataGridTemp As ADODB.Recordset, ByVal ColumnName As String, ByVal ID As Integer, Optional ByVal ExtraArtists As String = "")

        Dim ReturnString As Object = ""

        Try
            If rsDataGridTemp.Fields("MoreArtists").Value = "N" Then
                ReturnString = rsDataGridTemp.Fields(ColumnName).Value
            Else
                Select Case ColumnName
                    Case "ArtistName"
                        ReturnString = FormatAlbumArtist(ID, "Name")
                    Case "ArtistSortName"
                        ReturnString = FormatAlbumArtist(ID, "SortName")
                    Case "DiscographyArtistName"
                        ReturnString = FormatDiscographyArtist(ID, "Name")
                    Case "DiscographyArtistSortName"
                        ReturnString = FormatDiscographyArtist(ID, "SortName")
                    Case "WishlistArtistName"
                        ReturnString = FormatWishlistArtist(ID, "Name")
                        ' ExtraArtists is added after the helper's text with a comma, so "A" and
                        ' "B" give "A, B". When the helper's text is empty, ExtraArtists stands
                        ' alone.
                        If Len(Trim(ExtraArtists)) > 0 Then
                            If Len(ReturnString) > 0 Then
                                ReturnString = ReturnString & ", " & ExtraArtists
                            Else
                                ReturnString = ExtraArtists
                            End If

                        End If
                    Case "WishlistArtistSortName"
                        ReturnString = FormatWishlistArtist(ID, "SortName")
                        If Len(Trim(ExtraArtists)) > 0 Then
                            If Len(ReturnString) > 0 Then
                                ReturnString = ReturnString & ", " & ExtraArtists
                            Else
                                ReturnString = ExtraArtists
                            End If
                        End If
                    Case "ComposerName"
                        ReturnString = FormatSongComposers(ID, 0, "Name")
                    Case "ComposerSortName"
                        ReturnString = FormatSongComposers(ID, 0, "SortName")
                    Case "ComposerDisplayName"
                        ReturnString = FormatSongComposers(ID, 0, "DisplayName")
                    Case Else
                        ReturnString = ""
                End Select
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

        Return ReturnString

    End Function

#End Region

#Region "Populate Just In Time DataGrid Code"

    ''' <summary>
    ''' Clears the grid, then sizes it to one empty row per record that passes the filter. It sets
    ''' row heights by RowHeightMethod, then selects the row for ItemId or the first row. Under On
    ''' Error Resume Next, a failing statement is skipped and the routine carries on with the next
    ''' one.
    ''' </summary>
    Public Sub PopulateJITDataGrid(ByVal rsDataGrid As ADODB.Recordset, _
    ByVal DataGrid As DataGridView, _
    ByVal DataGridName As String, _
    ByVal RowHeightMethod As String, _
    ByVal arrFilter As String(), _
    ByVal arrFilterField As String(), _
    ByVal ItemId As Integer, _
    ByVal ClearSelection As Boolean)
        On Error Resume Next

        Dim intCount As Integer
        Dim blnFound As Boolean
        Dim aryFilter As String

        intCount = 0
        blnFound = False

        aryFilter = ""

        ' blnDataGridClear is set only around Rows.Clear, marking the time while the rows are
        ' being cleared.
        blnDataGridClear = True
        DataGrid.Rows.Clear()
        blnDataGridClear = False

        ' The filter is built only when both arrays have the same upper bound. A mismatch, or a
        ' built filter that is blank, shows every record.
        If UBound(arrFilter) = UBound(arrFilterField) Then
            aryFilter = CalculateFilter(arrFilter, arrFilterField)
            If Len(Trim(aryFilter)) > 0 Then
                rsDataGrid.Filter = aryFilter
            Else
                rsDataGrid.Filter = adFilterNone
            End If


        Else
            rsDataGrid.Filter = adFilterNone
        End If

        ' RecordCount here is the count after the filter, so the grid gets exactly one row per
        ' visible record.
        DataGrid.RowCount = rsDataGrid.RecordCount

        Select Case RowHeightMethod
            Case "NormalHeight"

            Case "ImageHeight"

                For Each row As DataGridViewRow In DataGrid.Rows
                    row.Height = 50
                Next

            ' Rows take their height from the hidden DataGridHeight cell only when a visible Image
            ' column is listed for this grid. The lookup uses the control's Name, and Exit Do
            ' means only the first visible Image row is checked.
            Case "VariableHeight"

                'First find out which rows need to be resized
                'If they are, resize them to the rowheight
                'which is the field in the hidden rowheight column.

                rsDataGridProperties.Filter = "DataGridName = '" & DataGrid.Name & "' and ColumnType = 'Image'"
                Do While rsDataGridProperties.EOF = False

                    If rsDataGridProperties.Fields("Visible").Value = True Then
                        If DataGrid.Columns.Contains("DataGridHeight") Then
                            For Each row As DataGridViewRow In DataGrid.Rows
                                row.Height = row.Cells("DataGridHeight").Value
                            Next

                        End If
                        Exit Do
                    End If
                    rsDataGridProperties.MoveNext()
                Loop
                rsDataGridProperties.Filter = adFilterNone


            Case Else
                ' An unrecognised RowHeightMethod shows a message box and leaves the heights as
                ' they were created.
                MsgBox("JIT ERROR")

        End Select

        intCount = 0

        ' Selection is always cleared; when ClearSelection is True, nothing is selected again.
        DataGrid.ClearSelection()
        If ClearSelection = True Then
            Exit Sub
        End If

        If DataGrid.RowCount > 0 Then


            ' Linear search: intCount counts the records passed before the one whose ID equals
            ' ItemId, and is then used as the row index. Row i is therefore taken to match the
            ' filtered recordset's i-th record. A missing ID selects row 0.
            If ItemId > 0 Then
                'Select the row with the intItemID

                If rsDataGrid.RecordCount > 0 Then
                    rsDataGrid.MoveFirst()
                End If
                Do While rsDataGrid.EOF = False
                    If rsDataGrid.Fields("ID").Value = ItemId Then
                        blnFound = True
                        Exit Do
                    Else
                        rsDataGrid.MoveNext()
                        intCount = intCount + 1
                    End If
                Loop

                If blnFound = True Then
                    DataGrid.Rows(intCount).Selected = True
                    ' arrFilterField(0) names the cell to select, so the first filter field must
                    ' also be a column of the grid.
                    DataGrid.Rows(intCount).Cells(arrFilterField(0)).Selected = True
                Else
                    DataGrid.Rows(0).Selected = True
                    DataGrid.Rows(0).Cells(arrFilterField(0)).Selected = True
                End If

            Else
                'Highlight first row.
                If DataGrid.RowCount > 0 Then
                    DataGrid.Rows(0).Selected() = True
                    DataGrid.Rows(0).Cells(arrFilterField(0)).Selected() = True
                End If
            End If

        End If
    End Sub

#End Region

#Region "Change Column Width"

    ''' <summary>
    ''' Saves the current width of one column into its properties row, found by grid and column
    ''' name. It returns at once while ResetPropertiesToDefault has blnDataGridReset set, so widths
    ''' assigned during the reset are not written here.
    ''' </summary>
    Public Sub ChangeColumnWidth(ByVal DataGrid As DataGridView, ByVal DataGridName As String, ByVal ColumnName As String)

        Try
            If blnDataGridReset = True Then Exit Sub
            rsDataGridProperties.Filter = "DataGridName = '" & DataGridName & "' and ColumnName = '" & ColumnName & "'"
            rsDataGridProperties.Fields("ColumnWidth").Value = DataGrid.Columns(ColumnName).Width
            rsDataGridProperties.Filter = adFilterNone
            rsDataGridProperties.Update()
        Catch ex As Exception
            ErrorProcess(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Writes each column's DisplayIndex back as ColumnNumber for every properties row of the grid.
    ''' Append rows take the index of their AlternateField column, so they keep sorting next to it,
    ''' with ColumnSubNumber ordering the two. Returns True only when the loop and Update complete;
    ''' during a reset or after an error it returns False.
    ''' </summary>
    Public Function ChangeColumnOrder(ByVal DataGrid As DataGridView, ByVal DataGridName As String) As Boolean

        Dim blnSuccess As Boolean = False

        Try
            If blnDataGridReset = True Then Exit Function

            rsDataGridProperties.Filter = "DataGridName = '" & DataGridName & "'"

            Do While rsDataGridProperties.EOF = False
                If rsDataGridProperties.Fields("ColumnType").Value <> "Append" Then
                    rsDataGridProperties.Fields("ColumnNumber").Value = DataGrid.Columns.Item(rsDataGridProperties.Fields("ColumnName").Value).DisplayIndex
                Else
                    rsDataGridProperties.Fields("ColumnNumber").Value = DataGrid.Columns.Item(rsDataGridProperties.Fields("AlternateField").Value).DisplayIndex
                End If
                rsDataGridProperties.MoveNext()
            Loop
            rsDataGridProperties.Filter = adFilterNone
            rsDataGridProperties.Update()
            blnSuccess = True

        Catch ex As Exception
            ErrorProcess(ex)

        End Try

        Return blnSuccess

    End Function
#End Region

#Region "Build Context Menu Code"
    ''' <summary>
    ''' Rebuilds the menu with one checkable item per properties row that has ContextMenuDisplay set
    ''' (Append rows excluded), followed by a separator and a Reset Defaults item. Item names are
    ''' the column names, which GenericContextMenuClick uses to find both the column and its
    ''' properties row.
    ''' </summary>
    Public Sub PopulateContextMenuStrip(ByVal DataGridName As String, _
    ByVal ContextMenu As ContextMenuStrip)

        Try
            Dim QuickSort As ToolStripMenuItem
            Dim Seperator As ToolStripSeparator

            ContextMenu.Text = DataGridName
            ContextMenu.ShowCheckMargin = True
            ContextMenu.ShowImageMargin = False

            ' Clearing first means repeated calls do not duplicate items.
            ContextMenu.Items.Clear()

            rsDataGridProperties.Filter = "DataGridName = '" & DataGridName & "'"

            Do While rsDataGridProperties.EOF = False
                If rsDataGridProperties.Fields("ContextMenuDisplay").Value = True And rsDataGridProperties.Fields("ColumnType").Value <> "Append" Then
                    'hide or unhide columns in the detailed view datagrid and populate the tick list correct.
                    QuickSort = New ToolStripMenuItem
                    QuickSort.Name = rsDataGridProperties.Fields("ColumnName").Value

                    QuickSort.CheckOnClick = True
                    QuickSort.Text = rsDataGridProperties.Fields("HeaderText").Value
                    ' True is -1 in VB, so multiplying by -1 gives 1 (CheckState.Checked) for True
                    ' and 0 (Unchecked) for False. The same step turns ContextMenuEnabled into a
                    ' nonzero or zero value for Enabled.
                    QuickSort.CheckState = rsDataGridProperties.Fields("Visible").Value * -1
                    QuickSort.Enabled = rsDataGridProperties.Fields("ContextMenuEnabled").Value * -1
                    ContextMenu.Items.Add(QuickSort)
                End If

                rsDataGridProperties.MoveNext()
            Loop

            Seperator = New ToolStripSeparator
            Seperator.Name = "Seperator"

            ContextMenu.Items.Add(Seperator)

            QuickSort = New ToolStripMenuItem
            ' GenericContextMenuClick recognises this item by this exact name.
            QuickSort.Name = "Reset Defaults"

            QuickSort.CheckOnClick = False
            QuickSort.Text = "Reset Defaults"
            QuickSort.Enabled = True
            ContextMenu.Items.Add(QuickSort)

            rsDataGridProperties.Filter = adFilterNone

        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Handles a click on a menu built by PopulateContextMenuStrip. Reset Defaults restores the
    ''' saved defaults, and any other item toggles its column's visibility in both the grid and the
    ''' properties row.
    ''' </summary>
    Public Sub GenericContextMenuClick(ByVal Datagrid As DataGridView, _
    ByVal DataGridName As String, ByVal BuildContextMenu As Boolean, ByVal sender As Object, _
    ByVal e As ToolStripItemClickedEventArgs)
        Try
            Dim blnReturnValue As Boolean = False
            Dim QuickSort As ToolStripMenuItem

            ' The filter selects the properties row whose ColumnName matches the clicked item's
            ' name. A click on the separator fails the cast to ToolStripMenuItem and goes to
            ' ErrorProcess.
            rsDataGridProperties.Filter = "DataGridName = '" & Trim(DataGridName) & "' and ColumnName = '" & Trim(e.ClickedItem.Name) & "'"
            QuickSort = CType(e.ClickedItem, ToolStripMenuItem)

            If QuickSort.Name = "Reset Defaults" Then
                ' After the reset, the menu is rebuilt only when asked, with sender taken as the
                ' ContextMenuStrip. Row heights are then restored from each row's DataGridHeight
                ' cell if the grid has that column.
                Call ResetPropertiesToDefault(Datagrid, DataGridName)
                If BuildContextMenu = True Then
                    Call PopulateContextMenuStrip(DataGridName, CType(sender, ContextMenuStrip))
                End If

                If Datagrid.Columns.Contains("DataGridHeight") Then
                    For Each row As DataGridViewRow In Datagrid.Rows
                        row.Height = row.Cells("DataGridHeight").Value
                    Next
                End If

            Else
                'Hide the column, unless all columns will be hidden.
                If QuickSort.CheckState = CheckState.Checked Then
                    ' Checked matches the Visible value the menu was built with, so a checked item
                    ' means the column is showing and this click hides it. Hiding an Image column
                    ' drops every row to 17 pixels; showing it again restores heights from
                    ' DataGridHeight.
                    rsDataGridProperties.Fields("Visible").Value = False
                    Datagrid.Columns(e.ClickedItem.Name).Visible = False
                    If Datagrid.Columns.Contains("DataGridHeight") Then
                        If rsDataGridProperties.Fields("ColumnType").Value = "Image" Then
                            For Each row As DataGridViewRow In Datagrid.Rows
                                row.Height = 17
                            Next
                        End If
                    End If

                Else
                    rsDataGridProperties.Fields("Visible").Value = True
                    Datagrid.Columns(e.ClickedItem.Name).Visible = True
                    If Datagrid.Columns.Contains("DataGridHeight") Then
                        If rsDataGridProperties.Fields("ColumnType").Value = "Image" Then
                            For Each row As DataGridViewRow In Datagrid.Rows
                                row.Height = row.Cells("DataGridHeight").Value
                            Next
                        End If
                    End If
                End If

                ' Update saves the Visible change for the filtered row; the reset branch does not
                ' reach this call.
                rsDataGridProperties.Update()

            End If

            rsDataGridProperties.Filter = adFilterNone


        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Copies DefaultColumnNumber, DefaultColumnWidth and DefaultVisible into the working fields of
    ''' every properties row of the grid and applies them to the matching columns. blnDataGridReset
    ''' stays True meanwhile and is cleared on both the normal and the error path, so
    ''' ChangeColumnWidth and ChangeColumnOrder return early while the reset runs.
    ''' </summary>
    Public Sub ResetPropertiesToDefault(ByVal Datagrid As DataGridView, ByVal DataGridName As String)

        Try
            blnDataGridReset = True

            Dim DataGridColumn As New DataGridViewColumn

            rsDataGridProperties.Filter = "DataGridName = '" & DataGridName & "'"
            ' Rows are walked in ColumnNumber order, so display indexes are assigned from left to
            ' right.
            rsDataGridProperties.Sort = "ColumnNumber , ColumnSubNumber"

            Do While rsDataGridProperties.EOF = False
                rsDataGridProperties.Fields("ColumnNumber").Value = rsDataGridProperties.Fields("DefaultColumnNumber").Value
                rsDataGridProperties.Fields("ColumnWidth").Value = rsDataGridProperties.Fields("DefaultColumnWidth").Value
                rsDataGridProperties.Fields("Visible").Value = rsDataGridProperties.Fields("DefaultVisible").Value

                If rsDataGridProperties.Fields("ColumnType").Value <> "Append" Then

                    ' A width or column number of 0 is not applied, so such a column keeps its
                    ' current width or position. Append rows have no column and only get their
                    ' fields reset.
                    If rsDataGridProperties.Fields("ColumnWidth").Value > 0 Then Datagrid.Columns.Item(rsDataGridProperties.Fields("ColumnName").Value).Width = rsDataGridProperties.Fields("DefaultColumnWidth").Value

                    Datagrid.Columns.Item(rsDataGridProperties.Fields("ColumnName").Value).Visible = rsDataGridProperties.Fields("DefaultVisible").Value

                    If rsDataGridProperties.Fields("ColumnNumber").Value > 0 Then Datagrid.Columns.Item(rsDataGridProperties.Fields("ColumnName").Value).displayindex = rsDataGridProperties.Fields("DefaultColumnNumber").Value

                End If

                rsDataGridProperties.MoveNext()
            Loop

            rsDataGridProperties.Filter = adFilterNone

            blnDataGridReset = False

        Catch ex As Exception
            blnDataGridReset = False
            ErrorProcess(ex)

        End Try
    End Sub
#End Region

#Region "Paint Datagridview row"
    ''' <summary>
    ''' For use from a RowPrePaint handler. Clearing the Focus flag from PaintParts stops the grid
    ''' drawing the focus rectangle, while all other parts paint as usual.
    ''' </summary>
    Public Sub PaintRowWithoutFocusRectangle(ByVal Datagrid As DataGridView, e As DataGridViewRowPrePaintEventArgs)


        Try
            e.PaintParts = (e.PaintParts And Not DataGridViewPaintParts.Focus)

        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub

    Public Sub PaintRowWithoutFocusRectangleAndSelectionBackground(ByVal Datagrid As DataGridView, e As DataGridViewRowPrePaintEventArgs)


        Try
            ' Also clears SelectionBackground, so selected rows keep their normal background.
            e.PaintParts = (e.PaintParts And Not DataGridViewPaintParts.Focus) And Not DataGridViewPaintParts.SelectionBackground
        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub
#End Region

#Region "DataGrid Sorting Functions"

    ''' <summary>
    ''' Sorts the recordset by the SortField stored for the clicked column and sets the header
    ''' glyph, toggling on repeated clicks. With SortField "Name asc", the first click sets "Name
    ''' asc" (Ascending). The next finds it already in use and sets "Name desc" (Descending). A
    ''' third differs from the stored text and goes back to "Name asc". With no properties row, the
    ''' recordset is unchanged and SortOrder.None is returned.
    ''' </summary>
    Public Function GenericColumnSorting(ByRef rsDataGrid As ADODB.Recordset, _
    ByVal DataGridView As DataGridView, _
    ByVal DataGridName As String, _
    ByRef SelectedColumn As DataGridViewColumn) As SortOrder

        Try
            Dim SortOrderTemp As SortOrder
            ' Every glyph is cleared first so only the clicked column shows one.
            RemoveSortingGlyphs(DataGridView)

            rsDataGridProperties.Filter = "DataGridName = '" & DataGridName & "' and ColumnName = '" & SelectedColumn.Name & "'"

            If rsDataGridProperties.RecordCount > 0 Then
                If InStr(rsDataGridProperties.Fields("SortField").Value, "asc") Then
                    If rsDataGrid.Sort <> rsDataGridProperties.Fields("SortField").Value Then
                        rsDataGrid.Sort = rsDataGridProperties.Fields("SortField").Value
                        SelectedColumn.HeaderCell.SortGlyphDirection = SortOrder.Ascending
                        SortOrderTemp = SortOrder.Ascending

                    Else
                        ' Replace changes every "asc" in the stored text, not only the trailing
                        ' one.
                        rsDataGrid.Sort = Replace(rsDataGridProperties.Fields("SortField").Value, "asc", "desc")
                        SelectedColumn.HeaderCell.SortGlyphDirection = SortOrder.Descending
                        SortOrderTemp = SortOrder.Descending
                    End If
                Else
                    ' A stored field without "asc" starts Descending and toggles to "asc" on the
                    ' next click.
                    If rsDataGrid.Sort <> rsDataGridProperties.Fields("SortField").Value Then
                        rsDataGrid.Sort = rsDataGridProperties.Fields("SortField").Value
                        SelectedColumn.HeaderCell.SortGlyphDirection = SortOrder.Descending
                        SortOrderTemp = SortOrder.Descending
                    Else
                        rsDataGrid.Sort = Replace(rsDataGridProperties.Fields("SortField").Value, "desc", "asc")
                        SelectedColumn.HeaderCell.SortGlyphDirection = SortOrder.Ascending
                        SortOrderTemp = SortOrder.Ascending
                    End If
                End If
            End If

            rsDataGridProperties.Filter = adFilterNone

            Return SortOrderTemp

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function

    Public Sub RemoveSortingGlyphs(ByRef DataGridView As DataGridView)


        Try
            For Each col As DataGridViewColumn In DataGridView.Columns
                col.HeaderCell.SortGlyphDirection = SortOrder.None
            Next
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#End Region

#Region "Generic Reselect row after sort/update data etc..."
    ''' <summary>
    ''' When Ctrl is held, the grid has rows and nothing is selected, selects again the row at the
    ''' shared index intCtrlSelectedRow.
    ''' </summary>
    Public Sub ReselectDataGridRow(ByVal dgv As DataGridView)

        Try
            If dgv.RowCount > 0 Then
                If My.Computer.Keyboard.CtrlKeyDown Then
                    If dgv.SelectedRows.Count = 0 Then
                        dgv.Rows(intCtrlSelectedRow).Selected = True
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

#End Region

#Region "Move Datagridview row up or down in a datagrid."

    ''' <summary>
    ''' Swaps the current row with the one above by exchanging cell values and heights, not row
    ''' objects, then selects the upper row. Because only values move, CurrentRow.Index - 1 names
    ''' the same upper row throughout. The current row must not be the first. Values travel through
    ''' a String array, so cells get back their string form.
    ''' </summary>
    Public Sub DataGridRowMoveUp(ByVal dgv As DataGridView, ByVal CellToSelect As String, ByVal cmbRoleName As String)
        Try
            Dim celSelectedCell As DataGridViewCell
            Dim intCount As Short
            Dim intRowHeight As Integer
            intCount = 0
            intRowHeight = 0
            ' Sized from row 0's cell count, since every row of a grid has the same number of
            ' cells.
            Dim aryTemp(0 To dgv.Rows(0).Cells.Count - 1) As String

            For Each celSelectedCell In dgv.Rows(dgv.CurrentRow.Index).Cells
                aryTemp(intCount) = celSelectedCell.Value
                intCount = intCount + 1
            Next

            intRowHeight = dgv.Rows(dgv.CurrentRow.Index).Height

            For Each celSelectedCell In dgv.Rows(dgv.CurrentRow.Index).Cells
                celSelectedCell.Value = dgv.Rows(dgv.CurrentRow.Index - 1).Cells(celSelectedCell.ColumnIndex).Value
            Next

            dgv.Rows(dgv.CurrentRow.Index).Height = dgv.Rows(dgv.CurrentRow.Index - 1).Height

            intCount = 0
            For Each celSelectedCell In dgv.Rows(dgv.CurrentRow.Index - 1).Cells
                celSelectedCell.Value = aryTemp(intCount)
                intCount = intCount + 1
            Next

            dgv.Rows(dgv.CurrentRow.Index - 1).Height = intRowHeight

            ' Role combo boxes on the grid's parent, named by prefix plus row index, are swapped
            ' too so that each role follows its row. Composer roles are always swapped; artist
            ' roles only when the current index is above 1.
            If Len(cmbRoleName) > 0 Then

                Select Case cmbRoleName
                    Case "cmbComposerRole"
                        Dim cmbComposerRole As New ComboBox
                        Dim cmbComposerRoleSwap As New ComboBox
                        Dim intComboBoxRoleTemp As Integer = 0

                        cmbComposerRole = dgv.Parent.Controls("cmbComposerRole" & (dgv.CurrentRow.Index))
                        cmbComposerRoleSwap = dgv.Parent.Controls("cmbComposerRole" & (dgv.CurrentRow.Index - 1))

                        intComboBoxRoleTemp = cmbComposerRole.SelectedIndex
                        cmbComposerRole.SelectedIndex = cmbComposerRoleSwap.SelectedIndex
                        cmbComposerRoleSwap.SelectedIndex = intComboBoxRoleTemp

                    Case "cmbArtistRole"
                        If dgv.CurrentRow.Index > 1 Then
                            Dim cmbArtistRole As New ComboBox
                            Dim cmbArtistRoleSwap As New ComboBox
                            Dim intComboBoxRoleTemp As Integer = 0

                            cmbArtistRole = dgv.Parent.Controls("cmbArtistRole" & (dgv.CurrentRow.Index))
                            cmbArtistRoleSwap = dgv.Parent.Controls("cmbArtistRole" & (dgv.CurrentRow.Index - 1))

                            intComboBoxRoleTemp = cmbArtistRole.SelectedIndex
                            cmbArtistRole.SelectedIndex = cmbArtistRoleSwap.SelectedIndex
                            cmbArtistRoleSwap.SelectedIndex = intComboBoxRoleTemp
                        End If
                End Select

            End If

            ' The moved values now sit in the upper row, so that row and its CellToSelect cell are
            ' selected.
            dgv.Rows(dgv.CurrentRow.Index - 1).Selected = True
            dgv.Rows(dgv.CurrentRow.Index - 1).Cells(CellToSelect).Selected = True

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Mirror of DataGridRowMoveUp for the row below, so the current row must not be the last.
    ''' Artist role boxes are swapped only when the current index is above 0.
    ''' </summary>
    Public Sub DataGridRowMoveDown(ByVal dgv As DataGridView, ByVal CellToSelect As String, ByVal cmbRoleName As String)
        Try
            Dim celSelectedCell As DataGridViewCell
            Dim intCount As Short
            Dim intRowHeight As Integer
            intCount = 0
            intRowHeight = 0
            Dim aryTemp(0 To dgv.Rows(0).Cells.Count - 1) As String

            For Each celSelectedCell In dgv.Rows(dgv.CurrentRow.Index).Cells
                aryTemp(intCount) = celSelectedCell.Value
                intCount = intCount + 1
            Next

            intRowHeight = dgv.Rows(dgv.CurrentRow.Index).Height

            For Each celSelectedCell In dgv.Rows(dgv.CurrentRow.Index).Cells
                celSelectedCell.Value = dgv.Rows(dgv.CurrentRow.Index + 1).Cells(celSelectedCell.ColumnIndex).Value
            Next

            dgv.Rows(dgv.CurrentRow.Index).Height = dgv.Rows(dgv.CurrentRow.Index + 1).Height

            intCount = 0
            For Each celSelectedCell In dgv.Rows(dgv.CurrentRow.Index + 1).Cells
                celSelectedCell.Value = aryTemp(intCount)
                intCount = intCount + 1
            Next

            dgv.Rows(dgv.CurrentRow.Index + 1).Height = intRowHeight

            If Len(cmbRoleName) > 0 Then

                Select Case cmbRoleName
                    Case "cmbComposerRole"
                        Dim cmbComposerRole As New ComboBox
                        Dim cmbComposerRoleSwap As New ComboBox
                        Dim intComboBoxRoleTemp As Integer = 0

                        cmbComposerRole = dgv.Parent.Controls("cmbComposerRole" & (dgv.CurrentRow.Index))
                        cmbComposerRoleSwap = dgv.Parent.Controls("cmbComposerRole" & (dgv.CurrentRow.Index + 1))

                        intComboBoxRoleTemp = cmbComposerRole.SelectedIndex
                        cmbComposerRole.SelectedIndex = cmbComposerRoleSwap.SelectedIndex
                        cmbComposerRoleSwap.SelectedIndex = intComboBoxRoleTemp

                    Case "cmbArtistRole"
                        If dgv.CurrentRow.Index > 0 Then
                            Dim cmbArtistRole As New ComboBox
                            Dim cmbArtistRoleSwap As New ComboBox
                            Dim intComboBoxRoleTemp As Integer = 0

                            cmbArtistRole = dgv.Parent.Controls("cmbArtistRole" & (dgv.CurrentRow.Index))
                            cmbArtistRoleSwap = dgv.Parent.Controls("cmbArtistRole" & (dgv.CurrentRow.Index + 1))

                            intComboBoxRoleTemp = cmbArtistRole.SelectedIndex
                            cmbArtistRole.SelectedIndex = cmbArtistRoleSwap.SelectedIndex
                            cmbArtistRoleSwap.SelectedIndex = intComboBoxRoleTemp
                        End If
                End Select

            End If

            ' The moved values now sit in the lower row, which is selected along with its
            ' CellToSelect cell.
            dgv.Rows(dgv.CurrentRow.Index + 1).Selected = True
            dgv.Rows(dgv.CurrentRow.Index + 1).Cells(CellToSelect).Selected = True

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Sums the widths of visible columns as they are in the grid now. Visible widths of 100 and 50
    ''' with a hidden 80 give 150. Returns 0 on error or when there are no columns.
    ''' </summary>
    Public Function CalculateWidthOfDataGridColumns(ByVal DataGrid As DataGridView) As Integer
        Dim intCount As Integer = 0

        Try
            Dim intTotalWidth As Integer
            Dim colColumn As DataGridViewColumn
            colColumn = New DataGridViewColumn

            intTotalWidth = 0

            For Each colColumn In DataGrid.Columns
                If colColumn.Visible = True Then
                    intTotalWidth = intTotalWidth + colColumn.Width
                End If

            Next

            intCount = intTotalWidth

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

        Return intCount

    End Function


    ''' <summary>
    ''' Sums the saved ColumnWidth of the grid's properties rows marked Visible, so it reflects
    ''' stored settings rather than the live grid. Append rows that match the filter count too.
    ''' </summary>
    Public Function CalculateWidthOfDataGrid(ByVal DataGridName As String) As Integer

        Dim intTotalWidth As Integer = 0


        Try
            intTotalWidth = 0

            rsDataGridProperties.Filter = "DataGridName = '" & DataGridName & "' and Visible = true"

            Do While rsDataGridProperties.EOF = False
                intTotalWidth = intTotalWidth + rsDataGridProperties.Fields("ColumnWidth").Value
                rsDataGridProperties.MoveNext()
            Loop

            rsDataGridProperties.Filter = adFilterNone

            Return intTotalWidth
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

        Return intTotalWidth
    End Function

    ''' <summary>
    ''' The style .NET puts in DefaultCellStyle when it is set to Nothing (Mono keeps Nothing or an
    ''' empty style, and cells then paint with no font): window colours and the grid's own font.
    ''' </summary>
    Friend Function NewDefaultCellStyle(ByVal DataGrid As DataGridView) As DataGridViewCellStyle
        ' GenericFormatDatagrid assigns this before its colour-scheme block, which can then
        ' override the back, fore and selection-back colours on the returned style.
        Return New DataGridViewCellStyle With {.BackColor = SystemColors.Window, .ForeColor = DataGrid.ForeColor, .SelectionBackColor = SystemColors.Highlight,
            .SelectionForeColor = SystemColors.HighlightText, .Font = DataGrid.Font, .Alignment = DataGridViewContentAlignment.MiddleLeft, .WrapMode = DataGridViewTriState.False}
    End Function

End Module
