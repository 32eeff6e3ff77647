''' <summary>
''' Shows a read-only summary of the album held in clsSelectedAlbum: a name box, a picture, a fixed
''' four-row details grid, and one tab per disc, each holding a track grid with the disc's running
''' time in the tab caption. Load hides the form and lays out the controls. It then fills the
''' details grid from rsTemp before InitialTabControl reloads rsTemp with track data and builds the
''' tabs, so those two steps must stay in that order. The disc grids are created at run time and
''' named "dgvAlbumSummary" plus the disc ID, which is how the width, column-order and context-menu
''' handlers find every grid to keep them in step. Closing the form resets clsSelectedAlbum.
''' </summary>
Public Class frmAlbumSummary

    ''' <summary>
    ''' True only while the load sequence runs; the column width and display-index handlers return
    ''' at once while it is set, so settings are not copied between tabs while the grids are being
    ''' built.
    ''' </summary>
    Dim blnInitialLoad As Boolean = False
    ''' <summary>
    ''' Cleared while the display-index handler is pushing a column move to every disc grid, so the
    ''' moves it makes, which raise the same event on the other grids, return early instead of
    ''' propagating again.
    ''' </summary>
    Dim blnProcessDisplayIndexChanged As Boolean = True
    Dim blnDataGridUpdate As Boolean = False

    ''' <summary>
    ''' Runs after the form has closed by any route, including btnExit, so the selected album is
    ''' reset however the form is dismissed.
    ''' </summary>
    Private Sub frmAlbumSummary_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            ' clear selected album

            ResetAlbumClass(clsSelectedAlbum)

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The form stays hidden with a wait cursor until everything is built. Controls are sized first
    ''' because the details grid takes its column widths from fraAlbumSummary and its position from
    ''' pctAlbum, and PopulateFields reads rsTemp before InitialTabControl reloads it.
    ''' </summary>
    Private Sub frmAlbumSummary_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Visible = False
            Me.Cursor = Cursors.WaitCursor

            ' Set before any grid exists and cleared only after all tabs are built, so column
            ' events raised during setup are ignored.
            blnInitialLoad = True

            Me.Icon = frmMain.Icon
            Me.Text = "Album Summary"

            ' format form & context menus

            Call FormatForm(Me)
            Call FormatContextMenuStrip(cmsAlbumSummary)

            ' size form, populate fields and format grids

            Call SizeAndPositionControls()
            Call PopulateFields()
            Call InitialTabControl()

            ttp.SetToolTip(btnExit, "Exit")

            ' From here on, width and column-order changes in one disc grid are copied to the
            ' others.
            blnInitialLoad = False

            Me.CenterToParent()

            Me.Cursor = Cursors.Default
            Me.Visible = True

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

#Region "Display Subroutines"

    ''' <summary>
    ''' Sizes are in pixels and chained: the frame fills the client width less 7 each side, the
    ''' picture sits 7 below the name box, and the tab control fills the frame below the picture.
    ''' The client size removes twice BorderSize and the caption height from a 1024 by 736 outer
    ''' size.
    ''' </summary>
    Private Sub SizeAndPositionControls()
        Try
            Me.ClientSize = New Size(1024 - 2 * BorderSize, 736 - 2 * BorderSize - SystemInformation.CaptionHeight)
            Me.Left = frmMain.Left
            Me.Top = frmMain.Top

            fraAlbumSummary.Width = Me.ClientSize.Width - 14
            fraAlbumSummary.Left = 7
            fraAlbumSummary.Top = 3
            ' Derived from the outer form height, leaving room below the frame for the 24-pixel
            ' exit button and its margins.
            fraAlbumSummary.Height = Me.Height - fraAlbumSummary.Top - 21 - 24 - (SystemInformation.CaptionHeight)

            pctAlbum.Top = txtAlbumName.Top + txtAlbumName.Height + 7
            pctAlbum.Left = txtAlbumName.Left
            pctAlbum.Height = 82
            pctAlbum.Width = 82

            tabDiscs.Top = pctAlbum.Top + pctAlbum.Height + 7
            tabDiscs.Left = 7
            tabDiscs.Height = fraAlbumSummary.Height - 7 - tabDiscs.Top

            btnExit.Width = 57
            btnExit.Height = 24

            tabDiscs.Width = fraAlbumSummary.Width - 14

            btnExit.Left = (Me.Width - 57) / 2
            btnExit.Top = fraAlbumSummary.Top + fraAlbumSummary.Height + 7

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the name box, the picture and the four-row details grid from the album details record.
    ''' </summary>
    Private Sub PopulateFields()
        Dim blnNoImages As Boolean
        Try
            blnNoImages = False

            Call SelectAlbumDetailsForAlbum(rsTemp, clsSelectedAlbum.ID)

            txtAlbumName.Text = rsTemp.Fields("ArtistName").Value & " - " & rsTemp.Fields("Name").Value

            ' select appropriate image

            If Len(rsTemp.Fields("PictureThumbnail").Value) > 0 Then
                If System.IO.File.Exists(Trim(rsTemp.Fields("PictureThumbnail").Value)) Then
                    Call LoadPicture(rsTemp.Fields("PictureThumbnailDirectory").Value, rsTemp.Fields("PictureThumbnailFileName").Value, pctAlbum, "AlbumThumbnail", True, True, True, True)
                Else
                    blnNoImages = True
                End If
            Else
                blnNoImages = True
            End If

            If blnNoImages Then
                If System.IO.File.Exists(Trim(rsTemp.Fields("Picture").Value)) Then
                    Call LoadPicture(rsTemp.Fields("PictureDirectory").Value, rsTemp.Fields("PictureFileName").Value, pctAlbum, "Album", True, True, True, True)
                Else
                    Call LoadPicture(rsTemp.Fields("PictureThumbnailDirectory").Value, rsTemp.Fields("PictureThumbnailFileName").Value, pctAlbum, "AlbumThumbnail", True, True, True, True)
                End If
            End If

            ' Must run before any PopulateAlbumDataGrid call, because it creates the six named
            ' columns and the four rows those calls address.
            Call FormatAlbumDataGrid()

            ' The grid is laid out as three heading/value column pairs, each filled from row 0 to
            ' row 3.
            Call PopulateAlbumDataGrid("AlbumDetailsHeading1", 0, "Packaging")
            Call PopulateAlbumDataGrid("AlbumDetailsData1", 0, rsTemp.Fields("Packaging").Value)
            Call PopulateAlbumDataGrid("AlbumDetailsHeading1", 1, "Genre")
            Call PopulateAlbumDataGrid("AlbumDetailsData1", 1, rsTemp.Fields("Genre").Value)
            Call PopulateAlbumDataGrid("AlbumDetailsHeading1", 2, "Record Label")
            Call PopulateAlbumDataGrid("AlbumDetailsData1", 2, rsTemp.Fields("RecordLabel").Value)
            Call PopulateAlbumDataGrid("AlbumDetailsHeading1", 3, "Catalogue Number")
            Call PopulateAlbumDataGrid("AlbumDetailsData1", 3, rsTemp.Fields("CatalogueNumber").Value)

            Call PopulateAlbumDataGrid("AlbumDetailsHeading2", 0, "Country")
            Call PopulateAlbumDataGrid("AlbumDetailsData2", 0, rsTemp.Fields("Country").Value)
            Call PopulateAlbumDataGrid("AlbumDetailsHeading2", 1, "Barcode")
            Call PopulateAlbumDataGrid("AlbumDetailsData2", 1, rsTemp.Fields("Barcode").Value)
            Call PopulateAlbumDataGrid("AlbumDetailsHeading2", 2, "Release Year")
            Call PopulateAlbumDataGrid("AlbumDetailsData2", 2, rsTemp.Fields("ReleaseYear").Value)
            Call PopulateAlbumDataGrid("AlbumDetailsHeading2", 3, "Re-release Year")
            Call PopulateAlbumDataGrid("AlbumDetailsData2", 3, rsTemp.Fields("RereleaseYear").Value)

            Call PopulateAlbumDataGrid("AlbumDetailsHeading3", 0, "Merchant")
            Call PopulateAlbumDataGrid("AlbumDetailsData3", 0, rsTemp.Fields("Merchant").Value)
            Call PopulateAlbumDataGrid("AlbumDetailsHeading3", 1, "Purchase Date")
            Call PopulateAlbumDataGrid("AlbumDetailsData3", 1, rsTemp.Fields("PurchaseDate").Value)
            ' The price row shows whichever price is present. Purchase price is shown when current
            ' value is empty, including when both are empty. Current value is shown when purchase
            ' price is empty. When both are set, values A and B appear as "A / B".
            If Len(rsTemp.Fields("FormattedCurrentValue").Value) = 0 Then
                Call PopulateAlbumDataGrid("AlbumDetailsHeading3", 2, "Purchase Price")
                Call PopulateAlbumDataGrid("AlbumDetailsData3", 2, rsTemp.Fields("FormattedPurchasePrice").Value)
            ElseIf Len(rsTemp.Fields("FormattedPurchasePrice").Value) = 0 Then
                Call PopulateAlbumDataGrid("AlbumDetailsHeading3", 2, "Current Value")
                Call PopulateAlbumDataGrid("AlbumDetailsData3", 2, rsTemp.Fields("FormattedCurrentValue").Value)
            Else
                Call PopulateAlbumDataGrid("AlbumDetailsHeading3", 2, "Purchase / Current")
                Call PopulateAlbumDataGrid("AlbumDetailsData3", 2, rsTemp.Fields("FormattedPurchasePrice").Value & " / " & rsTemp.Fields("FormattedCurrentValue").Value)
            End If

            Call PopulateAlbumDataGrid("AlbumDetailsHeading3", 3, "Rating")

            ' The rating cell is replaced by an image cell whose picture is looked up in
            ' frmMain.imgDefaultRatingImages by the rating as a string key, so a rating of 3 uses
            ' the image keyed "3".
            Dim dgvImageCell As New DataGridViewImageCell
            dgvImageCell.Value = frmMain.imgDefaultRatingImages.Images(rsTemp.Fields("Rating").Value.ToString)
            dgvAlbumData.Rows(3).Cells("AlbumDetailsData3") = dgvImageCell

            ' Repositions the grid beside the picture and reapplies the value column widths.
            Call SizeAlbumGrid()

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a disabled, borderless grid with no headers or scroll bars in the form's background
    ''' colour, so it reads as a block of labels rather than an editable table.
    ''' </summary>
    Private Sub FormatAlbumDataGrid()
        Dim intOneThirdWidth As Integer
        Dim dtcText1 As DataGridViewTextBoxColumn
        Dim dtcText2 As DataGridViewTextBoxColumn
        Dim dtcText3 As DataGridViewTextBoxColumn
        Dim dtcText4 As DataGridViewTextBoxColumn
        Dim dtcText5 As DataGridViewTextBoxColumn
        Dim dtcText6 As DataGridViewTextBoxColumn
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
            dgvAlbumData.ScrollBars = Windows.Forms.ScrollBars.None
            dgvAlbumData.Enabled = False
            dgvAlbumData.BackgroundColor = Me.BackColor
            dgvAlbumData.DefaultCellStyle.BackColor = Me.BackColor
            dgvAlbumData.RowsDefaultCellStyle.SelectionBackColor = Me.BackColor
            dgvAlbumData.AlternatingRowsDefaultCellStyle.BackColor = Me.BackColor
            If clsReferenceData.UseColourScheme Then
                dgvAlbumData.DefaultCellStyle.ForeColor = clrText
                dgvAlbumData.RowsDefaultCellStyle.SelectionForeColor = clrText
                dgvAlbumData.AlternatingRowsDefaultCellStyle.ForeColor = clrText
                dgvAlbumData.GridColor = clrControlBorder
            Else
                dgvAlbumData.RowsDefaultCellStyle.SelectionForeColor = lblTemp.ForeColor
            End If

            ' The value columns share what is left of the frame after 21 pixels of margin, the
            ' three 100-pixel heading columns and the 82-pixel picture; e.g. a frame 1000 wide
            ' gives (1000 - 403) / 3 = 199 each.
            intOneThirdWidth = 0
            intOneThirdWidth = (fraAlbumSummary.Width - 21 - 300 - 82) / 3

            dtcText1 = New DataGridViewTextBoxColumn
            dtcText1.Name = "AlbumDetailsHeading1"
            dtcText1.SortMode = DataGridViewColumnSortMode.NotSortable
            dtcText1.Width = 100
            dgvAlbumData.Columns.Add(dtcText1)

            dtcText2 = New DataGridViewTextBoxColumn
            dtcText2.Name = "AlbumDetailsData1"
            dtcText2.SortMode = DataGridViewColumnSortMode.NotSortable
            dtcText2.Width = intOneThirdWidth
            dgvAlbumData.Columns.Add(dtcText2)

            dtcText3 = New DataGridViewTextBoxColumn
            dtcText3.Name = "AlbumDetailsHeading2"
            dtcText3.SortMode = DataGridViewColumnSortMode.NotSortable
            dtcText3.Width = 100
            dgvAlbumData.Columns.Add(dtcText3)

            dtcText4 = New DataGridViewTextBoxColumn
            dtcText4.Name = "AlbumDetailsData2"
            dtcText4.SortMode = DataGridViewColumnSortMode.NotSortable
            dtcText4.Width = intOneThirdWidth
            dgvAlbumData.Columns.Add(dtcText4)

            dtcText5 = New DataGridViewTextBoxColumn
            dtcText5.Name = "AlbumDetailsHeading3"
            dtcText5.SortMode = DataGridViewColumnSortMode.NotSortable
            dtcText5.Width = 100
            dgvAlbumData.Columns.Add(dtcText5)

            dtcText6 = New DataGridViewTextBoxColumn
            dtcText6.Name = "AlbumDetailsData3"
            dtcText6.SortMode = DataGridViewColumnSortMode.NotSortable
            dtcText6.Width = intOneThirdWidth
            dgvAlbumData.Columns.Add(dtcText6)

            ' PopulateFields writes rows 0 to 3 and replaces a cell in row 3, so it depends on
            ' exactly this row count.
            dgvAlbumData.RowCount = 4
            dgvAlbumData.Rows(0).Height = 17
            dgvAlbumData.Rows(1).Height = 17
            dgvAlbumData.Rows(2).Height = 17
            dgvAlbumData.Rows(3).Height = 17

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The grid is 70 high and centred against the 82-high picture, so it starts (82 - 70) / 2 = 6
    ''' pixels below the picture's top and sits 7 pixels to its right.
    ''' </summary>
    Private Sub SizeAlbumGrid()
        Dim intWidth As Integer
        Try
            dgvAlbumData.Width = fraAlbumSummary.Width - 21 + 2 - 82
            dgvAlbumData.Height = 70
            dgvAlbumData.Top = pctAlbum.Top + (pctAlbum.Height - dgvAlbumData.Height) / 2
            dgvAlbumData.Left = pctAlbum.Left + pctAlbum.Width + 7

            ' Columns 1, 3 and 5 are the value columns; the guard skips resizing when no columns
            ' exist, where indexing them would fail.
            If dgvAlbumData.ColumnCount > 0 Then

                intWidth = 0
                intWidth = (fraAlbumSummary.Width - 21 - 300 - 82) / 3

                dgvAlbumData.Columns(1).Width = intWidth
                dgvAlbumData.Columns(3).Width = intWidth
                dgvAlbumData.Columns(5).Width = intWidth
            End If

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Addresses the cell by row index and column name; a row or name that FormatAlbumDataGrid did
    ''' not create raises an error, which goes to ErrorProcess.
    ''' </summary>
    Private Sub PopulateAlbumDataGrid(ByVal ColumnName As String, ByVal Rowno As Integer, ByVal CellData As String)
        Try

            dgvAlbumData.Rows(Rowno).Cells(ColumnName).Value = CellData

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one tab per disc of the selected album, in disc Sequence order.
    ''' </summary>
    Private Sub InitialTabControl()
        Try
            ' Setting an ADO Filter moves to the first matching record, so the loop below starts
            ' at the album's first disc.
            rsDisc.Filter = "FK_AlbumID = " & clsSelectedAlbum.ID
            rsDisc.Sort = "Sequence"

            ' Replaces the album details that PopulateFields read with this album's track data;
            ' AddTab filters it per disc.
            Call SelectAlbumSummaryDetails(rsTemp, clsSelectedAlbum.ID)

            Do While Not rsDisc.EOF
                ' AddTab also reads the caption fields from rsDisc's current record, so MoveNext
                ' must stay after this call.
                Call AddTab(rsDisc.Fields("ID").Value, rsDisc.Fields("Name").Value, rsDisc.Fields("Sequence").Value, rsDisc.Fields("BonusDisc").Value)
                rsDisc.MoveNext()
            Loop

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Creates a tab and a docked track grid for one disc, fills the grid from rsTemp and captions
    ''' the tab with the disc's total running time.
    ''' </summary>
    Private Sub AddTab(ByVal DiscID As Integer, ByVal DiscName As String, ByVal Sequence As Integer, ByVal BonusDisc As Boolean)
        Dim rowLoop As Short
        Dim dgvAlbumSummary As DataGridView
        Dim tbpNew As TabPage
        Dim strTemp As String
        Dim dblHours As Double
        Dim dblMinutes As Double
        Dim dblTotalMinutes As Double
        Dim dblSeconds As Double
        Dim dblTotalSeconds As Double

        Try
            tbpNew = New TabPage
            dgvAlbumSummary = New DataGridView

            dblHours = 0
            dblMinutes = 0
            dblSeconds = 0
            dblTotalSeconds = 0
            dblTotalMinutes = 0
            rowLoop = 0

            ' The tab name is the disc ID, and the grid name is built from it; every handler that
            ' walks the tabs finds its grid by this pairing.
            tbpNew.Name = DiscID
            tbpNew.Tag = Sequence
            tbpNew.Padding = New Padding(7, 7, 7, 7)
            Call FormatTabPage(tbpNew)

            dgvAlbumSummary.Name = "dgvAlbumSummary" & tbpNew.Name
            tbpNew.Controls.Add(dgvAlbumSummary)

            tabDiscs.Controls.Add(tbpNew)

            ' Handlers are attached in code because the grids are created at run time; every disc
            ' grid shares the same handlers.
            AddHandler dgvAlbumSummary.ColumnHeaderMouseClick, AddressOf dgvAlbumSummary_ColumnHeaderMouseClick
            AddHandler dgvAlbumSummary.ColumnWidthChanged, AddressOf dgvAlbumSummary_ColumnWidthChanged
            AddHandler dgvAlbumSummary.ColumnDisplayIndexChanged, AddressOf dgvAlbumSummary_ColumnDisplayIndexChanged
            AddHandler dgvAlbumSummary.CellMouseDown, AddressOf dgvAlbumSummary_CellMouseDown
            AddHandler dgvAlbumSummary.RowPrePaint, AddressOf dgvAlbumSummary_RowPrePaint

            dgvAlbumSummary.Dock = DockStyle.Fill

            ' Only the first tab's grid receives the context menu, after its items are cleared, so
            ' the menu is set up once; later grids are formatted with Nothing in its place.
            If tabDiscs.TabCount = 1 Then
                blnDataGridUpdate = True
                cmsAlbumSummary.Items.Clear()
                blnDataGridUpdate = False

                Call GenericFormatDatagrid(dgvAlbumSummary, "dgvAlbumSummary", cmsAlbumSummary, False, True, True, True, True, True, True)
            Else
                Call GenericFormatDatagrid(dgvAlbumSummary, "dgvAlbumSummary", Nothing, False, True, True, True, True, True, True)
            End If

            ' Restricts rsTemp to this disc's tracks, in track order, before the grid is filled
            ' from it.
            rsTemp.Filter = "DiscID = " & DiscID
            rsTemp.Sort = "Sequence"

            Call GenericPopulateDatagrid(dgvAlbumSummary, "dgvAlbumSummary", rsTemp, -1, False, "")

            dblSeconds = 0
            dblMinutes = 0

            ' Each FormattedLength in minutes:seconds form loses its colon and is split by Mod and
            ' integer division by 100; e.g. "4:35" becomes 435, adding 35 seconds and 4 minutes.
            For rowLoop = 0 To dgvAlbumSummary.RowCount - 1
                strTemp = Replace(dgvAlbumSummary.Rows(rowLoop).Cells("FormattedLength").Value, ":", "")
                dblSeconds = dblSeconds + (strTemp Mod 100)
                dblMinutes = dblMinutes + (strTemp \ 100)
            Next rowLoop

            ' Whole minutes are carried out of the seconds total, and the result is packed as
            ' minutes times 100 plus seconds for the "###0:00" format. For tracks of 4:35 and 3:50
            ' there are 85 seconds and 7 minutes. Then 85 \ 60 = 1, 85 - 60 = 25, and (7 + 1) *
            ' 100 + 25 = 825, shown as 8:25. Hours are never split out, so 75 minutes 10 seconds
            ' shows as 75:10.
            dblHours = dblSeconds \ 60
            dblTotalSeconds = dblSeconds - (dblHours * 60)
            dblTotalMinutes = ((dblMinutes + dblHours) * 100) + dblTotalSeconds

            ' A disc with no tracks, or a zero total length, shows only its name, plus the bonus
            ' marker if set.
            If dblTotalMinutes > 0 Then
                If rsDisc.Fields("BonusDisc").Value Then
                    tbpNew.Text = rsDisc.Fields("Name").Value & " (" & Format$(dblTotalMinutes, "###0:00") & ", Bonus Disc)"
                Else
                    tbpNew.Text = rsDisc.Fields("Name").Value & " (" & Format$(dblTotalMinutes, "###0:00") & ")"
                End If
            Else
                If rsDisc.Fields("BonusDisc").Value Then
                    tbpNew.Text = rsDisc.Fields("Name").Value & " (Bonus Disc)"
                Else
                    tbpNew.Text = rsDisc.Fields("Name").Value
                End If
            End If

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

#End Region

#Region "Control / Menu events"

    ''' <summary>
    ''' Calls SetFontSize with lblTemp each time the text changes, including when PopulateFields
    ''' sets it.
    ''' </summary>
    Private Sub txtAlbumName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAlbumName.TextChanged
        Try
            Call SetFontSize(txtAlbumName, lblTemp)
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    Private Sub pctAlbum_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pctAlbum.Click
        Try
            Call DisplayPictureWithDetails(clsSelectedAlbum.ID, "Album", -1)
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A right-click on any disc grid's column header opens the shared context menu at the mouse
    ''' pointer's screen position.
    ''' </summary>
    Private Sub dgvAlbumSummary_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                cmsAlbumSummary.Show(sender.Cursor.position.x, sender.Cursor.position.y)
            End If

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies a column's new width to the column at the same index in every disc grid, so all tabs
    ''' keep matching widths; it is skipped during load and while blnDataGridFormatting is set.
    ''' </summary>
    Private Sub dgvAlbumSummary_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        Dim dgvTrackSummary As DataGridView
        Dim tbpNew As TabPage

        Try
            If blnInitialLoad Or blnDataGridFormatting Then
                Exit Sub
            End If
            For Each tbpNew In tabDiscs.TabPages
                dgvTrackSummary = tbpNew.Controls("dgvAlbumSummary" & tbpNew.Name)
                ' The sending grid is in the loop too; giving it its current width changes
                ' nothing.
                dgvTrackSummary.Columns(e.Column.Index).Width = sender.Columns(e.Column.Index).width
                Call ChangeColumnWidth(dgvTrackSummary, "dgvAlbumSummary", e.Column.Name)
            Next tbpNew

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors a column move into every disc grid by copying the moved column's DisplayIndex.
    ''' </summary>
    Private Sub dgvAlbumSummary_ColumnDisplayIndexChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        Dim dgvTrackSummary As DataGridView
        Dim tbpNew As TabPage

        Try

            If blnInitialLoad Or blnDataGridFormatting Or Not blnProcessDisplayIndexChanged Then
                Exit Sub
            End If

            ' Each DisplayIndex set below raises this event on another grid; with the flag
            ' cleared, those calls exit at the guard.
            blnProcessDisplayIndexChanged = False

            For Each tbpNew In tabDiscs.TabPages
                dgvTrackSummary = tbpNew.Controls("dgvAlbumSummary" & tbpNew.Name)
                dgvTrackSummary.Columns(e.Column.Index).DisplayIndex = sender.Columns(e.Column.Index).DisplayIndex
                Call ChangeColumnOrder(dgvTrackSummary, "dgvAlbumSummary")
            Next tbpNew

            blnProcessDisplayIndexChanged = True

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the index of the clicked grid's first selected row in intCtrlSelectedRow, but only
    ''' when the grid has rows and a selection.
    ''' </summary>
    Private Sub dgvAlbumSummary_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        Try
            If sender.rowcount > 0 Then
                If sender.SelectedRows.count > 0 Then
                    intCtrlSelectedRow = sender.SelectedRows(0).Index
                End If
            End If

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    Private Sub dgvAlbumSummary_RowPrePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs)
        Try
            Call PaintRowWithoutFocusRectangleAndSelectionBackground(sender, e)

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Applies a menu choice to every disc grid, because the one menu is shared by all of them.
    ''' </summary>
    Private Sub cmsAlbumSummary_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsAlbumSummary.ItemClicked
        Dim blnPopulateGrid As Boolean
        Dim itemClicked As Object
        Dim dgvAlbumSummary As DataGridView
        Dim tbpNew As TabPage

        Try
            itemClicked = e.ClickedItem

            ' Only ToolStripMenuItem clicks are handled; any other item type, such as a separator,
            ' ends the handler.
            If itemClicked.GetType().Name = "ToolStripMenuItem" Then
            Else
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            blnPopulateGrid = True

            For Each tbpNew In tabDiscs.TabPages
                dgvAlbumSummary = tbpNew.Controls("dgvAlbumSummary" & tbpNew.Name)
                ' The first grid is called with blnPopulateGrid True, and every later grid with
                ' False.
                Call GenericContextMenuClick(dgvAlbumSummary, "dgvAlbumSummary", blnPopulateGrid, sender, e)
                blnPopulateGrid = False
            Next tbpNew

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try

            Me.Cursor = Cursors.WaitCursor

            ' Close raises FormClosed, which resets the selected album.
            Me.Close()

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

#End Region

End Class
