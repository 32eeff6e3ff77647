' Lays out and fills the album panel's read-only information grids, and handles the album
' splitter, links in the notes box and the album details grid's cell requests. FormatAlbumDataGrid
' builds a fixed grid of four rows and six columns, which PopulateAlbumDataGrid then fills by
' column name and row. FormatAlbumCheckBoxDataGrid empties a one-column grid and resets
' intNextAlbumCheckboxRow, and PopulateAlbumCheckBoxDataGrid advances that counter on each append.
' The splitter events share blnsptAlbumMoving and intSptAlbumPosition, so only a drag the user
' starts changes the saved position, and Resize puts that position back. The details grid reads
' each cell on request from rsAlbumDetails and retries once after a failure, using
' blnDataGridError.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Windows.Forms

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Variables"


    'When displaying data from album grid, don't want to show error messages.

#End Region

#Region "Album Controls"

    ''' <summary>
    ''' Must run before PopulateAlbumDataGrid, because it clears the grid and recreates the six
    ''' named columns and four rows that method writes to. The grid is disabled and has no
    ''' scrollbars, and its selection colours are set to the form background, so it works as a plain
    ''' display of text with no visible selection.
    ''' </summary>
    Private Sub FormatAlbumDataGrid()
        Dim intColWidth As Integer
        Dim cmCol1 As DataGridViewTextBoxColumn
        Dim cmCol2 As DataGridViewTextBoxColumn
        Dim cmCol3 As DataGridViewTextBoxColumn
        Dim cmCol4 As DataGridViewTextBoxColumn
        Dim cmCol5 As DataGridViewTextBoxColumn
        Dim cmCol6 As DataGridViewTextBoxColumn

        Try
            dgvAlbumData.Columns.Clear()
            dgvAlbumData.Rows.Clear()

            dgvAlbumData.AllowUserToAddRows = False
            dgvAlbumData.AllowUserToDeleteRows = False
            dgvAlbumData.AllowUserToResizeColumns = False
            dgvAlbumData.AllowUserToResizeRows = False
            dgvAlbumData.AllowUserToOrderColumns = False
            dgvAlbumData.MultiSelect = False
            dgvAlbumData.ReadOnly = True
            dgvAlbumData.RowHeadersVisible = False
            dgvAlbumData.ColumnHeadersVisible = False
            dgvAlbumData.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            dgvAlbumData.ColumnHeadersDefaultCellStyle.Font = fntNormalSize
            dgvAlbumData.DefaultCellStyle = NewDefaultCellStyle(dgvAlbumData)
            dgvAlbumData.RowsDefaultCellStyle = New DataGridViewCellStyle


            dgvAlbumData.RowTemplate.Height = 17
            dgvAlbumData.AllowUserToResizeColumns = False
            dgvAlbumData.AllowUserToOrderColumns = False
            dgvAlbumData.BorderStyle = BorderStyle.None

            dgvAlbumData.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            dgvAlbumData.StandardTab = True

            dgvAlbumData.ScrollBars = ScrollBars.None
            dgvAlbumData.Enabled = False
            dgvAlbumData.BackgroundColor = BackColor
            dgvAlbumData.DefaultCellStyle.BackColor = BackColor
            dgvAlbumData.RowsDefaultCellStyle.SelectionBackColor = BackColor
            dgvAlbumData.AlternatingRowsDefaultCellStyle.BackColor = BackColor

            ' With the colour scheme off, only the selection text colour is set. It takes
            ' lblTemp's fore colour so that selected text matches label text.
            If clsReferenceData.UseColourScheme = True Then
                dgvAlbumData.DefaultCellStyle.ForeColor = clrText
                dgvAlbumData.RowsDefaultCellStyle.SelectionForeColor = clrText
                dgvAlbumData.AlternatingRowsDefaultCellStyle.ForeColor = clrText
                dgvAlbumData.GridColor = clrControlBorder
            Else
                dgvAlbumData.RowsDefaultCellStyle.SelectionForeColor = lblTemp.ForeColor
            End If

            intColWidth = 0

            ' The three heading columns take 100 pixels each, 300 in total, and a further 14 are
            ' held back. The rest is split evenly over the three data columns. For example, a
            ' panel width of 620 gives (620-14-300)/3 = 102. Under Option Strict Off the Double
            ' result is converted to Integer.
            intColWidth = (sptAlbum.Panel1.ClientSize.Width - 14 - 300) / 3

            ' Columns alternate between a heading column of fixed width 100 and a data column of
            ' the shared width, giving three heading and value pairs on each row.
            cmCol1 = New DataGridViewTextBoxColumn
            cmCol1.Name = "AlbumDetailsHeading1"
            cmCol1.SortMode = DataGridViewColumnSortMode.NotSortable
            cmCol1.Width = 100
            dgvAlbumData.Columns.Add(cmCol1)

            cmCol2 = New DataGridViewTextBoxColumn
            cmCol2.Name = "AlbumDetailsData1"
            cmCol2.SortMode = DataGridViewColumnSortMode.NotSortable
            cmCol2.Width = intColWidth
            dgvAlbumData.Columns.Add(cmCol2)

            cmCol3 = New DataGridViewTextBoxColumn
            cmCol3.Name = "AlbumDetailsHeading2"
            cmCol3.SortMode = DataGridViewColumnSortMode.NotSortable
            cmCol3.Width = 100
            dgvAlbumData.Columns.Add(cmCol3)

            cmCol4 = New DataGridViewTextBoxColumn
            cmCol4.Name = "AlbumDetailsData2"
            cmCol4.SortMode = DataGridViewColumnSortMode.NotSortable
            cmCol4.Width = intColWidth
            dgvAlbumData.Columns.Add(cmCol4)

            cmCol5 = New DataGridViewTextBoxColumn
            cmCol5.Name = "AlbumDetailsHeading3"
            cmCol5.SortMode = DataGridViewColumnSortMode.NotSortable
            cmCol5.Width = 100
            dgvAlbumData.Columns.Add(cmCol5)

            cmCol6 = New DataGridViewTextBoxColumn
            cmCol6.Name = "AlbumDetailsData3"
            cmCol6.SortMode = DataGridViewColumnSortMode.NotSortable
            cmCol6.Width = intColWidth
            dgvAlbumData.Columns.Add(cmCol6)

            ' Exactly four rows exist, so callers of PopulateAlbumDataGrid must pass row indexes 0
            ' to 3.
            dgvAlbumData.RowCount = 4

            dgvAlbumData.Rows(0).Height = 17
            dgvAlbumData.Rows(1).Height = 17
            dgvAlbumData.Rows(2).Height = 17
            dgvAlbumData.Rows(3).Height = 17

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Writes one cell, found by column name and row index. An unknown column name or a row outside
    ''' the four built rows throws, the exception goes to ErrorProcess, and nothing is written.
    ''' </summary>
    Private Sub PopulateAlbumDataGrid(ColumnName As String, Rowno As Integer, CellData As String)
        Try
            dgvAlbumData.Rows(Rowno).Cells(ColumnName).Value = CellData

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Empties the checkbox grid down to one 73-pixel column with no rows. It also resets
    ''' intNextAlbumCheckboxRow to 0, so that later appends start again at the top.
    ''' </summary>
    Private Sub FormatAlbumCheckBoxDataGrid()
        Dim cmCol As DataGridViewTextBoxColumn

        Try
            dgvAlbumCheckboxData.Columns.Clear()
            dgvAlbumCheckboxData.Rows.Clear()

            dgvAlbumCheckboxData.AllowUserToAddRows = False
            dgvAlbumCheckboxData.AllowUserToDeleteRows = False
            dgvAlbumCheckboxData.AllowUserToResizeColumns = False
            dgvAlbumCheckboxData.AllowUserToResizeRows = False
            dgvAlbumCheckboxData.AllowUserToOrderColumns = False
            dgvAlbumCheckboxData.MultiSelect = False
            dgvAlbumCheckboxData.ReadOnly = True
            dgvAlbumCheckboxData.RowHeadersVisible = False
            dgvAlbumCheckboxData.ColumnHeadersVisible = False
            dgvAlbumCheckboxData.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            dgvAlbumCheckboxData.ColumnHeadersDefaultCellStyle.Font = fntNormalSize
            dgvAlbumCheckboxData.DefaultCellStyle = NewDefaultCellStyle(dgvAlbumCheckboxData)
            dgvAlbumCheckboxData.RowsDefaultCellStyle = New DataGridViewCellStyle

            dgvAlbumCheckboxData.RowTemplate.Height = 17
            dgvAlbumCheckboxData.AllowUserToResizeColumns = False
            dgvAlbumCheckboxData.AllowUserToOrderColumns = False
            dgvAlbumCheckboxData.BorderStyle = BorderStyle.None
            ' Unlike the album data grid, this grid draws no cell borders, so it sets no
            ' GridColor.
            dgvAlbumCheckboxData.CellBorderStyle = DataGridViewCellBorderStyle.None
            dgvAlbumCheckboxData.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            dgvAlbumCheckboxData.StandardTab = True
            dgvAlbumCheckboxData.ScrollBars = ScrollBars.None


            dgvAlbumCheckboxData.Enabled = False
            dgvAlbumCheckboxData.BackgroundColor = BackColor
            dgvAlbumCheckboxData.DefaultCellStyle.BackColor = BackColor
            dgvAlbumCheckboxData.RowsDefaultCellStyle.SelectionBackColor = BackColor
            dgvAlbumCheckboxData.AlternatingRowsDefaultCellStyle.BackColor = BackColor

            If clsReferenceData.UseColourScheme = True Then
                dgvAlbumCheckboxData.DefaultCellStyle.ForeColor = clrText
                dgvAlbumCheckboxData.RowsDefaultCellStyle.SelectionForeColor = clrText
                dgvAlbumCheckboxData.AlternatingRowsDefaultCellStyle.ForeColor = clrText
            Else
                dgvAlbumCheckboxData.RowsDefaultCellStyle.SelectionForeColor = lblTemp.ForeColor
            End If


            cmCol = New DataGridViewTextBoxColumn
            cmCol.Name = "CheckBoxDetails"
            cmCol.SortMode = DataGridViewColumnSortMode.NotSortable
            cmCol.Width = 73
            dgvAlbumCheckboxData.Columns.Add(cmCol)

            intNextAlbumCheckboxRow = 0

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Appends one line of text. It grows RowCount by one, sets the new row's height and writes to
    ''' that row, then advances the counter. For example, after two calls the counter is 2, so a
    ''' third call sets RowCount to 3 and writes row 2.
    ''' </summary>
    Private Sub PopulateAlbumCheckBoxDataGrid(ByVal CellData As String)
        Try
            ' Setting RowCount higher keeps the existing rows and adds rows at the end. This only
            ' lines up if the counter has matched the row count since the last format.
            dgvAlbumCheckboxData.RowCount = (intNextAlbumCheckboxRow + 1)

            dgvAlbumCheckboxData.Rows(intNextAlbumCheckboxRow).Height = 17

            dgvAlbumCheckboxData.Rows(intNextAlbumCheckboxRow).Cells("CheckBoxDetails").Value = CellData
            intNextAlbumCheckboxRow = intNextAlbumCheckboxRow + 1

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

#End Region

#Region "Album Events"

    ''' <summary>
    ''' Saves the splitter position only when a MouseDown on the splitter set the flag. Changes made
    ''' in code, such as the one in Resize, also raise this event but leave the saved position
    ''' alone. The flag is cleared in every case, so each save needs a new MouseDown. The layout is
    ''' redone only once the initial load has finished.
    ''' </summary>
    Private Sub sptAlbum_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles sptAlbum.SplitterMoved
        Try
            If blnsptAlbumMoving = True Then
                intSptAlbumPosition = sptAlbum.SplitterDistance
                If blnInitialLoad = False Then
                    SizeAndPositionControls()
                End If
            End If

            blnsptAlbumMoving = False

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub sptAlbum_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles sptAlbum.MouseDown
        Try
            blnsptAlbumMoving = True

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Puts the saved distance back whenever the splitter container is resized. Because the moving
    ''' flag is false at that point, the SplitterMoved event this raises does not overwrite the
    ''' saved value.
    ''' </summary>
    Private Sub sptAlbum_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles sptAlbum.Resize
        Try
            sptAlbum.SplitterDistance = intSptAlbumPosition

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub rtbAlbumNotes_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles rtbAlbumNotes.LinkClicked
        Try
            ' Passes the link text to the xdg-open command. If the process cannot be started, the
            ' failure goes to ErrorProcess.
            Diagnostics.Process.Start("xdg-open", e.LinkText)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Supplies each cell's value on request. Each call moves the recordset back to its first
    ''' record and then forward by the row index, so grid row n shows the nth record in the
    ''' recordset's current order.
    ''' </summary>
    Private Sub dgvAlbumDetails_CellValueNeeded(sender As System.Object, e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles dgvAlbumDetails.CellValueNeeded
        Dim imgPicture As Image
        Dim isAlbumImage As FileStream
        Dim isAlbumImageThumbnail As FileStream
        Dim imgAlbumImageThumbnail As Image
        Try
            'If clearing data, then don't need to find rows that are filling.
            If blnDataGridClear = True Then
                Exit Sub
            End If
            'If no recordset, then don't try and set any values.
            If rsAlbumDetails.State = ObjectStateEnum.adStateClosed Then
                Exit Sub
            End If
            'If no records, then don't try and set any values.
            If rsAlbumDetails.RecordCount = 0 Then
                Exit Sub
            End If

            rsAlbumDetails.MoveFirst()

            ' The retry after a failure also moves to the row, so it reads the same record.
            rsAlbumDetails.Move(e.RowIndex)

            'If a graphics column then may want to show image
            If sender.Columns(e.ColumnIndex).CellType.Name = "DataGridViewImageCell" Then
                If sender.Columns(e.ColumnIndex).Name = "PictureThumbnail" Then
                    If Len(rsAlbumDetails.Fields("PictureThumbnail").Value & "") > 0 AndAlso File.Exists(rsAlbumDetails.Fields("PictureThumbnail").Value) Then
                        isAlbumImageThumbnail = New FileStream(rsAlbumDetails.Fields("PictureThumbnail").Value, FileMode.Open, FileAccess.Read)
                        Try
                            Using imgLoaded As Image = Image.FromStream(isAlbumImageThumbnail)
                                imgAlbumImageThumbnail = New Bitmap(imgLoaded)
                            End Using
                        Finally
                            isAlbumImageThumbnail.Dispose()
                        End Try
                    ElseIf Len(rsAlbumDetails.Fields("Picture").Value & "") > 0 AndAlso File.Exists(rsAlbumDetails.Fields("Picture").Value) Then
                        imgPicture = Nothing
                        isAlbumImage = New FileStream(rsAlbumDetails.Fields("Picture").Value, FileMode.Open, FileAccess.Read)
                        Try
                            Using imgLoaded As Image = Image.FromStream(isAlbumImage)
                                imgAlbumImageThumbnail = New Bitmap(imgLoaded)
                            End Using
                        Finally
                            isAlbumImage.Dispose()
                        End Try
                    Else
                        imgAlbumImageThumbnail = Nothing
                    End If
                    e.Value = imgAlbumImageThumbnail

                ElseIf sender.Columns(e.ColumnIndex).Name = "Rating" Then
                    ' The rating image is looked up in the image list by the rating value as a
                    ' string key, so a rating of 3 uses the key "3".
                    e.Value = imgDefaultRatingImages.Images(rsAlbumDetails.Fields("Rating").Value.ToString)
                End If
            ElseIf sender.Columns(e.ColumnIndex).CellType.Name = "DataGridViewTextBoxCell" Then
                ' Columns tagged "Tick" show "a" when the field with the column's name is True,
                ' and an empty string for any other value.
                If sender.Columns(e.ColumnIndex).Tag = "Tick" Then
                    If rsAlbumDetails.Fields(sender.Columns(e.ColumnIndex).Name).Value = True Then
                        e.Value = "a"
                    Else
                        e.Value = ""
                    End If
                Else
                    ' Any other text column reads the field whose name equals the column's Name,
                    ' so column names must match the recordset's field names.
                    e.Value = rsAlbumDetails.Fields(sender.Columns(e.ColumnIndex).Name).Value
                End If
            End If
            ' The flag is cleared after every success, so the next cell that fails gets its own
            ' retry.
            blnDataGridError = False
        Catch ex As Exception
            ' A failure during the retry lands here with the flag set. The flag is then cleared
            ' and no value is given, so the next cell starts with no error pending.
            If blnDataGridError = True Then
                blnDataGridError = False
            Else
                blnDataGridError = True
                ' Runs the handler once more with the error flag set; a second failure leaves the cell
                ' empty.
                dgvAlbumDetails_CellValueNeeded(sender, e)
            End If
        End Try
    End Sub

#End Region

End Class
