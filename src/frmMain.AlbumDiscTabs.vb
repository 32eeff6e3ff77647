' Builds one tab per album disc, each holding a track grid filled from the shared recordset
' rsTemp, and keeps those grids in step: a column width, column order or header-menu choice made
' on one grid is applied to the grid on every tab. Each grid is found by the name
' "dgvAlbumDiscTracks" plus its tab's Name, which holds the disc ID, so that naming must match
' between AddAlbumDiscTab and the handlers. Shared form flags gate the handlers: blnInitialLoad
' and blnDataGridFormatting suppress syncing, blnProcessDisplayIndexChanged blocks re-entry, and
' blnAllowMaintain is set by single clicks and read by the double-click handler. Album or disc art
' is shown in pctAlbum and is not reloaded when its path matches the picture box's Tag.
Imports ADODB
Imports Microsoft.VisualBasic.FileIO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Form Level Variables"

#End Region

#Region "Tab Control Routines"

    ''' <summary>
    ''' Creates the tab and grid for one disc, wires the grid's events, formats it, fills it with
    ''' this disc's tracks from rsTemp, and sets the caption to the disc's name with its total
    ''' length. The caption's name and bonus flag come from the current record of rsDisc, so the
    ''' caller must have rsDisc on this disc. The strAlbumArtists parameter hides the form-level
    ''' field with the same name.
    ''' </summary>
    Private Sub AddAlbumDiscTab(ByVal DiscID As Integer, _
                                ByVal DiscName As String, _
                                ByVal DiscSequence As Integer, _
                                ByVal BonusDisc As Integer, _
                                ByVal strAlbumArtists As String)

        Dim discTab As TabPage
        Dim dgvAlbumDiscTracks As DataGridView
        Dim lngLineLength As Double = 0
        Dim lngTotalLength As Double = 0
        Dim lngMinutes As Double = 0
        Dim lngSeconds As Double = 0
        Dim lngCalculatedLength As Double = 0
        Dim intID As Int16 = 0
        Dim strClipLength As String

        Try
            ' Disc Tab
            discTab = New TabPage
            dgvAlbumDiscTracks = New DataGridView
            ' The disc ID is stored as the tab's Name. The handlers use it both to find this grid
            ' and to filter rsTemp again.
            discTab.Name = DiscID
            discTab.Tag = DiscSequence
            discTab.Padding = New System.Windows.Forms.Padding(7, 7, 7, 7)
            FormatTabPage(discTab)
            dgvAlbumDiscTracks.Name = "dgvAlbumDiscTracks" & discTab.Name

            ' DataGrid
            discTab.Controls.Add(dgvAlbumDiscTracks)
            tabAlbumDiscs.Controls.Add(discTab)
            AddHandler dgvAlbumDiscTracks.MouseClick, AddressOf dgvAlbumDiscTracks_MouseClick
            AddHandler dgvAlbumDiscTracks.ColumnWidthChanged, AddressOf dgvAlbumDiscTracks_ColumnWidthChanged
            AddHandler dgvAlbumDiscTracks.ColumnDisplayIndexChanged, AddressOf dgvAlbumDiscTracks_ColumnDisplayIndexChanged
            AddHandler dgvAlbumDiscTracks.MouseClick, AddressOf dgvAlbumDiscTracks_MouseClick
            AddHandler dgvAlbumDiscTracks.CellDoubleClick, AddressOf dgvAlbumDiscTracks_CellDoubleClick
            AddHandler dgvAlbumDiscTracks.RowPrePaint, AddressOf DataGrid_RowPrePaint
            AddHandler dgvAlbumDiscTracks.KeyUp, AddressOf DataGrid_KeyUp
            AddHandler dgvAlbumDiscTracks.ColumnHeaderMouseClick, AddressOf dgvAlbumDiscTracks_ColumnHeaderMouseClick
            dgvAlbumDiscTracks.Dock = DockStyle.Fill

            ' Format
            If tabAlbumDiscs.TabCount = 1 Then
                ' Only the grid on the first tab is formatted with the shared column-header menu,
                ' whose items are cleared first. Later grids pass Nothing in its place.
                cmsDgvTrackDetailsColumnHeader.Items.Clear()
                GenericFormatDatagrid(dgvAlbumDiscTracks, "dgvAlbumDiscTracks", cmsDgvTrackDetailsColumnHeader, False, True, True, True, True, True, True)
            Else
                GenericFormatDatagrid(dgvAlbumDiscTracks, "dgvAlbumDiscTracks", Nothing, False, True, True, True, True, True, True)
            End If

            ' Populate
            rsTemp.Filter = "FK_DiscID = " & DiscID
            ' The filter limits rsTemp to this disc and the sort puts tracks in play order. rsTemp
            ' is shared, so the filter is still set after this returns. The header-click handler
            ' sets it again before it sorts.
            rsTemp.Sort = "Sequence"
            GenericPopulateDatagrid(dgvAlbumDiscTracks, "dgvAlbumDiscTracks", rsTemp, -1, True, strAlbumArtists)

            ' Calculate Disc Length
            lngLineLength = 0
            lngTotalLength = 0
            ' Each FormattedLength such as "3:45" loses its colon and becomes 345. Mod 100 gives
            ' the seconds (45) and \ 100 gives the minutes (3). The seconds are added up apart
            ' from the minutes so they can be carried.
            For intID = 0 To dgvAlbumDiscTracks.RowCount - 1
                strClipLength = Replace(dgvAlbumDiscTracks.Rows(intID).Cells("FormattedLength").Value, ":", "")
                lngLineLength = lngLineLength + CDbl(strClipLength) Mod 100
                lngTotalLength = lngTotalLength + CLng(strClipLength) \ 100
            Next intID
            ' Carries whole minutes out of the summed seconds. For tracks 3:45 and 4:30, the
            ' seconds sum to 75 and the minutes to 7. That gives lngMinutes 1, lngSeconds 15 and
            ' lngCalculatedLength (7+1)*100+15 = 815, which "###0:00" shows as "8:15".
            lngMinutes = CLng(lngLineLength) \ 60
            lngSeconds = lngLineLength - (lngMinutes * 60)
            lngCalculatedLength = ((lngTotalLength + lngMinutes) * 100) + lngSeconds

            ' A disc with no rows, or only zero lengths, gets a caption without a length.
            If lngCalculatedLength > 0 Then
                If CBool(rsDisc.Fields("BonusDisc").Value) Then
                    discTab.Text = rsDisc.Fields("Name").Value & " (" & Format(lngCalculatedLength, "###0:00") & ", Bonus Disc)"
                Else
                    discTab.Text = rsDisc.Fields("Name").Value & " (" & Format(lngCalculatedLength, "###0:00") & ")"
                End If
            Else
                If CBool(rsDisc.Fields("BonusDisc").Value) Then
                    discTab.Text = rsDisc.Fields("Name").Value & " (Bonus Disc)"
                Else
                    discTab.Text = rsDisc.Fields("Name").Value
                End If
            End If
            dgvAlbumDiscTracks.ClearSelection()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Picks the art path for the selected node and loads it into pctAlbum. When a disc is
    ''' selected, the path is looked up under the key "AlbumID~DiscID"; otherwise it is looked up
    ''' under the album ID alone.
    ''' </summary>
    Private Sub LoadAlbumDiscArt()

        Dim blnLoadPicture As Boolean
        Dim strAlbumDiscArtLocation As Object
        Dim strAlbumDiscArtName As Object

        Try
            ' Determine Album Art Details
            strAlbumDiscArtLocation = ""
            strAlbumDiscArtName = ""
            If SelectedNode.DiscID > 0 Then
                strAlbumDiscArtLocation = Trim(CStr(Me.pictureDirectories(CStr(SelectedNode.AlbumID) & "~" & CStr(SelectedNode.DiscID))))
                strAlbumDiscArtName = Trim(CStr(Me.pictureFilenames(CStr(SelectedNode.AlbumID) & "~" & CStr(SelectedNode.DiscID))))
            Else
                strAlbumDiscArtLocation = Trim(CStr(Me.pictureDirectories(SelectedNode.AlbumID)))
                strAlbumDiscArtName = Trim(CStr(Me.pictureFilenames(SelectedNode.AlbumID)))
            End If

            ' Check if new picture equals current
            blnLoadPicture = True
            ' The picture is loaded only when location plus filename differs from pctAlbum.Tag.
            ' blnAlbumPictureLoaded is left True only when a load was started by this call.
            If Not pctAlbum.Tag Is Nothing Then
                If pctAlbum.Tag.Equals(strAlbumDiscArtLocation & strAlbumDiscArtName) Then
                    blnLoadPicture = False
                    Me.blnAlbumPictureLoaded = False
                End If
            End If

            ' Load Picture
            If blnLoadPicture Then
                Me.blnAlbumPictureLoaded = True
                modPicture.LoadPicture(strAlbumDiscArtLocation, strAlbumDiscArtName, Me.pctAlbum, "Album", True, True, True, False)
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#End Region

#Region "DataGrid Routines"

    ''' <summary>
    ''' Copies the changed column's width from the sending grid to the same column index on every
    ''' tab's grid, the sender included. It then runs ChangeColumnWidth on each grid for that column
    ''' name.
    ''' </summary>
    Private Sub dgvAlbumDiscTracks_ColumnWidthChanged(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs)

        Dim discTab As TabPage
        Dim discDataGrid As DataGridView

        Try
            ' Exit if initially loading as no tracks have been loaded
            If blnInitialLoad Then Exit Sub

            ' Change Column Width
            For Each discTab In tabAlbumDiscs.TabPages
                discDataGrid = CType(discTab.Controls("dgvAlbumDiscTracks" & discTab.Name), DataGridView)
                discDataGrid.Columns(e.Column.Index).Width = sender.Columns(e.Column.Index).width
                ChangeColumnWidth(discDataGrid, "dgvAlbumDiscTracks", e.Column.Name)
            Next

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Moves the column to its new position on every tab's grid, after ChangeColumnOrder accepts
    ''' the change on the sending grid and the header menu has been rebuilt.
    ''' </summary>
    Private Sub dgvAlbumDiscTracks_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs)

        Dim currentDataGrid As DataGridView
        Dim discTab As TabPage
        Dim discDataGrid As DataGridView

        Try
            ' Ignore code as system routine or formatting in progress
            If blnInitialLoad Or blnDataGridFormatting Or Not blnProcessDisplayIndexChanged Then Exit Sub

            ' Change Column Display
            currentDataGrid = sender
            ' Cleared before the other grids are changed, so the DisplayIndexChanged events raised
            ' by the DisplayIndex assignments below leave at the guard. It is set back when
            ' ChangeColumnOrder rejects the change and after the loop.
            blnProcessDisplayIndexChanged = False
            If ChangeColumnOrder(sender, "dgvAlbumDiscTracks") Then
                PopulateContextMenuStrip("dgvAlbumDiscTracks", cmsDgvTrackDetailsColumnHeader)
            Else
                blnProcessDisplayIndexChanged = True
                Exit Sub
            End If

            ' Change column display name for all tabs
            For Each discTab In tabAlbumDiscs.TabPages
                discDataGrid = CType(discTab.Controls("dgvAlbumDiscTracks" & discTab.Name), DataGridView)
                discDataGrid.Columns(e.Column.Index).DisplayIndex = currentDataGrid.Columns(e.Column.Index).DisplayIndex
            Next

            ' Reset Flag
            blnProcessDisplayIndexChanged = True

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' A left click on a column header sorts only the visible disc's grid. rsTemp is filtered again
    ''' to the selected tab's disc ID first, because the filter may still hold the last disc added.
    ''' Here strAlbumArtists is the form-level field.
    ''' </summary>
    Private Sub dgvAlbumDiscTracks_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)

        Dim selectedDataGrid As DataGridView

        Try
            If e.Button = MouseButtons.Left Then

                ' Determine selected datagrid and filter recordset
                selectedDataGrid = CType(tabAlbumDiscs.SelectedTab.Controls("dgvAlbumDiscTracks" & tabAlbumDiscs.SelectedTab.Name), DataGridView)
                rsTemp.Filter = "FK_DiscID = " & tabAlbumDiscs.SelectedTab.Name

                ' Sort the rowset and repopulate the datagrid
                If selectedDataGrid.Columns(e.ColumnIndex).SortMode = DataGridViewColumnSortMode.Programmatic Then
                    GenericColumnSorting(rsTemp, selectedDataGrid, "dgvAlbumDiscTracks", selectedDataGrid.Columns(e.ColumnIndex))
                    GenericPopulateDatagrid(selectedDataGrid, "dgvAlbumDiscTracks", rsTemp, -1, True, strAlbumArtists)
                End If

                ' Deselect Row
                selectedDataGrid.ClearSelection()
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Sets blnAllowMaintain from where the mouse went. A right click on a header shows the header
    ''' menu, and a right click on a cell shows the cell menu and selects that row. Both menus open
    ''' at the screen position of the mouse. Only a left click on a cell sets blnAllowMaintain to
    ''' True, which lets a later double-click open track maintenance.
    ''' </summary>
    Private Sub dgvAlbumDiscTracks_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs)

        Dim hti As DataGridView.HitTestInfo
        Dim dataGrid As DataGridView

        Try
            ' Determine the selected datagrid
            dataGrid = CType(sender, DataGridView)
            hti = dataGrid.HitTest(e.X, e.Y)

            ' If right mouse button clicked
            If (e.Button = Windows.Forms.MouseButtons.Right) Then
                Select Case hti.Type
                Case DataGridViewHitTestType.ColumnHeader
                    cmsDgvTrackDetailsColumnHeader.Show(sender.Cursor.position.x, sender.Cursor.position.y)
                    Me.blnAllowMaintain = False
                Case DataGridViewHitTestType.Cell
                    ' Records which grid opened the cell menu, so the menu's actions can find it
                    ' from strSelectedContextMenuControl.
                    strSelectedContextMenuControl = sender.name
                    PopulateContextMenu(Me.Name, "dgvAlbumDiscTrack", "Track", "", cmsControlCell)
                    cmsControlCell.Show(sender.Cursor.position.x, sender.Cursor.position.y)
                    sender.Rows(hti.RowIndex).Selected = True
                    Me.blnAllowMaintain = False
                End Select
            Else
                Select Case hti.Type
                Case DataGridViewHitTestType.ColumnHeader
                    Me.blnAllowMaintain = False
                Case DataGridViewHitTestType.Cell
                    sender.Rows(hti.RowIndex).Selected = False
                    Me.blnAllowMaintain = True
                End Select
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Opens maintenance for the track in the first selected row of the visible tab's grid. This
    ''' happens only when the grid has rows and the last single click allowed it. The treeview is
    ''' repopulated whether or not maintenance ran.
    ''' </summary>
    Private Sub dgvAlbumDiscTracks_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)

        Dim currentDataGrid As DataGridView

        Try
            Me.Cursor = Cursors.WaitCursor
            currentDataGrid = CType(tabAlbumDiscs.SelectedTab.Controls("dgvAlbumDiscTracks" & tabAlbumDiscs.SelectedTab.Name), DataGridView)
            If currentDataGrid.RowCount > 0 And Me.blnAllowMaintain Then
                MaintainTrack(currentDataGrid.SelectedRows(0).Cells("ID").Value)
                currentDataGrid.ClearSelection()
            End If
            PopulateTreeview(False, False, False)
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub cmsDgvTrackDetailsColumnHeader_ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles cmsDgvTrackDetailsColumnHeader.ItemClicked

        Dim blnTabRefresh As Boolean
        Dim selectedMenuStrip As Object
        Dim discTab As TabPage
        Dim discDataGrid As DataGridView

        Try
            ' Set booleans to verify if screen should refresh
            blnTabRefresh = True

            ' Verify click on a ToolStripMenuItem (and not a ToolStripSeparator)
            selectedMenuStrip = e.ClickedItem
            ' Compares by type name, so separators and any other item type end the handler before
            ' the cursor changes.
            If Not selectedMenuStrip.GetType().Name = "ToolStripMenuItem" Then Exit Sub
            Me.Cursor = Cursors.WaitCursor

            ' Process for each datagrid
            For Each discTab In tabAlbumDiscs.TabPages
                discDataGrid = CType(discTab.Controls("dgvAlbumDiscTracks" & discTab.Name), DataGridView)
                GenericContextMenuClick(discDataGrid, "dgvAlbumDiscTracks", blnTabRefresh, sender, e)
                blnTabRefresh = False
            Next

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#End Region

#Region "Picture Routines"

    ''' <summary>
    ''' Shows the selected album's picture with its details; the -1 is passed as the routine's last
    ''' argument.
    ''' </summary>
    Private Sub pctAlbum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctAlbum.Click

        Try
            Me.Cursor = Cursors.WaitCursor
            DisplayPictureWithDetails(SelectedNode.AlbumID, "Album", -1)
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#End Region

#Region "Textbox Routines"

    ''' <summary>
    ''' Recomputes the font size of the album name box whenever its text changes, passing lblTemp
    ''' together with the textbox to SetFontSize.
    ''' </summary>
    Private Sub txtAlbumName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAlbumName.TextChanged

        Try
            SetFontSize(txtAlbumName, lblTemp)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#End Region

End Class
