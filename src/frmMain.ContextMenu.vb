' Handles clicks on the cmsControlCell context menu. The clicked item's Name picks the action, and
' for actions offered on several controls, strSelectedContextMenuControl picks where the ID comes
' from: SelectedNode, the first selected row of a grid, or intSelectedPictureAlbumID. IDs that
' must be looked up are found by narrowing a shared ADO recordset (rsTrack, rsCountry and the
' others) with Filter, then resetting it with adFilterNone. On the normal path the handler then
' resets the shared selection state, repopulates the treeview and clears the grid selections.
' blnItemClicked stays True while an action runs.
Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on the UI thread, so every called dialog or import blocks here until it returns. Any
    ''' exception from an action, such as a grid with no selected row, reaches the outer Catch,
    ''' which resets the flag and cursor and hands the error to ErrorProcess.
    ''' </summary>
    Private Sub cmsControlCell_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsControlCell.ItemClicked
        Try
            ' In the report cases this holds the node's MediaTypeID when that value is positive,
            ' and otherwise keeps -1. For example, MediaTypeID 3 sends 3 as the media selection,
            ' while MediaTypeID 0 sends -1.
            Dim intArtistID As Integer = -1
            Dim objTool As Object = e.ClickedItem
            blnItemClicked = True
            ' Only menu items run actions. Other ToolStrip item types leave before the menu is
            ' closed or the cursor is changed.
            If objTool.GetType.Name = "ToolStripMenuItem" Then

            Else
                Exit Sub
            End If

            ' sender is typed Object, so Close is late-bound and needs Option Strict Off. The menu
            ' strip closes before the selected action opens anything.
            sender.close()
            Me.Cursor = Cursors.WaitCursor

            ' Item names are matched literally and case-sensitively, so a renamed menu item
            ' silently does nothing. The report items use names with spaces, and "WishlsitAddTo"
            ' must keep that exact spelling.
            Select Case e.ClickedItem.Name
                Case "ArtistMaintain"
                    MaintainArtist(SelectedNode.ArtistID)
                Case "ArtistViewPicture"
                    MorePicturesArtist(SelectedNode.ArtistID)
                    PopulateTreeview(False, False, False)
                    ResetArtistClass(clsSelectedArtist)
                Case "AlbumAdd"
                    ' Picks what the new album is prefilled from: a wishlist row, a discography
                    ' row, or, for any other source, the tree node's artist and media.
                    Select Case strSelectedContextMenuControl
                        Case dgvWishlist.Name
                            Dim intArtistAlbumID As Integer = 0
                            ' Needs at least one selected wishlist row. With none, SelectedRows(0)
                            ' throws and the outer handler reports the error.
                            PopulateWishlistClass(clsSelectedWishlist, dgvWishlist.SelectedRows(0).Cells("ID").Value)

                            ' Keeps only the wishlist's Sequence 1 artist row. Only an exact
                            ' single match supplies the artist. Zero matches, or several, give
                            ' artist 0.
                            rsWishlistArtist.Filter = "FK_WishlistID = " & clsSelectedWishlist.ID & " and Sequence = 1"
                            If rsWishlistArtist.RecordCount = 1 Then
                                intArtistAlbumID = rsWishlistArtist.Fields("Fk_ArtistId").Value
                            Else
                                intArtistAlbumID = 0
                            End If
                            ' The filter is cleared at once, because rsWishlistArtist is a shared
                            ' recordset that other code reads unfiltered.
                            rsWishlistArtist.Filter = adFilterNone
                            ' The artist, release year, live and compilation flags and album name
                            ' come from the wishlist entry. The second, third and fourth arguments
                            ' are fixed at 0, -1 and -1.
                            AddAlbum(intArtistAlbumID, 0, -1, -1, clsSelectedWishlist.ReleaseYear, clsSelectedWishlist.Live, clsSelectedWishlist.Compilation, clsSelectedWishlist.AlbumName)
                            ' The wishlist entry is deleted after AddAlbum only when an album was
                            ' saved. The clsSelectedAlbum.ID test below decides whether the
                            ' discography gets linked.
                            If clsSelectedWishlist.ID > 0 AndAlso clsSelectedAlbum.ID > 0 Then
                                DeleteData(clsSelectedWishlist.ID, clsSelectedWishlist.AlbumName, "Wishlist")
                            End If

                            If clsSelectedAlbum.ID > 0 Then
                                ' Linking only happens when the wishlist entry points at a
                                ' discography record.
                                If clsSelectedWishlist.FK_DiscographyID > 0 Then
                                    PopulateDiscographyClass(clsSelectedDiscography, clsSelectedWishlist.FK_DiscographyID)
                                    ' A discography record that already has an album keeps it.
                                    ' Only an unlinked one (FK_AlbumID of 0 or less) gets the new
                                    ' album ID and is saved.
                                    If clsSelectedDiscography.FK_AlbumID > 0 Then

                                    Else
                                        clsSelectedDiscography.FK_AlbumID = clsSelectedAlbum.ID
                                        MaintainDiscographyRecord(clsSelectedDiscography, True, Nothing, Nothing)
                                    End If
                                    ' Reset after use so later actions don't read this
                                    ' discography's values.
                                    ResetDiscographyClass(clsSelectedDiscography)
                                End If
                            End If

                            ' Reset on every AlbumAdd from the wishlist, including when no album
                            ' was saved.
                            ResetWishlistClass(clsSelectedWishlist)
                        ' The discography grids have no fixed control to compare against. This
                        ' literal names the source, and the actual grid is fetched by the name in
                        ' strSelectedDiscographyGird.
                        Case "dgvDiscographyGrouping"

                            ' The ControlCollection string indexer returns Nothing for an unknown
                            ' name. The next line would then throw into the outer handler.
                            Dim dgvThis As DataGridView = pnlDiscography.Controls(strSelectedDiscographyGird)
                            PopulateDiscographyClass(clsSelectedDiscography, dgvThis.SelectedRows(0).Cells("ID").Value)

                            ' The artist comes from the tree node. The rating, year, live and
                            ' compilation flags and name come from the discography row.
                            AddAlbum(SelectedNode.ArtistID, 0, -1, clsSelectedDiscography.Rating, clsSelectedDiscography.ReleaseYear, _
                                  clsSelectedDiscography.Live, clsSelectedDiscography.Compilation, clsSelectedDiscography.Name)
                            ' The discography row is linked to the album only if the add produced
                            ' an album ID.
                            If clsSelectedAlbum.ID > 0 Then
                                clsSelectedDiscography.FK_AlbumID = clsSelectedAlbum.ID
                                MaintainDiscographyRecord(clsSelectedDiscography, True, Nothing, Nothing)
                            End If
                            ResetDiscographyClass(clsSelectedDiscography)
                        ' For the treeview and any other source, a positive MediaID is passed on.
                        ' Anything else becomes 0, so a MediaID of -1 is sent as 0. The media type
                        ' always comes from the node.
                        Case Else
                            If SelectedNode.MediaID > 0 Then
                                AddAlbum(SelectedNode.ArtistID, SelectedNode.MediaID, SelectedNode.MediaTypeID, -1, "", False, False, "")
                            Else
                                AddAlbum(SelectedNode.ArtistID, 0, SelectedNode.MediaTypeID, -1, "", False, False, "")
                            End If
                    End Select

                ' The tree and the multi-track grid both rely on SelectedNode.AlbumID. The detail
                ' grids read their own selected row's ID column.
                Case "AlbumMaintain"
                    Select Case strSelectedContextMenuControl
                        Case tvwMain.Name
                            MaintainAlbum(SelectedNode.AlbumID)
                        Case dgvMultiTrack.Name
                            MaintainAlbum(SelectedNode.AlbumID)
                        Case dgvAlbumDetails.Name
                            MaintainAlbum(dgvAlbumDetails.SelectedRows(0).Cells("ID").Value)
                        Case dgvAlbumsWithSameSong.Name
                            MaintainAlbum(dgvAlbumsWithSameSong.SelectedRows(0).Cells("ID").Value)
                        Case "dgvDiscographyGrouping"
                            Dim dgvThis As DataGridView = pnlDiscography.Controls(strSelectedDiscographyGird)
                            ' A discography row with no linked album (Fk_AlbumID 0) does nothing.
                            If dgvThis.SelectedRows(0).Cells("Fk_AlbumID").Value > 0 Then
                                MaintainAlbum(dgvThis.SelectedRows(0).Cells("Fk_AlbumID").Value)
                            End If
                        Case "pctArtistAlbumThumbnails"
                            MaintainAlbum(intSelectedPictureAlbumID)
                        ' This Case expression is built at run time from the selected tab: a tab
                        ' named T matches "dgvAlbumDiscTracksT". VB evaluates Case expressions in
                        ' order, so SelectedTab is only read when no earlier case matched.
                        Case "dgvAlbumDiscTracks" & tabAlbumDiscs.SelectedTab.Name
                            MaintainAlbum(SelectedNode.AlbumID)
                    End Select


                ' Takes album IDs from the same sources as AlbumMaintain, except that there is no
                ' discography-grid branch.
                Case "AlbumDelete"
                    Select Case strSelectedContextMenuControl
                        Case tvwMain.Name
                            DeleteAlbum(SelectedNode.AlbumID)
                        Case dgvMultiTrack.Name
                            DeleteAlbum(SelectedNode.AlbumID)
                        Case dgvAlbumDetails.Name
                            DeleteAlbum(dgvAlbumDetails.SelectedRows(0).Cells("ID").Value)
                        Case dgvAlbumsWithSameSong.Name
                            DeleteAlbum(dgvAlbumsWithSameSong.SelectedRows(0).Cells("ID").Value)
                        Case "pctArtistAlbumThumbnails"
                            DeleteAlbum(intSelectedPictureAlbumID)
                        Case "dgvAlbumDiscTracks" & tabAlbumDiscs.SelectedTab.Name
                            DeleteAlbum(SelectedNode.AlbumID)
                    End Select

                ' After the picture viewer returns, the shared album and artist classes are reset
                ' whatever the source.
                Case "AlbumViewArt"
                    Select Case strSelectedContextMenuControl
                        Case tvwMain.Name
                            MorePicturesAlbum(SelectedNode.AlbumID)
                        Case dgvAlbumDetails.Name
                            MorePicturesAlbum(dgvAlbumDetails.SelectedRows(0).Cells("ID").Value)
                        Case dgvAlbumsWithSameSong.Name
                            MorePicturesAlbum(dgvAlbumsWithSameSong.SelectedRows(0).Cells("ID").Value)
                        Case dgvMultiTrack.Name
                            MorePicturesAlbum(SelectedNode.AlbumID)
                        Case "pctArtistAlbumThumbnails"
                            MorePicturesAlbum(intSelectedPictureAlbumID)
                        Case "dgvAlbumDiscTracks" & tabAlbumDiscs.SelectedTab.Name
                            MorePicturesAlbum(SelectedNode.AlbumID)
                    End Select
                    ResetAlbumClass(clsSelectedAlbum)
                    ResetArtistClass(clsSelectedArtist)
                ' Source resolution is identical to AlbumViewArt, but no classes are reset
                ' afterwards.
                Case "AlbumSummary"
                    Select Case strSelectedContextMenuControl
                        Case tvwMain.Name
                            AlbumSummary(SelectedNode.AlbumID)
                        Case dgvAlbumDetails.Name
                            AlbumSummary(dgvAlbumDetails.SelectedRows(0).Cells("ID").Value)
                        Case dgvAlbumsWithSameSong.Name
                            AlbumSummary(dgvAlbumsWithSameSong.SelectedRows(0).Cells("ID").Value)
                        Case dgvMultiTrack.Name
                            AlbumSummary(SelectedNode.AlbumID)
                        Case "pctArtistAlbumThumbnails"
                            AlbumSummary(intSelectedPictureAlbumID)
                        Case "dgvAlbumDiscTracks" & tabAlbumDiscs.SelectedTab.Name
                            AlbumSummary(SelectedNode.AlbumID)
                    End Select
                Case "DiscMaintain"
                    MaintainDisc()

                Case "DiscographyAdd"
                    AddDiscography(SelectedNode.ArtistID)

                Case "DiscographyMaintain"
                    ' Only the grid named by strSelectedDiscographyGird inside pnlDiscography is
                    ' used, and the ID comes from its first selected row.
                    Dim dgvThis As DataGridView = pnlDiscography.Controls(strSelectedDiscographyGird)
                    MaintainDiscography(dgvThis.SelectedRows(0).Cells("ID").Value)

                Case "DiscographyAssociateAlbum"
                    Dim dgvThis As DataGridView = pnlDiscography.Controls(strSelectedDiscographyGird)
                    ' Passes both the row's ID and its Name cell, then clears
                    ' clsSelectedDiscography.
                    AssoicateAlbumToDiscography(dgvThis.SelectedRows(0).Cells("ID").Value, dgvThis.SelectedRows(0).Cells("Name").Value)
                    ResetDiscographyClass(clsSelectedDiscography)

                Case "DiscographyDelete"
                    Dim dgvThis As DataGridView = pnlDiscography.Controls(strSelectedDiscographyGird)
                    DeleteDiscography(dgvThis.SelectedRows(0).Cells("ID").Value)

                Case "WishlistAdd"
                    AddWishlist(SelectedNode.ArtistID)

                ' Adds the selected discography row to the wishlist, using the same grid lookup as
                ' the other discography items.
                Case "WishlsitAddTo"
                    Dim dgvThis As DataGridView = pnlDiscography.Controls(strSelectedDiscographyGird)
                    AddToWishlist(dgvThis.SelectedRows(0).Cells("ID").Value)

                Case "WishlistMaintain"
                    ' Unlike most grid cases, these two check for a selected row, so an empty
                    ' selection is silently ignored.
                    If dgvWishlist.SelectedRows.Count > 0 Then
                        MaintainWishlist(dgvWishlist.SelectedRows(0).Cells("ID").Value)
                    End If

                Case "WishlistDelete"
                    If dgvWishlist.SelectedRows.Count > 0 Then
                        DeleteWishlist(dgvWishlist.SelectedRows(0).Cells("ID").Value)
                    End If

                ' The same-song grid stores the track ID in a "TrackID" column. The disc-track
                ' grids use "ID" for it.
                Case "TrackMaintain"
                    Select Case strSelectedContextMenuControl
                        Case tvwMain.Name
                            MaintainTrack(SelectedNode.TrackID)
                        Case dgvMultiTrack.Name
                            MaintainTrack(SelectedNode.TrackID)
                        Case dgvAlbumsWithSameSong.Name
                            MaintainTrack(dgvAlbumsWithSameSong.SelectedRows(0).Cells("TrackID").Value)
                        Case "dgvAlbumDiscTracks" & tabAlbumDiscs.SelectedTab.Name
                            ' Each disc tab owns its own track grid, found by the same
                            ' "dgvAlbumDiscTracks" + tab name rule as the Case expression.
                            Dim dgvDiscTracks As DataGridView = tabAlbumDiscs.SelectedTab.Controls("dgvAlbumDiscTracks" & tabAlbumDiscs.SelectedTab.Name)
                            MaintainTrack(dgvDiscTracks.SelectedRows(0).Cells("ID").Value)
                    End Select

                ' A song node supplies its SongID directly. A track node has no SongID, so its
                ' song is found through the track record.
                Case "SongMaintain"
                    Select Case strSelectedContextMenuControl
                        Case tvwMain.Name
                            If SelectedNode.SongID > 0 Then
                                MaintainSong(SelectedNode.SongID, True)
                            Else
                                ' Narrows rsTrack to the one track. ADO field names are not
                                ' case-sensitive, so "FK_SongID" and "Fk_SongID" read the same
                                ' column. A song ID of 0 means no song is linked, and nothing
                                ' opens.
                                rsTrack.Filter = "Id = " & SelectedNode.TrackID
                                If rsTrack.Fields("FK_SongID").Value > 0 Then
                                    MaintainSong(rsTrack.Fields("Fk_SongID").Value, True)
                                End If
                                ' Resets the shared filter, but only when no exception occurred
                                ' inside this branch.
                                rsTrack.Filter = adFilterNone
                            End If

                        Case dgvMultiTrack.Name
                            ' The multi-track grid keeps the track ID in its "TrackID" column.
                            rsTrack.Filter = "Id = " & dgvMultiTrack.SelectedRows(0).Cells("TrackID").Value
                            If rsTrack.Fields("FK_SongID").Value > 0 Then
                                MaintainSong(rsTrack.Fields("Fk_SongID").Value, True)
                            End If
                            rsTrack.Filter = adFilterNone
                        Case dgvAlbumsWithSameSong.Name
                            MaintainSong(dgvAlbumsWithSameSong.SelectedRows(0).Cells("SongID").Value, True)
                        Case "dgvAlbumDiscTracks" & tabAlbumDiscs.SelectedTab.Name
                            Dim dgvDiscTracks As DataGridView = tabAlbumDiscs.SelectedTab.Controls("dgvAlbumDiscTracks" & tabAlbumDiscs.SelectedTab.Name)
                            ' The disc-track grids hold the track ID in "ID", so the same rsTrack
                            ' lookup runs on that value.
                            rsTrack.Filter = "ID = " & dgvDiscTracks.SelectedRows(0).Cells("ID").Value
                            If rsTrack.Fields("FK_SongID").Value > 0 Then
                                MaintainSong(rsTrack.Fields("Fk_SongID").Value, True)
                            End If
                            rsTrack.Filter = adFilterNone

                    End Select

                Case "SongDelete"
                    ' Always uses the tree node's SongID, whatever control the menu came from.
                    DeleteSong(SelectedNode.SongID)

                ' Resolves the song exactly as SongMaintain does, then repopulates the tree, which
                ' happens again in the common cleanup.
                Case "LyricsMaintain"
                    Select Case strSelectedContextMenuControl
                        Case tvwMain.Name
                            If SelectedNode.SongID > 0 Then
                                MaintainSongLyrics(SelectedNode.SongID)
                            Else
                                rsTrack.Filter = "Id = " & SelectedNode.TrackID
                                If rsTrack.Fields("FK_SongID").Value > 0 Then
                                    MaintainSongLyrics(rsTrack.Fields("Fk_SongID").Value)
                                End If
                                rsTrack.Filter = adFilterNone
                            End If

                        Case dgvMultiTrack.Name
                            rsTrack.Filter = "Id = " & dgvMultiTrack.SelectedRows(0).Cells("TrackID").Value
                            If rsTrack.Fields("FK_SongID").Value > 0 Then
                                MaintainSongLyrics(rsTrack.Fields("Fk_SongID").Value)
                            End If
                            rsTrack.Filter = adFilterNone
                        Case dgvAlbumsWithSameSong.Name
                            MaintainSongLyrics(dgvAlbumsWithSameSong.SelectedRows(0).Cells("SongID").Value)
                        Case "dgvAlbumDiscTracks" & tabAlbumDiscs.SelectedTab.Name
                            Dim dgvDiscTracks As DataGridView = tabAlbumDiscs.SelectedTab.Controls("dgvAlbumDiscTracks" & tabAlbumDiscs.SelectedTab.Name)
                            rsTrack.Filter = "ID = " & dgvDiscTracks.SelectedRows(0).Cells("ID").Value
                            If rsTrack.Fields("FK_SongID").Value > 0 Then
                                MaintainSongLyrics(rsTrack.Fields("Fk_SongID").Value)
                            End If
                            rsTrack.Filter = adFilterNone

                    End Select
                    PopulateTreeview(False, False, False)

                Case "LyricsImport"
                    ' This early exit skips the common cleanup, so the flag and cursor are
                    ' restored here by hand. The selection state and grid selections are left as
                    ' they are.
                    If Not IsConnectedToInternet(True) Then
                        blnItemClicked = False
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                    Select Case strSelectedContextMenuControl
                        Case tvwMain.Name
                            If SelectedNode.SongID > 0 Then
                                ' Same song resolution as LyricsMaintain. The three flags passed
                                ' are fixed for every source.
                                GetLyricsArtistUnknown(SelectedNode.SongID, True, False, True)
                            Else
                                rsTrack.Filter = "Id = " & SelectedNode.TrackID
                                If rsTrack.Fields("FK_SongID").Value > 0 Then
                                    GetLyricsArtistUnknown(rsTrack.Fields("Fk_SongID").Value, True, False, True)
                                End If
                                rsTrack.Filter = adFilterNone
                            End If

                        Case dgvMultiTrack.Name
                            rsTrack.Filter = "Id = " & dgvMultiTrack.SelectedRows(0).Cells("TrackID").Value
                            If rsTrack.Fields("FK_SongID").Value > 0 Then
                                GetLyricsArtistUnknown(rsTrack.Fields("Fk_SongID").Value, True, False, True)
                            End If
                            rsTrack.Filter = adFilterNone
                        Case dgvAlbumsWithSameSong.Name
                            GetLyricsArtistUnknown(dgvAlbumsWithSameSong.SelectedRows(0).Cells("SongID").Value, True, False, True)
                        Case "dgvAlbumDiscTracks" & tabAlbumDiscs.SelectedTab.Name
                            Dim dgvDiscTracks As DataGridView = tabAlbumDiscs.SelectedTab.Controls("dgvAlbumDiscTracks" & tabAlbumDiscs.SelectedTab.Name)
                            rsTrack.Filter = "ID = " & dgvDiscTracks.SelectedRows(0).Cells("ID").Value
                            If rsTrack.Fields("FK_SongID").Value > 0 Then
                                GetLyricsArtistUnknown(rsTrack.Fields("Fk_SongID").Value, True, False, True)
                            End If
                            rsTrack.Filter = adFilterNone

                    End Select
                    PopulateTreeview(False, False, False)
                Case "LyricsImportArtist"
                    ' The only inputs set here for the status form are clsSelectedArtist and
                    ' strImportType. Both must be set before OpenForm.
                    PopulateArtistClass(clsSelectedArtist, SelectedNode.ArtistID)
                    strImportType = "Import Lyrics For Artist"
                    OpenForm(frmImportStatus)
                    PopulateTreeview(False, False, False)

                Case "LyricsImportAlbum"
                    ' An unmatched source leaves clsSelectedAlbum holding whatever it held before
                    ' the import form opens.
                    Select Case strSelectedContextMenuControl
                        Case tvwMain.Name
                            PopulateAlbumClass(clsSelectedAlbum, SelectedNode.AlbumID)
                        Case dgvAlbumDetails.Name
                            PopulateAlbumClass(clsSelectedAlbum, dgvAlbumDetails.SelectedRows(0).Cells("ID").Value)
                        Case dgvAlbumsWithSameSong.Name
                            PopulateAlbumClass(clsSelectedAlbum, dgvAlbumsWithSameSong.SelectedRows(0).Cells("ID").Value)
                        Case "pctArtistAlbumThumbnails"

                            PopulateAlbumClass(clsSelectedAlbum, intSelectedPictureAlbumID)

                    End Select
                    ' The import type string is matched literally, like the menu names.
                    strImportType = "Import Lyrics For Album"
                    OpenForm(frmImportStatus)
                    PopulateTreeview(False, False, False)
                Case "MusicImportArtist"
                    ' Takes the artist from the tree node only.
                    ImportMusicForArtist(SelectedNode.ArtistID)

                Case "MusicImportAlbum"
                    ' Covers the tree, the album grid and the thumbnails. Other sources do
                    ' nothing.
                    Select Case strSelectedContextMenuControl
                        Case tvwMain.Name
                            ImportMusicForAlbum(SelectedNode.AlbumID)
                        Case dgvAlbumDetails.Name
                            ImportMusicForAlbum(dgvAlbumDetails.SelectedRows(0).Cells("ID").Value)
                        Case "pctArtistAlbumThumbnails"
                            ImportMusicForAlbum(intSelectedPictureAlbumID)
                    End Select

                Case "MusicImportDisc"
                    ' Disc import and disc removal are wired only for the treeview.
                    Select Case strSelectedContextMenuControl
                        Case tvwMain.Name
                            ImportMusicForDisc(SelectedNode.DiscID)
                    End Select

                Case "MusicImportFile"
                    ' Stays 0 when the source control isn't listed, and the guard below then skips
                    ' the import.
                    Dim intTrackId As Integer = 0
                    Select Case strSelectedContextMenuControl
                        Case tvwMain.Name
                            intTrackId = SelectedNode.TrackID
                        Case dgvAlbumsWithSameSong.Name
                            intTrackId = dgvAlbumsWithSameSong.SelectedRows(0).Cells("TrackID").Value
                        Case "dgvAlbumDiscTracks" & tabAlbumDiscs.SelectedTab.Name
                            Dim dgvDiscTracks As DataGridView = tabAlbumDiscs.SelectedTab.Controls("dgvAlbumDiscTracks" & tabAlbumDiscs.SelectedTab.Name)
                            intTrackId = dgvDiscTracks.SelectedRows(0).Cells("ID").Value
                    End Select
                    If intTrackId > 0 Then
                        ' Runs before the import so that the record update and the message, which
                        ' reads SelectedTrack.Name, follow the chosen track. The update and
                        ' message happen only when ImportMusicFile returns True.
                        PopulateTrackVariables(intTrackId)

                        If ImportMusicFile(intTrackId) Then
                            MaintainTrackRecord(Nothing, Nothing, Nothing, Nothing, Nothing, True)
                            DisplayMessagebox("Import Music", "Music file succesfully imported for the track " & SelectedTrack.Name, MsgBoxStyle.OkOnly)
                        End If
                    End If

                Case "MusicRemoveDisc"
                    Select Case strSelectedContextMenuControl
                        Case tvwMain.Name
                            RemoveMusic(0, SelectedNode.DiscID)
                    End Select

                ' As the calls here use PlayMusic, the first five arguments are artist, media
                ' type, album, disc and track. Exactly one ID is set per call, except that
                ' MusicPlayArtistImageKey also passes the media type.
                Case "MusicPlayFile"
                    Select Case strSelectedContextMenuControl
                        Case tvwMain.Name
                            PlayMusic(0, 0, 0, 0, SelectedNode.TrackID, True)
                        Case dgvAlbumsWithSameSong.Name
                            PlayMusic(0, 0, 0, 0, dgvAlbumsWithSameSong.SelectedRows(0).Cells("TrackID").Value, True)
                        Case "dgvAlbumDiscTracks" & tabAlbumDiscs.SelectedTab.Name
                            Dim dgvDiscTracks As DataGridView = tabAlbumDiscs.SelectedTab.Controls("dgvAlbumDiscTracks" & tabAlbumDiscs.SelectedTab.Name)
                            PlayMusic(0, 0, 0, 0, dgvDiscTracks.SelectedRows(0).Cells("ID").Value, True)
                    End Select

                Case "MusicPlayAlbum"
                    Select Case strSelectedContextMenuControl
                        Case tvwMain.Name
                            PlayMusic(0, 0, SelectedNode.AlbumID, 0, 0, True)
                        Case dgvAlbumDetails.Name
                            PlayMusic(0, 0, dgvAlbumDetails.SelectedRows(0).Cells("ID").Value, 0, 0, True)
                        Case "pctArtistAlbumThumbnails"
                            PlayMusic(0, 0, intSelectedPictureAlbumID, 0, 0, True)
                    End Select

                Case "MusicPlayDisc"
                    Select Case strSelectedContextMenuControl
                        Case tvwMain.Name
                            PlayMusic(0, 0, 0, SelectedNode.DiscID, 0, True)
                    End Select

                Case "MusicPlayArtist"
                    ' Plays by the tree node's artist alone, with no media type.
                    PlayMusic(SelectedNode.ArtistID, 0, 0, 0, 0, True)

                Case "MusicPlayArtistImageKey"
                    PlayMusic(SelectedNode.ArtistID, SelectedNode.MediaTypeID, 0, 0, 0, True)

                Case "ArtistTypeMaintain"
                    ' The filter is used only to read the current display name for
                    ' MaintainLookupData. It is cleared straight after, so the shared recordset is
                    ' unfiltered again.
                    rsArtistType.Filter = "ID = " & SelectedNode.ArtistTypeID
                    MaintainLookupData("Artist_Type", SelectedNode.ArtistTypeID, rsArtistType.Fields("Name").Value)
                    rsArtistType.Filter = adFilterNone

                Case "ComposerMaintain"
                    rsComposer.Filter = "ID = " & SelectedNode.ComposerID
                    ' Composers pass their SortName column rather than Name.
                    MaintainLookupData("Composer", SelectedNode.ComposerID, rsComposer.Fields("SortName").Value)
                    rsComposer.Filter = adFilterNone

                Case "CountryMaintain"
                    ' Placeholder nodes such as "No Country" have no lookup record, so nothing is
                    ' opened. The same text test guards Genre, Merchant, Packaging and Record
                    ' Label. Media and Artist Type have no placeholder check.
                    If (tvwMain.SelectedNode.Text = "No Country") Then
                    Else
                        rsCountry.Filter = "ID = " & SelectedNode.CountryID
                        MaintainLookupData("Country", SelectedNode.CountryID, rsCountry.Fields("Name").Value)
                        rsCountry.Filter = adFilterNone
                    End If

                Case "GenreMaintain"
                    If (tvwMain.SelectedNode.Text = "No Genre") Then
                    Else
                        rsGenre.Filter = "ID = " & SelectedNode.GenreID
                        MaintainLookupData("Genre", SelectedNode.GenreID, rsGenre.Fields("Name").Value)
                        rsGenre.Filter = adFilterNone
                    End If


                Case "MediaMaintain"
                    ' Same filter-read-reset pattern as the other lookups, with the Media table
                    ' name.
                    rsMedia.Filter = "ID = " & SelectedNode.MediaID
                    MaintainLookupData("Media", SelectedNode.MediaID, rsMedia.Fields("Name").Value)
                    rsMedia.Filter = adFilterNone

                Case "MerchantMaintain"
                    If (tvwMain.SelectedNode.Text = "No Merchant") Then
                    Else
                        rsMerchant.Filter = "ID = " & SelectedNode.MerchantID
                        MaintainLookupData("Merchant", SelectedNode.MerchantID, rsMerchant.Fields("Name").Value)
                        rsMerchant.Filter = adFilterNone
                    End If
                Case "PackagingMaintain"
                    If (tvwMain.SelectedNode.Text = "No Packaging") Then
                    Else
                        rsPackaging.Filter = "ID = " & SelectedNode.PackagingID
                        MaintainLookupData("Packaging", SelectedNode.PackagingID, rsPackaging.Fields("Name").Value)
                        rsPackaging.Filter = adFilterNone
                    End If
                Case "RecordLabelMaintain"
                    If (tvwMain.SelectedNode.Text = "No Record Label") Then
                    Else
                        rsRecordLabel.Filter = "ID = " & SelectedNode.RecordLabelID
                        MaintainLookupData("Record_Label", SelectedNode.RecordLabelID, rsRecordLabel.Fields("Name").Value)
                        rsRecordLabel.Filter = adFilterNone
                    End If

                Case "Album by Artist"
                    ' Each report case sets strReportSelected and passes one-element arrays for
                    ' the tree node's selection.
                    strReportSelected = "Album by Artist"
                    If SelectedNode.MediaTypeID > 0 Then intArtistID = SelectedNode.MediaTypeID
                    Dim intArtistsSelected(0 To 0) As Integer
                    Dim intMediaSelected(0 To 0) As Integer
                    intArtistsSelected(0) = SelectedNode.ArtistID
                    intMediaSelected(0) = intArtistID
                    ProduceAlbumByArtistReport(intArtistsSelected, intMediaSelected)

                Case "Album by Artist Detailed"
                    strReportSelected = "Album by Artist Detailed"
                    If SelectedNode.MediaTypeID > 0 Then intArtistID = SelectedNode.MediaTypeID
                    Dim intArtistsSelected(0 To 0) As Integer
                    Dim intMediaSelected(0 To 0) As Integer
                    intArtistsSelected(0) = SelectedNode.ArtistID
                    intMediaSelected(0) = intArtistID
                    ' An AlbumID of 0 or less is passed as 0.
                    If SelectedNode.AlbumID > 0 Then
                        ProduceAlbumByArtistDetailedReport(intArtistsSelected, intMediaSelected, SelectedNode.AlbumID)
                    Else
                        ProduceAlbumByArtistDetailedReport(intArtistsSelected, intMediaSelected, 0)
                    End If

                Case "Album Cover"
                    strReportSelected = "Album Cover"
                    If SelectedNode.MediaTypeID > 0 Then intArtistID = SelectedNode.MediaTypeID
                    Dim intArtistsSelected(0 To 0) As Integer
                    Dim intMediaSelected(0 To 0) As Integer
                    intArtistsSelected(0) = SelectedNode.ArtistID
                    intMediaSelected(0) = intArtistID
                    ' Same rule as the detailed report: a positive AlbumID narrows to that album,
                    ' and otherwise 0 is passed.
                    If SelectedNode.AlbumID > 0 Then
                        ProduceAlbumCoverReport(intArtistsSelected, intMediaSelected, SelectedNode.AlbumID)
                    Else
                        ProduceAlbumCoverReport(intArtistsSelected, intMediaSelected, 0)
                    End If

                Case "Song by Composer"

                    strReportSelected = "Song by Composer"
                    ' Passes only the tree node's composer.
                    Dim intComposersSelected(0 To 0) As Integer
                    intComposersSelected(0) = SelectedNode.ComposerID
                    ProduceSongByComposerReport(intComposersSelected)

                Case "Artist by Artist Type"
                    strReportSelected = "Artist by Artist Type"
                    Dim intArtistTypesSelected(0 To 0) As Integer
                    ' Passes only the tree node's artist type.
                    intArtistTypesSelected(0) = SelectedNode.ArtistTypeID
                    ProduceArtistByArtistTypeReport(intArtistTypesSelected)

                Case "Purchases by Merchant"
                    strReportSelected = "Purchases by Merchant"
                    Dim intMerchantsSelected(0 To 0) As Integer
                    Dim strPurchaseYearsSelected(0 To 0) As String
                    intMerchantsSelected(0) = SelectedNode.MerchantID
                    ' Len of Nothing or "" is 0. With no purchase year, -1 is stored in the String
                    ' array through implicit conversion, giving "-1".
                    If Len(SelectedNode.PurchaseYear) > 0 Then
                        strPurchaseYearsSelected(0) = SelectedNode.PurchaseYear
                        ProducePurchasesByMerchantReport(intMerchantsSelected, strPurchaseYearsSelected)
                    Else
                        strPurchaseYearsSelected(0) = -1
                        ProducePurchasesByMerchantReport(intMerchantsSelected, strPurchaseYearsSelected)
                    End If

                Case "Purchases by Year"
                    strReportSelected = "Purchases by Year"
                    Dim strPurchaseYearsSelected(0 To 0) As String
                    ' The year string is passed as is, with no empty check, unlike Purchases by
                    ' Merchant.
                    strPurchaseYearsSelected(0) = SelectedNode.PurchaseYear
                    ProducePurchasesByYearReport(strPurchaseYearsSelected)

                Case "Discography"
                    strReportSelected = "Discography"
                    Dim intArtistsSelected(0 To 0) As Integer
                    ' The discography report takes only the node's artist.
                    intArtistsSelected(0) = SelectedNode.ArtistID
                    ProduceDiscographyReport(intArtistsSelected)

            End Select
            ' Clears the selection state so the next menu opening has to set its source again.
            strSelectedContextMenuControl = ""
            intSelectedPictureAlbumID = 0
            PopulateTreeview(False, False, False)
            ' Each ClearSelection has its own Try so that one failure doesn't stop the rest. For
            ' example, a missing discography grid gives Nothing, and no selected tab makes
            ' SelectedTab.Name throw.
            Try
                dgvAlbumDetails.ClearSelection()
            Catch

            End Try
            Try
                ' Uses the same grid name as the discography actions. An empty or unknown name
                ' ends in the empty Catch.
                Dim dgvThis As DataGridView = pnlDiscography.Controls(strSelectedDiscographyGird)
                dgvThis.ClearSelection()
            Catch

            End Try

            Try
                dgvAlbumsWithSameSong.ClearSelection()
            Catch

            End Try

            Try
                Dim dgvThis As DataGridView = tabAlbumDiscs.SelectedTab.Controls("dgvAlbumDiscTracks" & tabAlbumDiscs.SelectedTab.Name)
                dgvThis.ClearSelection()
            Catch

            End Try
            Try
                dgvWishlist.ClearSelection()
            Catch

            End Try

            ' Reset after the cleanup so that blnItemClicked covers the whole action, including
            ' the tree refresh.
            blnItemClicked = False

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ' The error path skips the selection and filter resets above. It only restores the
            ' flag and cursor before reporting.
            blnItemClicked = False
            Me.Cursor = Cursors.Default
            ErrorProcess(ex)
        End Try

    End Sub

End Class
