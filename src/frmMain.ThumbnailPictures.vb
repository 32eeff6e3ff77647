' Fills and pages a grid of album thumbnails on the main form, and handles DataGridView layout
' events and the album, song and options menu commands. LoadPicture moves the shared recordset
' rsTemp to a given offset and writes that record's image, caption, year and tooltip into one
' picture box and its matching labels. CalculateNumberOfPictureBoxes sets the grid's columns and
' rows from the panel size and the chosen thumbnail size. Page-number labels and the next/previous
' boxes all go through ChangePage, with intPicturelblNumberSelected holding the current page
' number. ResetPictureThumbnails clears the panels and counters that these routines share, and
' every handler passes caught exceptions to ErrorProcess.
Option Explicit On
Option Compare Binary

Imports QuataBex.modMain
Imports QuataBex.modDataGrid
Imports QuataBex.modDataAccess
Imports QuataBex.modDataDisplay
Imports QuataBex.modMaintainData
Imports QuataBex.modPicture
Imports QuataBex.modReports
Imports QuataBex.modLaunchForms
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region "  Picture Thumbnail View Routines  "

    ''' <summary>
    ''' Shows one record of rsTemp in pct. Sequence is a zero-based offset from the first record, so
    ''' the caller must leave rsTemp loaded and in the order the grid should show.
    ''' </summary>
    Private Sub LoadPicture(ByVal pct As System.Windows.Forms.PictureBox, _
                            ByVal Sequence As Integer, _
                            ByVal pnlThumbnail As System.Windows.Forms.Panel)

        Try
            Dim lblPctName As New Label
            Dim lblReleaseYear As New Label

            ' Moves from the first record by Sequence: Sequence 5 lands on the sixth record. If
            ' there are no records the cursor is not moved at all.
            If rsTemp.RecordCount > 0 Then
                rsTemp.MoveFirst()
                rsTemp.Move(Sequence)
            End If

            ' Small view prefers the thumbnail file and falls back to the full picture. The
            ' existence check joins the trimmed directory and file name as they are, so the stored
            ' directory must end with a path separator. If no size flag is set, no image is
            ' loaded.
            If clsReferenceData.ViewSmallThumbnails Then
                If File.Exists(Trim(rsTemp.Fields("PictureThumbnailDirectory").Value) & Trim(rsTemp.Fields("PictureThumbnailFileName").Value)) Then
                    Call modPicture.LoadPicture(rsTemp.Fields("PictureThumbnailDirectory").Value, _
                                                rsTemp.Fields("PictureThumbnailFileName").Value, _
                                                pct, _
                                                "AlbumThumbnail", _
                                                False, False, False, False)

                Else
                    Call modPicture.LoadPicture(rsTemp.Fields("PictureDirectory").Value, _
                                               rsTemp.Fields("PictureFileName").Value, _
                                               pct, _
                                               "Album", _
                                               False, False, False, False)
                End If


            End If

            ' Medium and large views reverse the preference: the full picture first, then the
            ' thumbnail. If the small flag is also set, this load runs after the one above and its
            ' image is the one that stays.
            If clsReferenceData.ViewLargeThumbnails Or clsReferenceData.ViewMediumThumbnails Then
                If File.Exists(Trim(rsTemp.Fields("PictureDirectory").Value) & Trim(rsTemp.Fields("PictureFileName").Value)) Then
                    Call modPicture.LoadPicture(rsTemp.Fields("PictureDirectory").Value, _
                                                rsTemp.Fields("PictureFileName").Value, _
                                                pct, _
                                                "Album", _
                                                False, False, False, False)
                Else
                    Call modPicture.LoadPicture(rsTemp.Fields("PictureThumbnailDirectory").Value, _
                                                rsTemp.Fields("PictureThumbnailFileName").Value, _
                                                pct, _
                                                "AlbumThumbnail", _
                                                False, False, False, False)
                End If

            End If

            ' Keeps the record ID with the box so the record can be found again from the picture
            ' box alone.
            pct.Tag = rsTemp.Fields("ID").Value

            ' Sibling labels are found by name. Mid(pct.Name, 4) drops the first three characters,
            ' so a box named "pct12" pairs with "lblCaption12" and "lblReleaseYear12". A missing
            ' label gives Nothing and fails on the next line.
            lblPctName = DirectCast(pnlThumbnail.Controls("lblCaption" & Mid(pct.Name, 4)), Label)
            lblPctName.Text = rsTemp.Fields("Name").Value

            lblReleaseYear = DirectCast(pnlThumbnail.Controls("lblReleaseYear" & Mid(pct.Name, 4)), Label)
            ' ReleaseYear wins when present, RereleaseYear is the fallback, and otherwise the
            ' label is blanked so no text is left from a previous record.
            If Len(rsTemp.Fields("ReleaseYear").Value) > 0 Then
                lblReleaseYear.Text = rsTemp.Fields("ReleaseYear").Value
            ElseIf Len(rsTemp.Fields("RereleaseYear").Value) > 0 Then
                lblReleaseYear.Text = rsTemp.Fields("RereleaseYear").Value
            Else
                lblReleaseYear.Text = ""
            End If

            ' The tooltip depends on whether the load above actually set an image.
            If pct.Image Is Nothing Then
                ttpMain.SetToolTip(pct, rsTemp.Fields("Name").Value & ", No Image")

            Else
                ttpMain.SetToolTip(pct, rsTemp.Fields("Name").Value & ", Click to enlarge")

            End If

        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Each size uses a fixed cell pitch: small 96×131, medium 157×192 and large 218×253. Seven
    ''' pixels of width are reserved, and 15+15+7 of height in paged mode. For example, a
    ''' 500-pixel-wide panel in small view gives (500-7)\96 = 5 columns.
    ''' </summary>
    Private Sub CalculateNumberOfPictureBoxes(ByVal pnlThumbnail As System.Windows.Forms.Panel)

        Try

            If clsReferenceData.ViewSmallThumbnails Then

                intNumberPicturesWide = (pnlThumbnail.Width - 7) \ 96
                ' In paged mode the rows come from the height: a 600-pixel panel gives
                ' (600-37)\131 = 4 rows. In scrollable mode the rows are set below from the record
                ' count instead.
                If clsReferenceData.ViewThumbnailsPaged Then intNumberPicturesHigh = (pnlThumbnail.Height - 15 - 15 - 7) \ 131

            End If

            If clsReferenceData.ViewMediumThumbnails Then
                intNumberPicturesWide = CInt((pnlThumbnail.Width - 7) \ 157)
                If clsReferenceData.ViewThumbnailsPaged Then intNumberPicturesHigh = CInt((pnlThumbnail.Height - 15 - 15 - 7) \ 192)
            End If


            If clsReferenceData.ViewLargeThumbnails Then
                intNumberPicturesWide = (pnlThumbnail.Width - 7) \ 218
                If clsReferenceData.ViewThumbnailsPaged Then intNumberPicturesHigh = (pnlThumbnail.Height - 15 - 15 - 7) \ 253
            End If


            ' Rows are the ceiling of records divided by columns: 23 records at 5 wide gives 23\5
            ' = 4, remainder 3, so 5 rows. If the width gives 0 columns, the integer division
            ' throws, and the exception goes to ErrorProcess.
            If clsReferenceData.ViewThumbnailsScrollable Then
                intNumberPicturesHigh = CInt(rsTemp.RecordCount \ intNumberPicturesWide)
                If rsTemp.RecordCount Mod intNumberPicturesWide > 0 Then
                    intNumberPicturesHigh = intNumberPicturesHigh + 1
                End If

            End If

        Catch ex As Exception
            ErrorProcess(ex)

        End Try


    End Sub

    ''' <summary>
    ''' Hover colours page-number labels red, except the one tagged "Selected", which keeps its own
    ''' colour. sender is used late-bound.
    ''' </summary>
    Private Sub lblNumber_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            If sender.Tag <> "Selected" Then
                sender.ForeColor = Color.Red

            End If

        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Restores the normal text colour on leave, again leaving the "Selected" label alone.
    ''' </summary>
    Private Sub lblNumber_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            If sender.Tag <> "Selected" Then
                sender.ForeColor = clrText

            End If

        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Hands the clicked page label and the panel that holds it to ChangePage.
    ''' </summary>
    Private Sub lblNumber_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Try
            ChangePage(CType(sender, Label), CType(sender.Parent, Panel))

        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' The next page's label is found by name as one past the current page, in the same container
    ''' as the arrow. On the last page no such label exists, Item returns Nothing, and reading its
    ''' Parent throws into ErrorProcess.
    ''' </summary>
    Private Sub pctNext_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim lblPageNumber As New Label

        Try
            lblPageNumber = CType(sender.parent.Controls.Item("lblNumber" & CStr(intPicturelblNumberSelected + 1)), Label)
            ChangePage(lblPageNumber, CType(lblPageNumber.Parent, Panel))

        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Mirrors pctNext_Click. On page 1 the lookup asks for "lblNumber0", which takes the same
    ''' not-found path.
    ''' </summary>
    Private Sub pctPrevious_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim lblPageNumber As New Label

        Try
            lblPageNumber = CType(sender.parent.Controls.Item("lblNumber" & CStr(intPicturelblNumberSelected - 1)), Label)
            ChangePage(lblPageNumber, CType(lblPageNumber.Parent, Panel))

        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Page labels are numbered from 1 to intNoPageNavButtonsAvailable. Blanking each Tag lets the
    ''' hover handlers colour every label again. With a count of 0 the loop does nothing.
    ''' </summary>
    Private Sub RemoveLabelHighlightColours(ByVal pnlThumbnail As System.Windows.Forms.Panel)

        Dim intLabel As Short
        Dim lblPageNumber As Label

        Try
            intLabel = 0

            For intLabel = 1 To intNoPageNavButtonsAvailable
                lblPageNumber = New Label
                lblPageNumber = CType(pnlThumbnail.Controls("lblNumber" & (intLabel)), Label)
                lblPageNumber.ForeColor = clrText
                lblPageNumber.Tag = ""
            Next

        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Removes all dynamically added controls from the artist and track thumbnail panels. It then
    ''' zeroes the shared counters and clears the Loaded flags, so the next thumbnail load starts
    ''' from nothing.
    ''' </summary>
    Private Sub ResetPictureThumbnails()

        'Reset Picture Variables
        Try
            pnlArtistThumbnail.Controls.Clear()
            pnlTrackThumbnail.Controls.Clear()
            intNumberPicturesWide = 0
            intNumberPicturesHigh = 0
            intNumberOfPicturePages = 0
            IntNumberPicturesPerPage = 0
            IntPictureCurrentPageNumber = 0
            intNumberOfPictures = 0
            intPicturelblNumberSelected = 0
            intPictureSourceID = 0
            intSelPictureNumber = 0
            intMaxPictureSequenceNumber = 0
            intNoPageNavButtonsAvailable = 0
            intNumberPageNavButtons = 0
            blnViewLargeThumbnailLoaded = False
            blnViewMediumThumbnailLoaded = False
            blnViewSmallThumbnailLoaded = False

        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub

#End Region

#Region "  DataGridView Routines  "

    ''' <summary>
    ''' Shared by three grids. Changes made while blnInitialLoad or blnDataGridFormatting is set are
    ''' ignored, so only width changes made by the user reach ChangeColumnWidth.
    ''' </summary>
    Private Sub DataGrid_ColumnWidthChanged(ByVal sender As Object, _
                                            ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) _
                                            Handles dgvAlbumsWithSameSong.ColumnWidthChanged, _
                                                    dgvWishlist.ColumnWidthChanged, _
                                                    dgvAlbumDetails.ColumnWidthChanged

        Dim row As DataGridViewRow

        Try

            If blnInitialLoad Or blnDataGridFormatting Then Exit Sub

            ChangeColumnWidth(CType(sender, DataGridView), sender.Name, e.Column.Name)

            Try
                ' Deselects the first selected row in two of the grids. Any error here is
                ' swallowed so the row resizing below still runs.
                If dgvAlbumDetails.SelectedRows.Count > 0 Then dgvAlbumDetails.Rows(dgvAlbumDetails.SelectedRows(0).Index).Selected = False
                If dgvAlbumsWithSameSong.SelectedRows.Count > 0 Then dgvAlbumsWithSameSong.Rows(dgvAlbumsWithSameSong.SelectedRows(0).Index).Selected = False
            Catch
            End Try

            ' Only the albums-with-same-song grid re-fits its row heights after a width change,
            ' with 50 pixels as the minimum for each row.
            If sender.name = dgvAlbumsWithSameSong.Name Then

                For Each row In sender.rows
                    sender.AutoResizeRow(row.Index)

                    If sender.Rows(row.Index).Height < 50 Then
                        sender.Rows(row.Index).Height = 50

                    End If

                Next

            End If

        Catch ex As Exception
            ErrorProcess(ex)

        End Try
    End Sub

    ''' <summary>
    ''' When ChangeColumnOrder reports True, the header context menus of both the album-details grid
    ''' and the same-song grid are rebuilt, whichever grid raised the event.
    ''' </summary>
    Private Sub DataGrid_ColumnDisplayIndexChanged(ByVal sender As Object, _
                                                   ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) _
                                                   Handles dgvAlbumsWithSameSong.ColumnDisplayIndexChanged, _
                                                           dgvWishlist.ColumnDisplayIndexChanged, _
                                                           dgvAlbumDetails.ColumnDisplayIndexChanged

        Try

            If blnInitialLoad Or blnDataGridFormatting Then Exit Sub

            If ChangeColumnOrder(CType(sender, DataGridView), sender.Name) Then

                PopulateContextMenuStrip(dgvAlbumDetails.Name, cmsDgvAlbumDetailsColumnHeader)
                PopulateContextMenuStrip(dgvAlbumsWithSameSong.Name, cmsDgvAlbumsWithSameSongColumnHeader)

                Try
                    sender.ClearSelection()
                Catch
                End Try

            End If

        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Each row paint is handed to PaintRowWithoutFocusRectangle.
    ''' </summary>
    Private Sub DataGrid_RowPrePaint(ByVal sender As Object, _
                                     ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) _
                                     Handles dgvAlbumsWithSameSong.RowPrePaint, _
                                             dgvWishlist.RowPrePaint, _
                                             dgvAlbumDetails.RowPrePaint

        Try
            PaintRowWithoutFocusRectangle(CType(sender, DataGridView), e)

        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Any key released in these grids clears their selection.
    ''' </summary>
    Private Sub DataGrid_KeyUp(ByVal sender As Object, _
                               ByVal e As System.Windows.Forms.KeyEventArgs) _
                               Handles dgvAlbumsWithSameSong.KeyUp, _
                                       dgvWishlist.KeyUp, _
                                       dgvAlbumDetails.KeyUp

        Try
            sender.ClearSelection()

        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub

#End Region

#Region "  Menu Item Controls  "

    ''' <summary>
    ''' The order here matters. The restart check comes first. LoadReferenceData then refreshes
    ''' clsReferenceData, so UseColourScheme and the view settings read below hold the values just
    ''' saved. Only the sections flagged in ReferencesToLoad are refreshed.
    ''' </summary>
    Private Sub mnuToolsOptions_Click(ByVal sender As Object, _
                                  ByVal e As System.EventArgs) _
                                  Handles mnuToolsOptions.Click

        Try
            Cursor = System.Windows.Forms.Cursors.WaitCursor

            OpenForm(frmOptions)

            If ReferencesToLoad.RestartRequired Then
                RequestApplicationRestart("")

            End If

            LoadReferenceData(False)

            ' A changed colour scheme is reloaded in place when schemes are in use; turning
            ' schemes off asks for a restart instead.
            If ReferencesToLoad.ReloadColourScheme Then
                If clsReferenceData.UseColourScheme Then
                    ReloadColourScheme()

                Else
                    RequestApplicationRestart("")

                End If
            End If

            If ReferencesToLoad.PopulateTreeviewMenu Then
                PopulateTreeviewMenu()
                PopulateTreeview(True, False, False)

            End If

            If ReferencesToLoad.RebuildViewMenu Then
                InitalViewMenuControl()

            End If

            If ReferencesToLoad.PopulateTreeview Then
                PopulateTreeview(False, True, False)

            End If

            ' Avoids a second plain treeview refresh when the flagged refresh above has already
            ' run.
            If ReferencesToLoad.MainScreenDisplay And Not ReferencesToLoad.PopulateTreeview Then
                PopulateTreeview(False, False, False)

            End If

            If ReferencesToLoad.SetThumbnailPanelsScrollbarStatus Then
                SetThumbnailPanelsScrollbarStatus()

            End If

            If ReferencesToLoad.DisplayToolbars Then
                DisplayToolbars()

            End If

            ' Clears the ReferencesToLoad flags so the next visit to Options acts only on changes
            ' made then.
            ResetReferencesToLoadVariables()
            Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Shared by the menu item and the toolbar button. The treeview is refreshed afterwards so it
    ''' shows any edits.
    ''' </summary>
    Private Sub mnuAlbumMaintainAlbum_Click(ByVal sender As Object, _
                                            ByVal e As System.EventArgs) _
                                            Handles mnuAlbumMaintainAlbum.Click, _
                                                    tbrMainbtnAlbumMaintain.Click

        Try
            Cursor = System.Windows.Forms.Cursors.WaitCursor
            modLaunchForms.MaintainAlbum(SelectedNode.AlbumID)
            PopulateTreeview(False, False, False)
            Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the album of the selected node and then refreshes the treeview so the deleted entry
    ''' goes away.
    ''' </summary>
    Private Sub mnuAlbumDeleteAlbum_Click(ByVal sender As Object, _
                                          ByVal e As System.EventArgs) _
                                          Handles mnuAlbumDeleteAlbum.Click, _
                                                  tbrMainbtnAlbumDelete.Click

        Try
            Cursor = System.Windows.Forms.Cursors.WaitCursor
            modLaunchForms.DeleteAlbum(SelectedNode.AlbumID)
            PopulateTreeview(False, False, False)
            Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' After the album art view, the selected artist and album objects are reset.
    ''' </summary>
    Private Sub mnuAlbumViewAlbumArt_Click(ByVal sender As Object, _
                                           ByVal e As System.EventArgs) _
                                           Handles mnuAlbumViewAlbumArt.Click

        Try
            Cursor = System.Windows.Forms.Cursors.WaitCursor
            modLaunchForms.MorePicturesAlbum(SelectedNode.AlbumID)

            ResetArtistClass(clsSelectedArtist)
            ResetAlbumClass(clsSelectedAlbum)
            Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the summary for the selected album only. Nothing is refreshed afterwards.
    ''' </summary>
    Private Sub mnuAlbumAlbumSummary_Click(ByVal sender As Object, _
                                           ByVal e As System.EventArgs) _
                                           Handles mnuAlbumAlbumSummary.Click

        Try
            Cursor = System.Windows.Forms.Cursors.WaitCursor
            modLaunchForms.AlbumSummary(SelectedNode.AlbumID)
            Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' A node with no SongID is treated as a track. rsTrack is filtered to that track to read its
    ''' FK_SongID: track 42 with FK_SongID 7 opens song 7, and FK_SongID 0 opens nothing. The filter
    ''' is then removed so rsTrack shows all rows again.
    ''' </summary>
    Private Sub mnuSongMaintainSong_Click(ByVal sender As Object, _
                                               ByVal e As System.EventArgs) _
                                               Handles mnuSongMaintainSong.Click, _
                                                       tbrMainbtnSongMaintain.Click

        Try
            Cursor = System.Windows.Forms.Cursors.WaitCursor
            If SelectedNode.SongID = 0 Then
                rsTrack.Filter = "Id = " & CStr(SelectedNode.TrackID)
                If rsTrack.Fields("FK_SongID").Value > 0 Then modLaunchForms.MaintainSong(rsTrack.Fields("Fk_SongID").Value, True)
                rsTrack.Filter = ADODB.FilterGroupEnum.adFilterNone

            Else
                modLaunchForms.MaintainSong(SelectedNode.SongID, True)

            End If

            PopulateTreeview(False, False, False)
            Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Uses the same track-to-song lookup as mnuSongMaintainSong_Click, but opens the lyrics
    ''' editor.
    ''' </summary>
    Private Sub mnuSongMaintainLyrics_Click(ByVal sender As Object, _
                                            ByVal e As System.EventArgs) _
                                            Handles mnuSongMaintainLyrics.Click, _
                                                    tbrMainbtnLyricsMaintain.Click

        Try
            Cursor = System.Windows.Forms.Cursors.WaitCursor

            If SelectedNode.SongID = 0 Then
                rsTrack.Filter = "Id = " & CStr(SelectedNode.TrackID)
                If rsTrack.Fields("FK_SongID").Value > 0 Then modLaunchForms.MaintainSongLyrics(rsTrack.Fields("Fk_SongID").Value)
                rsTrack.Filter = ADODB.FilterGroupEnum.adFilterNone

            Else
                modLaunchForms.MaintainSongLyrics(SelectedNode.SongID)

            End If

            PopulateTreeview(False, False, False)
            Cursor = System.Windows.Forms.Cursors.Default


        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Passes SelectedNode.SongID directly, without the track lookup used by the maintain handlers,
    ''' so a track node passes 0.
    ''' </summary>
    Private Sub mnuSongDeleteSong_Click(ByVal sender As Object, _
                                        ByVal e As System.EventArgs) _
                                        Handles mnuSongDeleteSong.Click, _
                                                tbrMainbtnSongDelete.Click

        Try
            Cursor = System.Windows.Forms.Cursors.WaitCursor
            modLaunchForms.DeleteSong(SelectedNode.SongID)
            PopulateTreeview(False, False, False)
            Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub

#End Region

End Class
