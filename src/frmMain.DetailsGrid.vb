' Handles mouse and column events for the album details grid and for the set of discography grids
' named dgvDiscographyGroup_1 up to intNumberOfDiscographyGrids. Mouse clicks set the form-level
' flag blnAllowMaintain, and a later double click opens a maintenance dialog only while that flag
' is True, then rebuilds the treeview. For the discography grids, a width, column order or sort
' change on one grid is carried to the others through the layout stored under
' "dgvDiscographyGrouping". blnInitialLoad and blnDataGridFormatting suppress these handlers while
' layout changes come from code.
Imports ADODB

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Album details grid"

    ''' <summary>
    ''' Hit-tests the click to find whether a column header or a cell was hit. Right clicks on
    ''' either clear blnAllowMaintain, and so does a left click on a header. Only a left click on a
    ''' cell sets the flag to True, so the next double click can open maintenance.
    ''' </summary>
    Private Sub dgvAlbumDetails_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) _
        Handles dgvAlbumDetails.MouseClick
        Try
            Dim clickPoint As New Drawing.Point
            Dim dataGrid As DataGridView = sender
            Dim info As DataGridView.HitTestInfo = dataGrid.HitTest(e.X, e.Y)

            If e.Button = MouseButtons.Right Then
                Select Case info.Type
                    Case DataGridViewHitTestType.ColumnHeader
                        ' Cursor.Position is in screen coordinates, which is what
                        ' ContextMenuStrip.Show expects; e.X and e.Y are relative to the grid.
                        cmsDgvAlbumDetailsColumnHeader.Show(sender.Cursor.position.x, sender.Cursor.position.y)
                        blnAllowMaintain = False
                    Case DataGridViewHitTestType.Cell
                        ' Stores the grid's name in form-level state before the cell menu is built
                        ' for the "Album" context and shown.
                        strSelectedContextMenuControl = sender.name
                        PopulateContextMenu(Me.Name, sender.name, "Album", "", cmsControlCell)
                        cmsControlCell.Show(sender.Cursor.position.x, sender.Cursor.position.y)
                        ' Highlights the row the menu was opened on.
                        dgvAlbumDetails.Rows(info.RowIndex).Selected = True
                        blnAllowMaintain = False
                End Select
            Else
                Select Case info.Type
                    Case DataGridViewHitTestType.ColumnHeader
                        blnAllowMaintain = False
                    Case DataGridViewHitTestType.Cell
                        dgvAlbumDetails.Rows(info.RowIndex).Selected = False
                        blnAllowMaintain = True
                End Select
            End If


        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub dgvAlbumDetails_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvAlbumDetails.CellDoubleClick
        Try
            Cursor = Cursors.WaitCursor

            ' Depends on the preceding MouseClick: a double click that began on a header leaves
            ' the flag False and does nothing.
            If blnAllowMaintain Then
                ' The row's "Id" cell identifies the album to maintain.
                MaintainAlbum(dgvAlbumDetails.Rows(e.RowIndex).Cells("Id").Value)
                dgvAlbumDetails.ClearSelection()
                ' Rebuilds the treeview after the dialog.
                PopulateTreeview(False, False, False)
            End If
            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub cmsDgvAlbumDetailsColumnHeader_ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles cmsDgvAlbumDetailsColumnHeader.ItemClicked
        Try
            Dim tool As Object = e.ClickedItem

            ' Only ToolStripMenuItem clicks go on; separators and other item types leave at once.
            Select Case tool.GetType.Name
                Case "ToolStripMenuItem"
                Case Else
                    Exit Sub
            End Select

            Cursor = Cursors.WaitCursor

            GenericContextMenuClick(dgvAlbumDetails, dgvAlbumDetails.Name, True, sender, e)

            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

#End Region

#Region "Discography grid"

    Private Sub dgvDiscography_ColumnWidthChanged(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs)
        Try
            ' Skipped during load and during code-driven formatting, so widths that are set
            ' programmatically do not spread to every grid.
            If blnInitialLoad Or blnDataGridFormatting Then Exit Sub

            Dim lblTemp As Label
            Dim dgvTemp As DataGridView

            For i As Integer = 1 To intNumberOfDiscographyGrids
                lblTemp = pnlDiscography.Controls("lblDiscographyGroup_" & i)
                dgvTemp = pnlDiscography.Controls("dgvDiscographyGroup_" & i)

                ' Copies the new width to every group grid, the sender included, and records it
                ' under the shared layout name.
                dgvTemp.Columns(e.Column.Name).Width = e.Column.Width
                ChangeColumnWidth(dgvTemp, "dgvDiscographyGrouping", e.Column.Name)
            Next

            ' Re-lays out the panel for the new widths unless a grid reset is in progress.
            If Not blnDataGridReset Then SizeAndPositionDiscographyPanel()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub dgvDiscography_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs)
        Try
            Dim dgvTemp As DataGridView

            If blnInitialLoad Or blnDataGridFormatting Then Exit Sub

            ' The other grids are reordered only when ChangeColumnOrder returns True.
            If ChangeColumnOrder(sender, "dgvDiscographyGrouping") Then
                ' Setting DisplayIndex on the other grids raises this event again. The flag makes
                ' those calls exit early, and Finally clears it even after an error.
                blnDataGridFormatting = True
                Try

                'Change the order of the columns in the other discography grids
                rsDataGridProperties.Filter = FilterGroupEnum.adFilterNone
                ' Keeps only the saved ColumnName and ColumnNumber rows of the shared discography
                ' layout.
                rsDataGridProperties.Filter = "datagridname = 'dgvDiscographyGrouping'"

                For i As Integer = 1 To intNumberOfDiscographyGrids
                    dgvTemp = pnlDiscography.Controls("dgvDiscographyGroup_" & i)
                    If Not dgvTemp.Name.Equals(sender.name) Then
                        ' The shared recordset is left at EOF by the previous grid, so each grid
                        ' must rewind it.
                        rsDataGridProperties.MoveFirst()
                        Do While Not rsDataGridProperties.EOF()
                            dgvTemp.Columns.Item(rsDataGridProperties.Fields("ColumnName").Value).displayIndex = rsDataGridProperties.Fields("ColumnNumber").Value
                            rsDataGridProperties.MoveNext()
                        Loop
                    End If
                Next

                ' Removes the filter so other code using rsDataGridProperties sees every row.
                rsDataGridProperties.Filter = FilterGroupEnum.adFilterNone

                'Populate context menu strip
                PopulateContextMenuStrip("dgvDiscographyGrouping", cmsdgvDiscographyStudioColumnHeader)

                Try
                    ' Any error from clearing the selection is ignored.
                    sender.ClearSelection()
                Catch
                End Try

                Finally
                blnDataGridFormatting = False
                End Try
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub dgvDiscography_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Try
            Cursor = Cursors.WaitCursor

            If blnAllowMaintain Then
                MaintainDiscography(sender.Rows(e.RowIndex).Cells("Id").Value)
                sender.ClearSelection()

                PopulateTreeview(False, False, False)
            End If

            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub dgvDiscography_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
        ' Declared outside the loop so the direction computed for the first grid carries over to
        ' the later ones.
        Dim sortDirection As SortOrder
        Try
            If e.Button = MouseButtons.Left Then

                ' With three grids, only grid 1 calls GenericColumnSorting to work out the
                ' direction. Grids 2 and 3 just get the matching glyph.
                Dim blnIsSorted As Boolean = True

                For i As Integer = 1 To intNumberOfDiscographyGrids
                    Dim lblGroup As Label = pnlDiscography.Controls("lblDiscographyGroup_" & i)
                    Dim grid As DataGridView = pnlDiscography.Controls("dgvDiscographyGroup_" & i)

                    ' Filters the shared recordset to this grid's group. Single quotes are
                    ' doubled, so a group named Rock 'n' Roll becomes 'Rock ''n'' Roll' in the
                    ' filter.
                    rsDiscographyWithDetails.Filter = "DiscographyGroup = '" + Replace(discographyGridGroupings.Item(grid.Name), "'", "''") + "'"

                    If grid.Columns(e.ColumnIndex).SortMode = DataGridViewColumnSortMode.Programmatic Then
                        If blnIsSorted Then
                            sortDirection = GenericColumnSorting(rsDiscographyWithDetails, grid, "dgvDiscographyGrouping", grid.Columns(e.ColumnIndex))
                        Else
                            RemoveSortingGlyphs(grid)
                            grid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = sortDirection
                        End If

                        ' Refills the grid from the filtered, sorted recordset, then re-applies
                        ' row highlighting.
                        GenericPopulateDatagrid(grid, "dgvDiscographyGrouping", rsDiscographyWithDetails, -1, False, "")
                        grid.ClearSelection()
                        HighlightDiscographyGridRows(grid)
                    End If

                    blnIsSorted = False
                Next

                ' The panel is laid out once, after every grid has been refilled.
                SizeAndPositionDiscographyPanel()
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

#End Region


End Class
