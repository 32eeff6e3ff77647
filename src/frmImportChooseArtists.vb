' Shows a small dialog where the user picks one or more artists for the album of the current
' import record, then stores the chosen artist IDs in arrChosenID and closes. Load hides the form,
' lays out the controls, fills the grid from rsImportFilesArtists, puts a synthetic '<All>' row
' with ID -1 at the top and only then turns on virtual mode. From then on CellValueNeeded serves
' row 0 itself and maps grid row n to record n-1. RowEnter clears other selections when '<All>' is
' entered and deselects '<All>' when another row is entered. Import collects either every artist
' row or only the selected rows, while Cancel resets arrChosenID to a single default element.
Option Explicit On

Public Class frmImportChooseArtists

    ''' <summary>
    ''' Set when a cell read fails, so the cell is retried only once.
    ''' </summary>
    Dim blnDatagridError As Boolean = False
    ''' <summary>
    ''' One-slot filter pair for PopulateJITDataGrid: index 0 of arrFilter holds the value and index
    ''' 0 of arrFilterField holds the field it applies to.
    ''' </summary>
    Dim arrFilter(0) As String
    Dim arrFilterField(0) As String

    Private Sub frmImportImagesSelectArtist_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            Me.Visible = False   'Make the form invisible until it is positioned on the owner form 
            Icon = frmMain.Icon
            Cursor = Cursors.WaitCursor   'Load form with Hourglass

            Text = "Multiple Artists" 'Form Text Change

            FormatForm(Me)   'Format Font Size, Color etc on controls on Form

            ' Layout runs before PopulateControls, so the grid already has its final size when it
            ' is filled.
            SizeAndPositionControls()

            PopulateControls()

            SetTooltipText()

            'Position the form in the Center
            Me.CenterToParent()

            Cursor = Cursors.Default  ' Reset the Cursor
            Me.Visible = True

        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    Private Sub SizeAndPositionControls()
        Try

            ' Fixed pixel layout. The grid top is 15 + 42 + 7 = 64, the frame height is 64 + 133 +
            ' 7 = 204, and the buttons sit at 3 + 204 + 7 = 214.
            Me.Width = 219

            fraArtists.Width = 198
            fraArtists.Left = 7
            fraArtists.Top = 3

            lblDescription.Top = 15
            lblDescription.Left = 7
            lblDescription.Width = 184
            lblDescription.Height = 42

            dgvImportImagesArtists.Top = lblDescription.Top + lblDescription.Height + 7
            dgvImportImagesArtists.Width = 184
            dgvImportImagesArtists.Height = 133
            dgvImportImagesArtists.Left = 7

            fraArtists.Height = dgvImportImagesArtists.Top + dgvImportImagesArtists.Height + 7

            btnImport.Width = 57
            btnCancel.Width = 57

            btnCancel.Height = 24
            btnImport.Height = 24

            ' 134 is the width of the button pair: 57 + 20 gap + 57. With a form width of 219 this
            ' gives (219 - 134) / 2 = 42.5, which VB rounds to 42, so Cancel lands at 42 + 77 =
            ' 119.
            btnImport.Left = (Me.Width - 134) / 2
            btnCancel.Left = btnImport.Left + 57 + 20

            btnImport.Top = fraArtists.Top + fraArtists.Height + 7
            btnCancel.Top = btnImport.Top

            ' The client content ends at 214 + 24 + 7 = 245, and the border and caption are added
            ' so that the outer height fits it.
            Me.Height = btnImport.Top + btnImport.Height + 7 + BorderSize + SystemInformation.CaptionHeight

        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    Private Sub SetTooltipText()
        Try
            ttp.SetToolTip(btnImport, "Import")
            ttp.SetToolTip(btnCancel, "Cancel")
        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    Private Sub PopulateControls()
        Try

            ' We are passed the ID of the Album we want
            ' to add this Artist too

            rsAlbum.Filter = "Id = " & rsImportFiles.Fields("Id").Value

            lblDescription.Text = "Select Artist(s) of album '" & rsAlbum.Fields("Name").Value & "'"

            GenericFormatDatagrid(dgvImportImagesArtists, dgvImportImagesArtists.Name, Nothing, False, False, False, True, False, True, True)
            dgvImportImagesArtists.MultiSelect = True

            ' Set up a Data Array to use to filter on and what fields
            arrFilter(0) = ""  'Dont filter
            arrFilterField(0) = "Name"

            ' The grid is filled while still bound to the recordset, so the '<All>' row inserted
            ' next sits above every artist row.
            PopulateJITDataGrid(rsImportFilesArtists, dgvImportImagesArtists, dgvImportImagesArtists.Name, "NormalHeight", arrFilter, arrFilterField, 0, False)

            ' Row 0 carries ID -1 and the text '<All>'. Both btnImport_Click and dgv_RowEnter rely
            ' on it staying at index 0.
            dgvImportImagesArtists.Rows.Insert(0, "-1", "<All>")
            dgvImportImagesArtists.ClearSelection()
            dgvImportImagesArtists.Rows(0).Selected = True
            dgvImportImagesArtists.Rows(0).Cells(1).Selected = True

            ' Clears any filter left on rsDataGridProperties so later readers of it see all its
            ' records.
            rsDataGridProperties.Filter = ADODB.FilterGroupEnum.adFilterNone

            ' Virtual mode is switched on last. Displayed values then come from
            ' dgv_CellValueNeeded, which must account for the extra top row.
            dgvImportImagesArtists.VirtualMode = True

        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    Private Sub dgv_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles dgvImportImagesArtists.CellValueNeeded
        'since these are displayed then we need to provide the string input and we need to do it from the result recordset
        Try

            ' Row 0 has no backing record, so its two cells are answered directly without touching
            ' the recordset.
            If e.RowIndex = 0 Then
                If e.ColumnIndex = 0 Then
                    e.Value = "-1"
                Else
                    e.Value = "<All>"
                End If
                Exit Sub
            End If

            ' With no records, or while blnDataGridClear is set, the cell is left empty instead of
            ' moving the cursor.
            If (rsImportFilesArtists.RecordCount = 0) Or blnDataGridClear Then
                Exit Sub
            Else
                rsImportFilesArtists.MoveFirst()
            End If

            ' The offset of one skips the '<All>' row. For example, grid row 3 gives MoveFirst
            ' then Move(2), which lands on the third record.
            rsImportFilesArtists.Move(e.RowIndex - 1)

            ' The column names of the grid are the field names of the recordset
            e.Value = rsImportFilesArtists.Fields(sender.Columns(e.ColumnIndex).Name).Value
            blnDatagridError = False
        Catch excError As Exception
            ' A failed read is retried once more from the same row with this flag set; if that
            ' fails too, the flag is cleared and the cell is left empty.
            If blnDatagridError Then
                blnDatagridError = False
            Else
                blnDatagridError = True
                dgv_CellValueNeeded(sender, e)
            End If
        End Try
    End Sub

    Private Sub dgvSelectArtist_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dgvImportImagesArtists.MouseClick
        Try
            ReselectDataGridRow(sender)
        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    Private Sub dgvSelectArtist_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvImportImagesArtists.CellDoubleClick
        Try
            ReselectDataGridRow(sender)
        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    Private Sub dgvSelectArtist_ColumnHeaderMouseClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvImportImagesArtists.ColumnHeaderMouseClick
        Try
            If e.Button = MouseButtons.Left Then
                If dgvImportImagesArtists.Columns(e.ColumnIndex).SortMode = DataGridViewColumnSortMode.Programmatic Then
                    ' The recordset is re-sorted on the clicked column, and then the grid is
                    ' refilled from it with the same no-filter settings used at load.
                    GenericColumnSorting(rsImportFilesArtists, sender, dgvImportImagesArtists.Name, sender.columns(e.ColumnIndex))
                    arrFilter(0) = ""  'Dont filter
                    arrFilterField(0) = "Name"

                    PopulateJITDataGrid(rsImportFilesArtists, sender, dgvImportImagesArtists.Name, "NormalHeight", arrFilter, arrFilterField, 0, False)
                    dgvImportImagesArtists.Rows.Add()

                    If dgvImportImagesArtists.RowCount > 0 Then
                        dgvImportImagesArtists.Rows(0).Selected = True
                        ' After the refill, the selection goes to row 0 in the clicked column so
                        ' the user stays in that column.
                        dgvImportImagesArtists.Rows(0).Cells(e.ColumnIndex).Selected = True
                    End If
                End If
            End If
        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    Private Sub dgvSelectArtist_CellMouseDown(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvImportImagesArtists.CellMouseDown
        Try
            If sender.rowcount > 0 Then
                If sender.SelectedRows.count > 0 Then
                    ' Records which row was selected when the mouse went down, before the click
                    ' handlers call ReselectDataGridRow.
                    intCtrlSelectedRow = sender.SelectedRows(0).Index
                End If
            End If
        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    Private Sub dgvSelectArtist_RowPrePaint(sender As Object, e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) Handles dgvImportImagesArtists.RowPrePaint
        Try
            PaintRowWithoutFocusRectangle(sender, e)
        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    Private Sub dgv_RowEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvImportImagesArtists.RowEnter
        Try
            ' The second cell is tested for the '<All>' text instead of checking the row index.
            If sender.rows(e.RowIndex).cells(1).value = "<All>" Then
                sender.ClearSelection()
                sender.rows(0).selected = True
                sender.rows(0).cells(1).selected = True
            Else
                ' Picking any specific artist drops '<All>', so the two kinds of choice are not
                ' kept together.
                sender.rows(0).selected = False
            End If
        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    Private Sub btnImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Try

            Dim intCounter As Integer = 0

            ' When '<All>' is selected, every artist row is taken regardless of the other
            ' selections. With RowCount 4 (the '<All>' row plus 3 artists), ReDim(2) makes 3
            ' slots, filled from rows 1 to 3.
            If dgvImportImagesArtists.Rows(0).Selected Then
                ReDim arrChosenID(dgvImportImagesArtists.RowCount - 2)
                For intCounter = 1 To dgvImportImagesArtists.RowCount - 1
                    arrChosenID(intCounter - 1) = dgvImportImagesArtists.Rows(intCounter).Cells("ArtistID").Value
                Next
            Else
                ' Otherwise there is one slot per selected row, taken in SelectedRows order, which
                ' need not match the on-screen order.
                ReDim arrChosenID(dgvImportImagesArtists.SelectedRows.Count - 1)
                For intCounter = 0 To dgvImportImagesArtists.SelectedRows.Count - 1
                    arrChosenID(intCounter) = dgvImportImagesArtists.SelectedRows.Item(intCounter).Cells("ArtistID").Value
                Next
            End If

            Me.Close()

        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' ReDim without Preserve leaves a single element holding its default value.
            ReDim arrChosenID(0)
            Me.Close()
        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

End Class
