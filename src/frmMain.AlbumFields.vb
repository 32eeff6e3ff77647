' Builds parts of the main window from ADO recordsets and stored reference settings: the
' media-type filter menu, view and toolbar state, thumbnail scrolling, and the album detail view
' with its disc tabs. PopulateAlbumFields loads the selected node's album record and fills the
' notes, detail grid and flag grid. It registers picture paths in two hashtables keyed by album
' ID, then filters rsDisc and loads rsTemp before handing off to PopulateAlbumDiscTabs. That
' method reuses existing tab pages for the first discs and adds tabs for the rest. Per-disc
' picture keys fall back to the album's entry, so the album entry must exist first.
Imports System.Windows.Forms
Imports System.Security.Cryptography
Imports System.IO
Imports System.Web
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports System.Environment
Imports ADODB


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Private Methods"

#Region "Format"

    ''' <summary>
    ''' Rebuilds the filter drop-down from scratch: an "All" item, a separator, then one item per
    ''' media type. It ends by checking "All" and clearing any tree view media filter, so the menu
    ''' and the tree agree on an unfiltered start.
    ''' </summary>
    Private Sub PopulateViewMediaTypeFilterMenu()

        Try

            Dim intCounter As Short = 0
            ' Sorting by Name sets the menu order; the loop below reads from the recordset's
            ' current position to EOF.
            rsMediaType.Sort = "Name"

            Dim mnuSubMenuItem As New ToolStripMenuItem
            Dim tlsMenuSerperator As New ToolStripSeparator


            'clear the media filter items
            mnuViewMediaFilter.DropDownItems.Clear()

            'form the "All" menu item
            mnuSubMenuItem.Name = "mnuViewMediaFilterAll"
            ' The ampersand makes "A" the keyboard access key for this item.
            mnuSubMenuItem.Text = "&All"
            ' "-1" marks the "All" entry apart from the real media type IDs placed in the other
            ' items' tags.
            mnuSubMenuItem.Tag = "-1"

            'add the eventhandler
            AddHandler mnuSubMenuItem.Click, AddressOf mnuViewTreeviewFilterAll_Click

            'add to the media filter drop down list
            mnuViewMediaFilter.DropDownItems.Add(mnuSubMenuItem)

            'form the separator
            tlsMenuSerperator.Name = "mnuViewMediaFilterSeperator1"

            'add to the media filter drop down list
            mnuViewMediaFilter.DropDownItems.Add(tlsMenuSerperator)

            ' Each remaining media type record becomes one menu item wired to the same click
            ' handler.
            Do While rsMediaType.EOF = False

                'form the media type menu item
                Dim mnuMediaTypeMenuItem As New ToolStripMenuItem
                mnuMediaTypeMenuItem.Text = rsMediaType.Fields("Name").Value
                ' The item name is built from the media type name as stored, so any spaces or
                ' punctuation in it end up in the control name.
                mnuMediaTypeMenuItem.Name = "mnuViewTreeviewFilter" & rsMediaType.Fields("Name").Value
                ' All these items share one click handler, so the record ID in Tag is the per-item
                ' value that tells them apart.
                mnuMediaTypeMenuItem.Tag = rsMediaType.Fields("ID").Value

                'add the eventhandler
                AddHandler mnuMediaTypeMenuItem.Click, AddressOf mnuViewTreeviewFilter_Click

                'add to the media filter drop down list
                mnuViewMediaFilter.DropDownItems.Add(mnuMediaTypeMenuItem)

                rsMediaType.MoveNext()
            Loop

            ' Starting with "All" checked matches the filter removal done on the next line.
            mnuSubMenuItem.Checked = True
            RemoveTreeviewMediaFilter(mnuSubMenuItem)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the stored thumbnail and details view choices onto the menu check marks; the music
    ''' filter menu always starts on "All".
    ''' </summary>
    Private Sub InitalViewMenuControl()

        Try

            mnuViewSmallThumbnails.Checked = clsReferenceData.ViewSmallThumbnails
            mnuViewMediumThumbnails.Checked = clsReferenceData.ViewMediumThumbnails
            mnuViewLargeThumbnails.Checked = clsReferenceData.ViewLargeThumbnails
            mnuViewDetails.Checked = clsReferenceData.ViewDetails
            mnuViewMusicFilterAll.Checked = True

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Applies the saved toolbar visibility and lock settings to the strips each time it is called.
    ''' </summary>
    Private Sub DisplayToolbars()

        Try

            If clsReferenceData.ViewToolbarMain = True Then
                tbrMain.Visible = True
            Else
                tbrMain.Visible = False
            End If

            If clsReferenceData.ViewToolbarMusicPlayer = True Then
                tbrMusicPlayer.Visible = True
            Else
                tbrMusicPlayer.Visible = False
            End If

            If clsReferenceData.ViewToolbarFilterTreeview = True Then
                tbrTreeview.Visible = True
            Else
                tbrTreeview.Visible = False
            End If

            If clsReferenceData.ViewToolbarAlphabeticTreeviewFilter = True Then
                tbrTreeviewAlphabeticFilter.Visible = True
                ' The toggle button's arrow reflects the alphabetic filter strip's state: up when
                ' the strip is shown, down when hidden.
                tbrTreeviewbtnChangeFilterAlphaStatus.Image = imgIcon.Images("DoubleArrowUp")
            Else
                tbrTreeviewAlphabeticFilter.Visible = False
                tbrTreeviewbtnChangeFilterAlphaStatus.Image = imgIcon.Images("DoubleArrowDown")
            End If

            ' Locking hides the drag grips on the main toolbar, the music player toolbar and the
            ' menu strip; the tree view toolbars' grips are not touched here.
            If clsReferenceData.ToolbarsLocked = True Then
                tbrMain.GripStyle = ToolStripGripStyle.Hidden
                tbrMusicPlayer.GripStyle = ToolStripGripStyle.Hidden
                mnuMain.GripStyle = ToolStripGripStyle.Hidden
            Else
                tbrMain.GripStyle = ToolStripGripStyle.Visible
                tbrMusicPlayer.GripStyle = ToolStripGripStyle.Visible
                mnuMain.GripStyle = ToolStripGripStyle.Visible
            End If

            mnuMain.Visible = True

            ' With overflow disabled, items that do not fit on these two strips are not moved into
            ' an overflow drop-down.
            tbrTreeview.CanOverflow = False
            tbrMusicPlayer.CanOverflow = False

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub
    ''' <summary>
    ''' The two flags are checked independently: if both are true, paged wins because it is applied
    ''' second, and if neither is true, AutoScroll keeps its current value.
    ''' </summary>
    Private Sub SetThumbnailPanelsScrollbarStatus()

        Try

            If clsReferenceData.ViewThumbnailsScrollable = True Then
                pnlArtistThumbnail.AutoScroll = True
                pnlTrackThumbnail.AutoScroll = True
            End If

            If clsReferenceData.ViewThumbnailsPaged = True Then
                pnlArtistThumbnail.AutoScroll = False
                pnlTrackThumbnail.AutoScroll = False
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub
#End Region

#Region "View Shared Albums"

    Private Sub PopulateAlbumFields()

        Try

            Dim blnPictureMatch As Boolean
            Dim blnInvalidPictureLink As Boolean
            Dim dgvImageCell As DataGridViewImageCell
            Dim rsAlbum As Recordset
            Dim strAlbumNotes As String

            ' Fresh tables on each call matter because Hashtable.Add throws on a duplicate key,
            ' and the same album or disc keys would otherwise repeat on the next load.
            pictureDirectories = New Hashtable
            pictureFilenames = New Hashtable

            strAlbumNotes = ""
            rsAlbum = New Recordset
            ' The flag stays true while the album is being loaded and is set back to false only at
            ' the end of the Try block.
            blnInitialLoad = True

            ' Remembers the splitter position as it was before this album's content is laid out.
            intSptAlbumPosition = sptAlbum.SplitterDistance

            SelectAlbumDetailsForAlbum(rsAlbum, SelectedNode.AlbumID)

            txtAlbumName.Text = rsAlbum.Fields("ArtistName").Value & " - " & rsAlbum.Fields("Name").Value
            strAlbumArtists = rsAlbum.Fields("ArtistName").Value
            sptAlbum.Panel1.Refresh()

            rtbAlbumNotes.Rtf = ""
            ' Notes may be stored either as RTF or as plain text; assigning plain text to Rtf
            ' throws, so the fallback shows the raw value as text in the normal font.
            Try
                rtbAlbumNotes.Rtf = rsAlbum.Fields("Notes").Value
            Catch ex As Exception
                rtbAlbumNotes.Rtf = ""
                rtbAlbumNotes.Font = fntNormalSize
                rtbAlbumNotes.Text = rsAlbum.Fields("Notes").Value
            End Try

            ' The notes frame is shown only when the Notes field has content.
            If Len(rsAlbum.Fields("Notes").Value) = 0 Then
                fraAlbumNotes.Visible = False
            Else
                fraAlbumNotes.Visible = True
            End If

            blnInvalidPictureLink = False

            ' The existence check uses the trimmed Picture field, but the stored path comes from
            ' the separate PictureDirectory and PictureFilename fields. An empty or missing
            ' picture falls back to the thumbnail fields instead.
            If Len(rsAlbum.Fields("Picture").Value) > 0 Then
                blnPictureMatch = (System.IO.File.Exists(Trim(rsAlbum.Fields("Picture").Value)))
                If blnPictureMatch = True Then
                    pictureDirectories.Add(SelectedNode.AlbumID, rsAlbum.Fields("PictureDirectory").Value)
                    pictureFilenames.Add(SelectedNode.AlbumID, rsAlbum.Fields("PictureFilename").Value)
                Else
                    blnInvalidPictureLink = True
                End If
            Else
                ' Only an empty picture path clears this flag; a path to a missing file leaves it
                ' unchanged.
                blnAlbumPictureLoaded = False
                blnInvalidPictureLink = True
            End If

            If blnInvalidPictureLink = True Then
                pictureDirectories.Add(SelectedNode.AlbumID, rsAlbum.Fields("PictureThumbnailDirectory").Value)
                pictureFilenames.Add(SelectedNode.AlbumID, rsAlbum.Fields("PictureThumbnailFilename").Value)
            End If

            sptAlbum.Panel1.Refresh()

            ' The detail grid is filled as three heading/data column pairs, each with rows 0 to 3,
            ' so each value lands beside its own heading.
            FormatAlbumDataGrid()
            PopulateAlbumDataGrid("AlbumDetailsHeading1", 0, "Packaging")
            PopulateAlbumDataGrid("AlbumDetailsData1", 0, rsAlbum.Fields("Packaging").Value)
            PopulateAlbumDataGrid("AlbumDetailsHeading1", 1, "Genre")
            PopulateAlbumDataGrid("AlbumDetailsData1", 1, rsAlbum.Fields("Genre").Value)
            PopulateAlbumDataGrid("AlbumDetailsHeading1", 2, "Record Label")
            PopulateAlbumDataGrid("AlbumDetailsData1", 2, rsAlbum.Fields("RecordLabel").Value)
            PopulateAlbumDataGrid("AlbumDetailsHeading1", 3, "Catalogue Number")
            PopulateAlbumDataGrid("AlbumDetailsData1", 3, rsAlbum.Fields("CatalogueNumber").Value)

            PopulateAlbumDataGrid("AlbumDetailsHeading2", 0, "Country")
            PopulateAlbumDataGrid("AlbumDetailsData2", 0, rsAlbum.Fields("Country").Value)
            PopulateAlbumDataGrid("AlbumDetailsHeading2", 1, "Barcode")
            PopulateAlbumDataGrid("AlbumDetailsData2", 1, rsAlbum.Fields("Barcode").Value)
            PopulateAlbumDataGrid("AlbumDetailsHeading2", 2, "Release Year")
            PopulateAlbumDataGrid("AlbumDetailsData2", 2, rsAlbum.Fields("ReleaseYear").Value)
            PopulateAlbumDataGrid("AlbumDetailsHeading2", 3, "Re-release Year")
            PopulateAlbumDataGrid("AlbumDetailsData2", 3, rsAlbum.Fields("RereleaseYear").Value)

            PopulateAlbumDataGrid("AlbumDetailsHeading3", 0, "Merchant")
            PopulateAlbumDataGrid("AlbumDetailsData3", 0, rsAlbum.Fields("Merchant").Value)
            PopulateAlbumDataGrid("AlbumDetailsHeading3", 1, "Purchase Date")
            PopulateAlbumDataGrid("AlbumDetailsData3", 1, rsAlbum.Fields("PurchaseDate").Value)
            ' The third row of column group 3 adapts to which prices exist. For example, purchase
            ' "10.00" with no current value gives "Purchase Price"; both "10.00" and "15.00" give
            ' "Purchase / Current" with "10.00 / 15.00". If both are empty, the first branch shows
            ' "Purchase Price" with an empty value.
            If Len(rsAlbum.Fields("FormattedCurrentValue").Value) = 0 Then
                PopulateAlbumDataGrid("AlbumDetailsHeading3", 2, "Purchase Price")
                PopulateAlbumDataGrid("AlbumDetailsData3", 2, rsAlbum.Fields("FormattedPurchasePrice").Value)
            Else
                If Len(rsAlbum.Fields("FormattedPurchasePrice").Value) = 0 Then
                    PopulateAlbumDataGrid("AlbumDetailsHeading3", 2, "Current Value")
                    PopulateAlbumDataGrid("AlbumDetailsData3", 2, rsAlbum.Fields("FormattedCurrentValue").Value)
                Else
                    PopulateAlbumDataGrid("AlbumDetailsHeading3", 2, "Purchase / Current")
                    PopulateAlbumDataGrid("AlbumDetailsData3", 2, rsAlbum.Fields("FormattedPurchasePrice").Value & " / " & rsAlbum.Fields("FormattedCurrentValue").Value)
                End If
            End If

            PopulateAlbumDataGrid("AlbumDetailsHeading3", 3, "Rating")
            ' The rating cell is replaced by an image cell, and the rating's string form is the
            ' image key, so a rating of 3 looks up the image keyed "3".
            dgvImageCell = New DataGridViewImageCell
            dgvImageCell.Value = imgDefaultRatingImages.Images(rsAlbum.Fields("Rating").Value.ToString)
            dgvAlbumData.Rows(3).Cells("AlbumDetailsData3") = dgvImageCell

            ' Each true flag adds one row, and the frame is hidden when no flag produced a row.
            FormatAlbumCheckBoxDataGrid()
            If rsAlbum.Fields("Live").Value = True Then PopulateAlbumCheckBoxDataGrid("Live")
            If rsAlbum.Fields("Mono").Value = True Then PopulateAlbumCheckBoxDataGrid("Mono")
            If rsAlbum.Fields("Remastered").Value = True Then PopulateAlbumCheckBoxDataGrid("Re-mastered")
            If rsAlbum.Fields("Enhanced").Value = True Then PopulateAlbumCheckBoxDataGrid("Enhanced")
            If rsAlbum.Fields("Expanded").Value = True Then PopulateAlbumCheckBoxDataGrid("Expanded")
            If rsAlbum.Fields("Bootleg").Value = True Then PopulateAlbumCheckBoxDataGrid("Bootleg")
            If rsAlbum.Fields("Compilation").Value = True Then PopulateAlbumCheckBoxDataGrid("Compilation")
            If rsAlbum.Fields("Soundtrack").Value = True Then PopulateAlbumCheckBoxDataGrid("Soundtrack")
            If dgvAlbumCheckboxData.RowCount > 0 Then
                fraAlbumCheckboxData.Visible = True
            Else
                fraAlbumCheckboxData.Visible = False
            End If

            sptAlbum.Panel1.Refresh()

            ' The wait cursor covers disc and track loading; it is restored further down only when
            ' no exception occurs first.
            sptAlbum.Panel2.Cursor = Cursors.WaitCursor

            ' Narrowing rsDisc to this album and sorting by Sequence sets the order in which
            ' PopulateAlbumDiscTabs assigns discs to tabs. rsTemp receives all of the album's
            ' tracks here and is filtered per disc there.
            rsDisc.Filter = "FK_AlbumID = " & SelectedNode.AlbumID
            rsDisc.Sort = "Sequence"

            If rsDisc.RecordCount > 0 Then
                SelectTrackDetailsForAlbum(rsTemp, SelectedNode.AlbumID)
                tabAlbumDiscs.Visible = True
                PopulateAlbumDiscTabs(strAlbumArtists, SelectedNode.AlbumID)
            Else
                ' An album with no discs leaves no tabs behind from a previous album.
                tabAlbumDiscs.TabPages.Clear()
                tabAlbumDiscs.Visible = False
            End If

            ' Runs after the picture tables have received both the album entry and any per-disc
            ' entries.
            LoadAlbumDiscArt()

            sptAlbum.Panel2.Cursor = Cursors.Default
            blnInitialLoad = False

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#Region "View Albums Discs and Track Information"

    ''' <summary>
    ''' Walks rsDisc from its current position. Each disc first takes over an existing tab page and
    ''' its track grid, and discs left after the existing tabs run out get new tabs from
    ''' AddAlbumDiscTab. Tab pages left with no disc are disposed.
    ''' </summary>
    Private Sub PopulateAlbumDiscTabs(ByVal strAlbumArtists As String, ByVal albumId As Integer)

        Try

            Dim dblRunningLengthDisc As Double = 0
            Dim dblRunningLengthDiscMinutes As Double = 0
            Dim dblRunningLengthDiscSeconds As Double = 0
            Dim dblRunningLengthDiscTotalSeconds As Double = 0
            Dim dblRunningLength As Double = 0
            Dim shtCounter As Short = 0

            For Each tabControl As TabPage In tabAlbumDiscs.TabPages

                If rsDisc.EOF = False Then

                    Dim dgvCurrentDataGrid As DataGridView
                    ' The grid is found by the tab's old name, so this lookup must happen before
                    ' the tab is renamed; the grid is renamed to match further down.
                    dgvCurrentDataGrid = tabControl.Controls("dgvAlbumDiscTracks" & tabControl.Name)

                    'reset the datagrid sort glyphs
                    RemoveSortingGlyphs(dgvCurrentDataGrid)

                    'reformat the tabcontrol
                    tabControl.Name = rsDisc.Fields("ID").Value
                    ' After this, the tab's Name holds the disc ID and its Tag the disc sequence.
                    tabControl.Tag = rsDisc.Fields("Sequence").Value

                    FormatTabPage(tabControl)

                    dgvCurrentDataGrid.Name = "dgvAlbumDiscTracks" & tabControl.Name
                    ' The grid fills the tab page with a 7-pixel margin on every side.
                    dgvCurrentDataGrid.Top = 7
                    dgvCurrentDataGrid.Left = 7
                    dgvCurrentDataGrid.Height = tabControl.Height - dgvCurrentDataGrid.Top - 7
                    dgvCurrentDataGrid.Width = tabControl.Width - 14

                    ' Restricts the album's tracks in rsTemp to this disc, in track sequence
                    ' order, before they are copied into the grid.
                    rsTemp.Filter = "FK_DiscID = " & rsDisc.Fields("ID").Value
                    rsTemp.Sort = "Sequence"

                    GenericPopulateDatagrid(dgvCurrentDataGrid, _
                                            "dgvAlbumDiscTracks", _
                                            rsTemp, _
                                            -1, _
                                              True, _
                                              strAlbumArtists)

                    'extract the lengths
                    dblRunningLengthDisc = 0
                    dblRunningLengthDiscTotalSeconds = 0

                    Dim strLength As String
                    ' Each "m:ss" length becomes digits once the colon is removed. For example,
                    ' "3:45" gives 345: Mod 100 adds 45 to the seconds total and \ 100 adds 3 to
                    ' the minutes total, despite that variable's name. For tracks 3:45 and 4:30
                    ' this gives 75 seconds and 7 minutes.
                    For shtCounter = 0 To dgvCurrentDataGrid.RowCount - 1
                        strLength = Replace(dgvCurrentDataGrid.Rows(shtCounter).Cells("FormattedLength").Value, ":", "")
                        dblRunningLengthDisc += CDbl(strLength) Mod 100
                        dblRunningLengthDiscTotalSeconds += CLng(strLength) \ 100
                    Next

                    ' Seconds over 59 carry into minutes: 75 \ 60 = 1 minute, leaving 15 seconds.
                    ' The combined value is (7 + 1) * 100 + 15 = 815, which the format pattern
                    ' shows as 8:15.
                    dblRunningLengthDiscMinutes = CLng(dblRunningLengthDisc) \ 60

                    dblRunningLengthDiscSeconds = dblRunningLengthDisc - (dblRunningLengthDiscMinutes * 60)
                    dblRunningLength = ((dblRunningLengthDiscTotalSeconds + dblRunningLengthDiscMinutes) * 100) + dblRunningLengthDiscSeconds

                    ' A zero total leaves the running time out of the tab caption, while the bonus
                    ' marker is still added when set.
                    If dblRunningLength > 0 Then
                        If rsDisc.Fields("BonusDisc").Value Then
                            tabControl.Text = rsDisc.Fields("Name").Value & " (" & Format$(dblRunningLength, "###0:00") & ", Bonus Disc)"
                        Else
                            tabControl.Text = rsDisc.Fields("Name").Value & " (" & Format$(dblRunningLength, "###0:00") & ")"
                        End If
                    Else
                        If rsDisc.Fields("BonusDisc").Value Then
                            tabControl.Text = rsDisc.Fields("Name").Value & " (Bonus Disc)"
                        Else
                            tabControl.Text = rsDisc.Fields("Name").Value
                        End If
                    End If

                    ' Disc pictures are keyed as albumId & "~" & discId, for example "12~40". A
                    ' disc without its own directory and filename reuses the album's entry, which
                    ' PopulateAlbumFields must have added under the plain album ID.
                    If Len(Trim$(rsDisc.Fields("PictureDirectory").Value)) > 0 And Len(Trim$(rsDisc.Fields("PictureFilename").Value)) > 0 Then
                        pictureDirectories.Add(albumId & "~" & rsDisc.Fields("ID").Value, rsDisc.Fields("PictureDirectory").Value)
                        pictureFilenames.Add(albumId & "~" & rsDisc.Fields("ID").Value, rsDisc.Fields("PictureFilename").Value)
                    Else
                        pictureDirectories.Add(albumId & "~" & rsDisc.Fields("ID").Value, pictureDirectories.Item(albumId))
                        pictureFilenames.Add(albumId & "~" & rsDisc.Fields("ID").Value, pictureFilenames.Item(albumId))
                    End If

                    ' Leaves the freshly filled grid with no row highlighted.
                    dgvCurrentDataGrid.ClearSelection()

                    rsDisc.MoveNext()

                Else
                    tabControl.Dispose()
                End If

            Next

            ' Discs left after all existing tabs were reused get new tabs, with the same picture
            ' key and fallback rules as above.
            Do While rsDisc.EOF = False

                AddAlbumDiscTab(rsDisc.Fields("ID").Value, rsDisc.Fields("Name").Value, rsDisc.Fields("Sequence").Value, rsDisc.Fields("BonusDisc").Value, strAlbumArtists)
                If Len(Trim$(rsDisc.Fields("PictureDirectory").Value)) > 0 And Len(Trim$(rsDisc.Fields("PictureFilename").Value)) > 0 Then
                    pictureDirectories.Add(albumId & "~" & rsDisc.Fields("ID").Value, rsDisc.Fields("PictureDirectory").Value)
                    pictureFilenames.Add(albumId & "~" & rsDisc.Fields("ID").Value, rsDisc.Fields("PictureFilename").Value)
                Else
                    pictureDirectories.Add(albumId & "~" & rsDisc.Fields("ID").Value, pictureDirectories.Item(albumId))
                    pictureFilenames.Add(albumId & "~" & rsDisc.Fields("ID").Value, pictureFilenames.Item(albumId))
                End If
                rsDisc.MoveNext()

            Loop

            ' Selects the first remaining tab, if any.
            If tabAlbumDiscs.TabCount > 0 Then
                tabAlbumDiscs.SelectedIndex = 0
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#End Region

#End Region

#End Region


End Class
