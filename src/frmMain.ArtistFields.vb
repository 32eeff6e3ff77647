Option Explicit On
Option Infer Off

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Class level variables"

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Fills the artist details and the album area for SelectedNode. The discography tree view and
    ''' the normal tree view keep separate splitter positions and show or hide different tabs. Each
    ''' album view is only rebuilt on its first visit or when blnRefreshViewDetails is set.
    ''' </summary>
    Private Sub PopulateArtistFields()

        Dim strGroup As String
        Dim intTabCounter As Integer
        Dim strPreviousGroup As String
        Dim dgvDiscographyGroup As DataGridView
        Dim lblGroup As Label
        Dim dgvGroupGrid As DataGridView

        Try

            sptArtist.Cursor = Cursors.WaitCursor

            strGroup = ""

            'only run lite version without triggering all the data source for the detail, picture and data grids
            blnInitialLoad = True

            'if is is a discography view then set the splitter to the appropriate place
            If blnDiscographyTreeview = True Then
                ' The splitter position is remembered separately for each tree view.
                sptArtist.SplitterDistance = intSptArtistDiscographyPosition
            Else
                'if not discography view then set the splitter to the appropriate place
                sptArtist.SplitterDistance = intSptArtistPosition
            End If

            'remove discography tab if the artist has no discography
            If blnDiscographyTreeview = False Then
                ' In the normal tree view the discography tab is only kept when the artist has
                ' discography albums. Its presence then decides whether the discography branch
                ' below can run.
                If GetNumberDiscographyAlbums(SelectedNode.ArtistID) = 0 Then
                    'check if the tab is included then remove it
                    If tabArtists.TabPages.Contains(tabArtistPageDiscography) = True Then
                        tabArtists.TabPages.Remove(tabArtistPageDiscography)
                    End If
                Else
                    'add the tab if it is missing
                    If tabArtists.TabPages.Contains(tabArtistPageDiscography) = False Then
                        tabArtists.TabPages.Add(tabArtistPageDiscography)
                    End If
                End If
            End If

            'remove album details tab if the artist has no direct albums
            If blnDiscographyTreeview = True Then
                If GetNumberAlbums(SelectedNode.ArtistID) = 0 Then
                    'check if the tab is included then remove it
                    If tabArtists.TabPages.Contains(tabArtistPageAlbum) = True Then
                        tabArtists.TabPages.Remove(tabArtistPageAlbum)
                    End If
                Else
                    'add the tab if it is missing
                    If tabArtists.TabPages.Contains(tabArtistPageAlbum) = False Then
                        ' Inserting at index 0 keeps the album tab in front of the discography
                        ' tab.
                        tabArtists.TabPages.Insert(0, tabArtistPageAlbum)
                    End If
                End If


            End If

            'if the artist view has been generated through the media then do not rehighlight rows in the artist tab datacgrid as they cannot be seen
            If blnViewMenuSource = False Then

                'set the filter
                rsArtist.Filter = "ID = " & SelectedNode.ArtistID

                'populate artist picture, name and notes
                txtArtistName.Text = CStr(rsArtist.Fields("Name").Value)

                'refresh panel background color
                sptArtist.Panel1.Refresh()

                'Populate the country textbox
                If rsArtist.Fields("FK_CountryID").Value > 0 Then
                    rsCountry.Filter = "ID = " & rsArtist.Fields("FK_CountryID").Value
                    txtCountry.Text = "Country: " & rsCountry.Fields("Name").Value
                    ' The country filter is cleared straight away so rsCountry is not left holding
                    ' one row.
                    rsCountry.Filter = ADODB.FilterGroupEnum.adFilterNone

                Else
                    txtCountry.Text = ""
                End If

                ' Clearing first means the previous artist's website is not left showing if the
                ' assignment below fails.
                rtbArtistWebsite.Rtf = ""
                ' Assigning text that is not valid RTF makes the RichTextBox throw. In that case
                ' the value is shown as plain text in the normal font instead.
                Try
                    rtbArtistWebsite.Rtf = CStr(rsArtist.Fields("Website").Value)
                Catch ex As Exception
                    rtbArtistWebsite.Rtf = ""
                    rtbArtistWebsite.Font = fntNormalSize
                    rtbArtistWebsite.Text = CStr(rsArtist.Fields("Website").Value)
                End Try
                ' Same handling as the website box: use RTF when valid, otherwise plain text.
                rtbArtistNotes.Rtf = ""
                Try
                    rtbArtistNotes.Rtf = CStr(rsArtist.Fields("Notes").Value)
                Catch ex As Exception
                    rtbArtistNotes.Rtf = ""
                    rtbArtistNotes.Font = fntNormalSize
                    rtbArtistNotes.Text = CStr(rsArtist.Fields("Notes").Value)
                End Try

                'load artist picture path - no details
                modPicture.LoadPicture(CStr(rsArtist.Fields("PictureDirectory").Value), CStr(rsArtist.Fields("PictureFileName").Value), pctArtist, "Artist", True, True, True, True)

                'set boolean variable to determine if a picture needs to be reloaded when switching between discography and non discography artist views
                If Len(rsArtist.Fields("PictureDirectory").Value) > 0 Then
                    blnArtistPictureLoaded = True
                Else
                    blnArtistPictureLoaded = False
                End If

                PositionArtistDetailsPanel()

                'make the website frame invisible if there is no website
                If Len(rsArtist.Fields("Website").Value) > 0 Then
                    fraArtistWebsite.Visible = True
                Else
                    fraArtistWebsite.Visible = False
                End If

                'make the notes frame invisible if there is no Note
                If Len(rsArtist.Fields("Notes").Value) > 0 Then
                    fraArtistNotes.Visible = True
                Else
                    fraArtistNotes.Visible = False
                End If
                'refresh panel background color
                sptArtist.Panel1.Refresh()

            End If

            'populate discography grids for discography view


            sptArtist.Panel2.Cursor = Cursors.WaitCursor

            pnlArtistThumbnail.Cursor = Cursors.Default

            If blnDiscographyView = True And tabArtists.TabPages.Contains(tabArtistPageDiscography) = True Then
                ' This flag is shared with the album details view, which also sets it. Loading
                ' either view therefore stops the other from being rebuilt until the flag is
                ' cleared.
                If blnViewDetailsLoaded = False Then

                    pnlDiscography.Visible = False

                    'populate discography recordset
                    SelectDiscographyWithDetailsForArtist(rsDiscographyWithDetails, SelectedNode.ArtistID)

                    ' The grid properties recordset is filtered to one row only to read its
                    ' SortField, then cleared again.
                    rsDataGridProperties.Filter = "DataGridName = 'dgvDiscographyGrouping' and ColumnName = 'Compilation'"
                    ' Sorting by DiscographyGroup first keeps each group's rows together. The loop
                    ' below starts a new grid only when the group differs from the previous row,
                    ' so without this sort a group that came back later would get a second grid
                    ' showing the same rows. The second sort key is read from the stored grid
                    ' properties for the Compilation column.
                    rsDiscographyWithDetails.Sort = "DiscographyGroup," & rsDataGridProperties.Fields("SortField").Value
                    rsDataGridProperties.Filter = ADODB.FilterGroupEnum.adFilterNone

                    strPreviousGroup = ""
                    ' If the artist's discography recordset is empty, no grid is made and the
                    ' populate loop never runs. blnViewDetailsLoaded then stays False, so the next
                    ' call tries to build the grids again.
                    intNumberOfDiscographyGrids = 0
                    discographyGridGroupings = New Hashtable
                    ' Clearing the panel lets the numbered names restart at 1. If the old grids
                    ' stayed, Controls("dgvDiscographyGroup_1") could return an earlier artist's
                    ' grid instead of the new one.
                    For intTabCounter = pnlDiscography.Controls.Count - 1 To 0 Step -1
                        pnlDiscography.Controls(intTabCounter).Dispose()
                    Next
                    pnlDiscography.Controls.Clear()

                    Do While rsDiscographyWithDetails.EOF = False
                        'check if the datagrid already exists if not create it
                        If rsDiscographyWithDetails.Fields("DiscographyGroup").Value.Equals(strPreviousGroup) = False Then

                            intNumberOfDiscographyGrids += 1
                            lblGroup = New Label
                            dgvDiscographyGroup = New DataGridView

                            lblGroup.Name = "lblDiscographyGroup" & "_" & intNumberOfDiscographyGrids
                            ' The label shows the group value from its fourth character on. The
                            ' first three characters are hidden but still decide the grid order,
                            ' because the sort above uses the full value; for example a 10
                            ' character value shows as 7 characters.
                            lblGroup.Text = (Mid(CStr(rsDiscographyWithDetails.Fields("DiscographyGroup").Value), 4))
                            lblGroup.Font = New Drawing.Font(lblGroup.Font, FontStyle.Bold)

                            dgvDiscographyGroup.Name = "dgvDiscographyGroup" & "_" & intNumberOfDiscographyGrids
                            dgvDiscographyGroup.TabStop = False

                            pnlDiscography.Controls.Add(lblGroup)
                            pnlDiscography.Controls.Add(dgvDiscographyGroup)

                            ' The grid name is the key and the group value is stored against it.
                            ' The populate loop below finds each grid's rows through this table,
                            ' so the name here must match the one set on the grid and the one
                            ' looked up by counter.
                            discographyGridGroupings.Add("dgvDiscographyGroup" & "_" & intNumberOfDiscographyGrids, rsDiscographyWithDetails.Fields("DiscographyGroup").Value)

                            AddHandler dgvDiscographyGroup.MouseClick, AddressOf dgvDiscography_MouseClick
                            AddHandler dgvDiscographyGroup.ColumnWidthChanged, AddressOf dgvDiscography_ColumnWidthChanged
                            AddHandler dgvDiscographyGroup.ColumnDisplayIndexChanged, AddressOf dgvDiscography_ColumnDisplayIndexChanged
                            AddHandler dgvDiscographyGroup.ColumnHeaderMouseClick, AddressOf dgvDiscography_ColumnHeaderMouseClick
                            AddHandler dgvDiscographyGroup.CellDoubleClick, AddressOf dgvDiscography_CellDoubleClick
                            AddHandler dgvDiscographyGroup.RowPrePaint, AddressOf DataGrid_RowPrePaint
                            AddHandler dgvDiscographyGroup.KeyUp, AddressOf DataGrid_KeyUp

                            'format grid, activate headers, allow sorting
                            GenericFormatDatagrid(dgvDiscographyGroup, "dgvDiscographyGrouping", cmsdgvDiscographyStudioColumnHeader, False, True, True, True, False, False, True)

                            RemoveSortingGlyphs(dgvDiscographyGroup)
                            strPreviousGroup = CStr(rsDiscographyWithDetails.Fields("DiscographyGroup").Value)
                        End If

                        rsDiscographyWithDetails.MoveNext()
                    Loop

                    'populate the datagrids
                    For intTabCounter = 1 To CInt(intNumberOfDiscographyGrids)
                        ' The grid is found by the same name it was given when it was created,
                        ' using the counter.
                        dgvGroupGrid = CType(pnlDiscography.Controls("dgvDiscographyGroup_" & intTabCounter), DataGridView)

                        rsDiscographyWithDetails.Filter = "DiscographyGroup = '" + discographyGridGroupings(dgvGroupGrid.Name) + "'"

                        'populate datagrid,apply sorting and filtering - exclude data grid name
                        GenericPopulateDatagrid(dgvGroupGrid, "dgvDiscographyGrouping", rsDiscographyWithDetails, -1, False, "")

                        'highlight the selected grid appropriately
                        HighlightDiscographyGridRows(dgvGroupGrid)

                        'updated pciture view boolean to refrect that details have now been visited at least once
                        blnViewDetailsLoaded = True

                        'clear selection
                        dgvGroupGrid.ClearSelection()

                    Next

                End If

                'position the discography panel
                SizeAndPositionDiscographyPanel()

                pnlArtistThumbnail.Visible = False
                pnlDiscography.Visible = True
                tabArtists.Visible = True
                tabArtists.SelectedTab = tabArtistPageDiscography

            Else

                ' Only the first of the four view flags that is True is used. If none is True, no
                ' album view is refreshed, but the album tab is still selected below.
                If clsReferenceData.ViewDetails = True Then

                    pnlArtistThumbnail.Visible = False

                    ' The details grid is rebuilt on its first visit or when a refresh is asked
                    ' for. The refresh flag is only cleared after whichever view runs.
                    If blnViewDetailsLoaded = False Or blnRefreshViewDetails = True Then

                        'populate all album details
                        SelectAlbumDetailsForArtist(rsAlbumDetails, SelectedNode.ArtistID, arrTreeviewMediaFilter, SelectedNode.MediaTypeID)

                        'apply default sorting to the recordset
                        rsDataGridProperties.Filter = "DataGridName = '" & dgvAlbumDetails.Name & "' and ColumnName = 'ReleaseYear'"
                        rsAlbumDetails.Sort = CStr(rsDataGridProperties.Fields("SortField").Value)
                        rsDataGridProperties.Filter = ADODB.FilterGroupEnum.adFilterNone

                        ' Index 0 must already exist in both arrays. Blank entries mean no column
                        ' filter is applied when the grid is filled.
                        arrFilter(0) = ""
                        arrFilterField(0) = ""

                        'remove sort glyph and apply default sort column via filters
                        RemoveSortingGlyphs(dgvAlbumDetails)

                        'apply generic formatting
                        PopulateJITDataGrid(rsAlbumDetails, dgvAlbumDetails, dgvAlbumDetails.Name, "VariableHeight", arrFilter, arrFilterField, 0, True)

                        blnViewDetailsLoaded = True

                    End If

                    tabArtists.Visible = True
                    pnlDiscography.Visible = False

                ElseIf clsReferenceData.ViewSmallThumbnails = True Then

                    tabArtists.Visible = False
                    pnlDiscography.Visible = False

                    If blnViewSmallThumbnailLoaded = False Or blnRefreshViewDetails = True Then

                        ' Old thumbnails are cleared before the box count and paging are worked
                        ' out again for the current panel size.
                        ResetPictureThumbnails()

                        'populate all album details
                        SelectAlbumDetailsForArtist(rsTemp, SelectedNode.ArtistID, arrTreeviewMediaFilter, SelectedNode.MediaTypeID)

                        'apply default sorting to the recordset
                        rsDataGridProperties.Filter = "DataGridName = '" & dgvAlbumDetails.Name & "' and ColumnName = 'ReleaseYear'"
                        rsTemp.Sort = CStr(rsDataGridProperties.Fields("SortField").Value)

                        pnlArtistThumbnail.Visible = True

                        'calculate the Number of picture boxes required based on form size

                        CalculateNumberOfPictureBoxes(pnlArtistThumbnail)

                        'this will either resize existing picture boxes or populate missing picture boxes to make up the correct number as determined above
                        AddPictureBoxesToForm(pnlArtistThumbnail)

                        'this will loop through all picture boxes and set top/left coords and size of picture. It will also position the pictures boxes correctly, according to
                        'the Number of horizontal and vertical images required.
                        SizeAndPositionPictureBoxes(intNumberPicturesWide, intNumberPicturesHigh, pnlArtistThumbnail)

                        'calculate the Number Of pages used in paging. This is determined by the total Numbere of artists records and the Number of pictures on the current page
                        CalculateNumberOfPages(pnlArtistThumbnail)

                        blnViewSmallThumbnailLoaded = True

                    End If

                    pnlArtistThumbnail.Visible = True

                ElseIf clsReferenceData.ViewMediumThumbnails = True Then

                    tabArtists.Visible = False
                    pnlDiscography.Visible = False

                    If blnViewMediumThumbnailLoaded = False Or blnRefreshViewDetails = True Then

                        ResetPictureThumbnails()

                        'populate all album details
                        SelectAlbumDetailsForArtist(rsTemp, SelectedNode.ArtistID, arrTreeviewMediaFilter, SelectedNode.MediaTypeID)

                        'apply default sorting to the recordset
                        rsDataGridProperties.Filter = "DataGridName = '" & dgvAlbumDetails.Name & "' and ColumnName = 'ReleaseYear'"
                        rsTemp.Sort = CStr(rsDataGridProperties.Fields("SortField").Value)

                        pnlArtistThumbnail.Visible = True

                        'calculate the Number of picture boxes required based on form size

                        CalculateNumberOfPictureBoxes(pnlArtistThumbnail)

                        'this will either resize existing picture boxes or populate missing picture boxes to make up the correct number as determined above
                        AddPictureBoxesToForm(pnlArtistThumbnail)

                        'this will loop through all picture boxes and set top/left coords and size of picture. It will also position the pictures boxes correctly, according to
                        'the Number of horizontal and vertical images required.
                        SizeAndPositionPictureBoxes(intNumberPicturesWide, intNumberPicturesHigh, pnlArtistThumbnail)

                        'calculate the Number Of pages used in paging. This is determined by the total Numbere of artists records and the Number of pictures on the current page
                        CalculateNumberOfPages(pnlArtistThumbnail)

                        blnViewMediumThumbnailLoaded = True

                    End If

                    pnlArtistThumbnail.Visible = True

                ElseIf clsReferenceData.ViewLargeThumbnails = True Then

                    tabArtists.Visible = False
                    pnlDiscography.Visible = False

                    If blnViewLargeThumbnailLoaded = False Or blnRefreshViewDetails = True Then

                        ResetPictureThumbnails()

                        'populate all album details
                        SelectAlbumDetailsForArtist(rsTemp, SelectedNode.ArtistID, arrTreeviewMediaFilter, SelectedNode.MediaTypeID)

                        'apply default sorting to the recordset
                        rsDataGridProperties.Filter = "DataGridName = '" & dgvAlbumDetails.Name & "' and ColumnName = 'ReleaseYear'"
                        rsTemp.Sort = CStr(rsDataGridProperties.Fields("SortField").Value)

                        pnlArtistThumbnail.Visible = True

                        'calculate the Number of picture boxes required based on form size

                        CalculateNumberOfPictureBoxes(pnlArtistThumbnail)

                        'this will either resize existing picture boxes or populate missing picture boxes to make up the correct number as determined above
                        AddPictureBoxesToForm(pnlArtistThumbnail)

                        'this will loop through all picture boxes and set top/left coords and size of picture. It will also position the pictures boxes correctly, according to
                        'the Number of horizontal and vertical images required.
                        SizeAndPositionPictureBoxes(intNumberPicturesWide, intNumberPicturesHigh, pnlArtistThumbnail)

                        'calculate the Number Of pages used in paging. This is determined by the total Numbere of artists records and the Number of pictures on the current page
                        CalculateNumberOfPages(pnlArtistThumbnail)

                        blnViewLargeThumbnailLoaded = True

                    End If

                    pnlArtistThumbnail.Visible = True

                End If

                ' Every non discography view returns to the album tab.
                tabArtists.SelectedTab = tabArtistPageAlbum

            End If

            sptArtist.Panel2.Cursor = Cursors.Default

            'remove the filter on the recordset to avoid potential unindended data retrieval during edit save operations
            rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone

            blnInitialLoad = False
            blnRefreshViewDetails = False

            pnlArtistThumbnail.Cursor = Cursors.Default
            sptArtist.Cursor = Cursors.Default

        Catch ex As Exception
            ' An exception jumps over the resets at the end, so blnInitialLoad,
            ' blnRefreshViewDetails and the wait cursors keep the values set above.
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Colours each discography row by the media type of its album, going from the album to the
    ''' media record to the media type. Rows whose Fk_AlbumID is not above zero get the plain row
    ''' colour.
    ''' </summary>
    Private Sub HighlightDiscographyGridRows(ByVal dgv As DataGridView)

        Try
            Dim dgvr As New DataGridViewRow

            For Each dgvr In dgv.Rows
                If dgvr.Cells("Fk_AlbumID").Value > 0 Then

                    PopulateAlbumClass(clsSelectedAlbum, CInt(dgvr.Cells("Fk_AlbumID").Value))

                    rsMedia.Filter = "Id = " & clsSelectedAlbum.FK_MediaID
                    rsMediaType.Filter = "ID = '" & rsMedia.Fields("FK_MediaTypeID").Value & "'"
                    dgvr.DefaultCellStyle.BackColor = RGB_FromString(CStr(rsMediaType.Fields("DataGridRowHighlightColour").Value))

                    ' Filters are cleared for every row so the next lookup starts from the whole
                    ' media and media type recordsets.
                    rsMediaType.Filter = ADODB.FilterGroupEnum.adFilterNone
                    rsMedia.Filter = ADODB.FilterGroupEnum.adFilterNone
                Else
                    dgvr.DefaultCellStyle.BackColor = modMain.clrRow
                End If
                dgv.AutoResizeRow(dgvr.Index)
                ' After auto sizing, any row shorter than 25 is forced to 17 so that single line
                ' rows share one height, while taller rows keep their height. For example an auto
                ' height of 22 becomes 17, and 30 stays 30.
                If dgvr.Height < 25 Then
                    dgvr.Height = 17
                End If
            Next

            ' clsSelectedAlbum is overwritten for every row above, so it is reset here so the last
            ' row's album is not left in it.
            ResetAlbumClass(clsSelectedAlbum)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub pctArtist_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pctArtist.Click
        'PRE : Mouse Click On Picture
        'POST: Shows Artist Picture Detail
        Try
            Cursor = Cursors.WaitCursor
            DisplayPictureWithDetails(SelectedNode.ArtistID, "Artist", -1)
            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

#End Region

    Private Sub dgvAlbumDetails_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvAlbumDetails.ColumnHeaderMouseClick
        'PRE   : mouse click on the datagrid's column header
        'POST  : perform sort on the Selected column (ascending then descending then ascending...)
        Try
            'reset the filter field arrays
            arrFilter(0) = ""
            arrFilterField(0) = ""

            If e.Button = Windows.Forms.MouseButtons.Left Then
                'only perform only if the column is sortable - otherwise do nothing
                If dgvAlbumDetails.Columns(e.ColumnIndex).SortMode = DataGridViewColumnSortMode.Programmatic Then
                    GenericColumnSorting(rsAlbumDetails, dgvAlbumDetails, dgvAlbumDetails.Name, dgvAlbumDetails.Columns(e.ColumnIndex))
                    ' The grid is refilled from the re-sorted recordset with no column filter.
                    PopulateJITDataGrid(rsAlbumDetails, dgvAlbumDetails, dgvAlbumDetails.Name, "VariableHeight", arrFilter, arrFilterField, 0, True)
                End If
            End If
            ' The selection is cleared so no row stays highlighted after the grid is refilled.
            dgvAlbumDetails.ClearSelection()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub


End Class
