' Deletes tracks, songs and wishlist entries from shared ADO recordsets, and merges one lookup
' entity into another. Each delete first filters the child link recordset (track artist, song
' composer, wishlist artist), deletes every matching row, then deletes the parent row and clears
' the filters. It then calls the matching update routines. Songs still used by a track are
' refused. MergeData routes a merge by entity name; MergeArtist moves every link row from one
' artist to another before the source artist is optionally deleted.
Imports System.Windows.Forms
Imports ADODB

Partial Module modMaintainData

#Region "DeleteTrack"
    ''' <summary>
    ''' Removes a track, its artist links and every multitrack child that shares its disc and
    ''' sequence. Returns True on success. If an exception goes to ErrorProcess, the function
    ''' returns the Boolean default False.
    ''' </summary>
    Private Function DeleteTrack(ByVal TrackID As Integer) As Boolean
        Try

            'remove related track artist entries
            rsTrackArtist.Filter = "FK_TrackID = " & TrackID
            ' Setting Filter puts the cursor on the first match. After each Delete, MoveNext steps
            ' past the deleted row, so the loop ends at EOF once no filtered rows are left.
            Do While Not rsTrackArtist.EOF
                rsTrackArtist.Delete()
                rsTrackArtist.MoveNext()
            Loop

            'delete all multitrack sequences for this track except parent track

            rsTrack.Filter = "FK_DiscID = " & rsTrack.Fields("Fk_DiscID").Value & " and Sequence = " & rsTrack.Fields("Sequence").Value & " and MultiTrackSequence >0"
            ' The disc and sequence come from the current rsTrack row, so rsTrack must sit on the
            ' track being deleted before the call. MultiTrackSequence > 0 keeps the parent row
            ' (sequence 0) out of this loop.
            Do While Not rsTrack.EOF
                'delete track artist records
                rsTrackArtist.Filter = "FK_TrackID = " & rsTrack.Fields("Id").Value
                ' Each child track's artist links are cleared before the child itself, so no
                ' TrackArtist row is left pointing at a deleted track.
                Do While Not rsTrackArtist.EOF
                    rsTrackArtist.Delete()
                    rsTrackArtist.MoveNext()
                Loop
                rsTrack.Delete()
                rsTrack.MoveNext()
            Loop

            'delete track record
            rsTrack.Filter = "id = " & TrackID
            ' The parent is deleted last, after its children are gone. The filter on id makes it
            ' the current and only visible row.
            rsTrack.Delete()

            'reset recordset filters
            rsTrack.Filter = FilterGroupEnum.adFilterNone
            ' Both shared recordsets go back to unfiltered, so later callers see all rows again.
            rsTrackArtist.Filter = FilterGroupEnum.adFilterNone

            'do updates
            trackComposerRoleUpdate()
            trackComposerUpdate()
            trackMajorUpdate()
            trackMinorUpdate()

            'track was deleted
            DeleteTrack = True
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function
#End Region

#Region "DeleteMultiTrack"
    ''' <summary>
    ''' Deletes a single track and its artist links, without touching sibling multitrack rows. Only
    ''' the major and minor track updates follow. Returns True on success and False after an error.
    ''' </summary>
    Private Function DeleteMultiTrack(ByVal TrackID As Integer) As Boolean
        Try


            rsTrackArtist.Filter = "FK_TrackID = " & TrackID
            Do While Not rsTrackArtist.EOF
                rsTrackArtist.Delete()
                rsTrackArtist.MoveNext()
            Loop

            'delete track record
            rsTrack.Filter = "id = " & TrackID
            rsTrack.Delete()

            'reset filters
            rsTrack.Filter = FilterGroupEnum.adFilterNone
            rsTrackArtist.Filter = FilterGroupEnum.adFilterNone

            'do updates
            trackMajorUpdate()
            trackMinorUpdate()

            'track was deleted
            DeleteMultiTrack = True
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function
#End Region

#Region "DeleteSong"
    ''' <summary>
    ''' Refuses the delete while any track still refers to the song. Otherwise it removes the song's
    ''' composer links and the song, then runs the song update routines.
    ''' </summary>
    Private Function DeleteSong(ByVal SongID As Integer, ByVal SongName As String) As Boolean
        Try
            ' Starts at False so that both the refused path and the error path report that nothing
            ' was deleted.
            DeleteSong = False


            'first check that song is not required by any track recordset
            rsTrack.Filter = "Fk_SongID = " & SongID
            ' RecordCount of the filtered view is the number of tracks that use the song. For
            ' example, 1 gives "used by 1 track" and 3 gives "used by 3 tracks".
            If rsTrack.RecordCount > 0 Then
                If rsTrack.RecordCount = 1 Then
                    DisplayErrorMessageBox("Delete Disallowed", "Delete Song", "Song '" & SongName & "' is used by " & rsTrack.RecordCount & " track", MsgBoxStyle.OkOnly)
                Else
                    DisplayErrorMessageBox("Delete Disallowed", "Delete Song", "Song '" & SongName & "' is used by " & rsTrack.RecordCount & " tracks", MsgBoxStyle.OkOnly)
                End If
                ' The filter is cleared on the refused path as well, because this branch returns
                ' without reaching the later reset.
                rsTrack.Filter = FilterGroupEnum.adFilterNone

            Else

                'remove related song composer entries
                rsSongComposer.Filter = "FK_Songid = " & SongID
                ' Composer links are removed before the song, so no SongComposer row is left for a
                ' deleted song.
                Do While Not rsSongComposer.EOF
                    rsSongComposer.Delete()
                    rsSongComposer.MoveNext()
                Loop

                'delete song
                rsSong.Filter = "id = " & SongID
                rsSong.Delete()

                'reset filters
                rsSong.Filter = FilterGroupEnum.adFilterNone
                rsSongComposer.Filter = FilterGroupEnum.adFilterNone
                rsTrack.Filter = FilterGroupEnum.adFilterNone

                'song was deleted
                DeleteSong = True

                'do updates
                songComposerRoleUpdate()
                songComposerUpdate()
                songMajorUpdate()
                songMinorUpdate()
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function
#End Region

#Region "DeleteWishlist"
    ''' <summary>
    ''' Removes a wishlist entry and its artist links, clears both filters and runs the wishlist
    ''' update routines. It follows the same child-then-parent order as the other deletes.
    ''' </summary>
    Private Function DeleteWishlist(ByVal WishlistID As Integer) As Boolean
        Try

            'remove related wishlist artist entries
            rsWishlistArtist.Filter = "FK_WishlistID = " & WishlistID
            Do While Not rsWishlistArtist.EOF
                rsWishlistArtist.Delete()
                rsWishlistArtist.MoveNext()
            Loop

            'delete the wishlist
            rsWishlist.Filter = "ID  = " & WishlistID
            ' After Delete, Update is called on the wishlist recordset while the filter still
            ' selects only this entry.
            rsWishlist.Delete()
            rsWishlist.Update()

            'reset filters
            rsWishlist.Filter = FilterGroupEnum.adFilterNone
            rsWishlistArtist.Filter = FilterGroupEnum.adFilterNone

            'do updates
            wishlistArtistRoleUpdate()
            wishlistArtistUpdate()
            wishlistMajorUpdate()
            wishlistMinorUpdate()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function
#End Region

#Region "MergeData"

    ''' <summary>
    ''' Routes a merge to the routine for EntityName. The name must match one of these case labels
    ''' exactly; any other value falls through and does nothing. FromID is merged into ToID, and
    ''' DeleteMerged is passed on to decide whether the source row is removed afterwards.
    ''' </summary>
    Public Sub MergeData(ByVal FromID As Integer, ByVal FromName As String, ByVal ToID As Integer, ByVal ToName As String, ByVal DeleteMerged As Boolean, ByVal EntityName As String)
        Try
            Select Case EntityName

                Case "Artist"
                    MergeArtist(FromID, FromName, ToID, ToName, DeleteMerged)

                Case "Artist_Role"
                    MergeArtistRole(FromID, FromName, ToID, ToName, DeleteMerged)

                Case "Artist_Type"
                    MergeArtistType(FromID, FromName, ToID, ToName, DeleteMerged)

                Case "Composer"
                    MergeComposer(FromID, FromName, ToID, ToName, DeleteMerged)

                Case "Composer_Role"
                    MergeComposerRole(FromID, FromName, ToID, ToName, DeleteMerged)

                Case "Country"
                    MergeCountry(FromID, FromName, ToID, ToName, DeleteMerged)

                Case "Discography_Group"
                    MergeDiscographyGroup(FromID, FromName, ToID, ToName, DeleteMerged)

                Case "Format"
                    MergeFormat(FromID, FromName, ToID, ToName, DeleteMerged)

                Case "Genre"
                    MergeGenre(FromID, FromName, ToID, ToName, DeleteMerged)

                Case "Media"
                    MergeMedia(FromID, FromName, ToID, ToName, DeleteMerged)

                Case "Merchant"
                    MergeMerchant(FromID, FromName, ToID, ToName, DeleteMerged)

                Case "Packaging"
                    MergePackaging(FromID, FromName, ToID, ToName, DeleteMerged)

                Case "Record_Label"
                    MergeRecordLabel(FromID, FromName, ToID, ToName, DeleteMerged)

                Case "Song"
                    MergeSong(FromID, FromName, ToID, ToName, DeleteMerged)

            End Select

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
#Region "Merge Artist"
    ''' <summary>
    ''' Moves every track, album, discography and wishlist link from one artist to another. Rows
    ''' that would duplicate an existing link to the target are dropped, and the remaining sequence
    ''' numbers are closed up.
    ''' </summary>
    Private Sub MergeArtist(ByVal ArtistFromID As Integer, ByVal ArtistFromName As String, ByVal ArtistToID As Integer, ByVal ArtistToName As String, ByVal DeleteMergedArtist As Boolean)
        Try
            ' Both IDs must be positive; otherwise nothing is changed. And evaluates both sides,
            ' which is harmless here because both are plain comparisons.
            If ArtistFromID > 0 And ArtistToID > 0 Then

                'get 'from' records and look for required records in 'to'
                'update track artist
                strSQl = "Select * FROM TrackArtist WHERE FK_ArtistID = " & ArtistFromID
                rsTemp = SelectGenericSQL(strSQl)
                Do While Not rsTemp.EOF
                    rsTrackArtist.Filter = "FK_TrackID = " & rsTemp.Fields("Fk_TrackID").Value & " AND FK_ArtistID = " & ArtistToID
                    ' A count above zero means the target artist is already on this track, so the
                    ' source link would be a duplicate. It is deleted instead of being re-pointed.
                    If rsTrackArtist.RecordCount > 0 Then
                        'update existing record
                        'remove from distinct sequence number out of range
                        rsTrackArtist.Filter = "FK_TrackID = " & rsTemp.Fields("Fk_TrackID").Value & " AND sequence > " & rsTemp.Fields("Sequence").Value
                        ' Rows after the removed one move up one place to close the gap. For
                        ' example, if the source row has sequence 1 and rows 2 and 3 follow, 3
                        ' becomes 2. Row 2 becomes 1 and its role is reset to 0. ADO saves each
                        ' edited row when MoveNext leaves it.
                        Do While Not rsTrackArtist.EOF
                            If rsTrackArtist.Fields("Sequence").Value > 2 Then
                                rsTrackArtist.Fields("Sequence").Value -= 1
                            Else
                                rsTrackArtist.Fields("Sequence").Value = 1
                                rsTrackArtist.Fields("Fk_ArtistRoleID").Value = 0 'set role to null
                            End If
                            rsTrackArtist.MoveNext()
                        Loop
                        rsTemp.Delete()
                        rsTemp.Update()
                    Else
                        'add new record
                        rsTemp.Fields("FK_ArtistID").Value = ArtistToID
                        rsTemp.Update()
                    End If
                    ' The track update runs once per moved or removed link, inside the loop.
                    trackMajorUpdate()
                    rsTemp.MoveNext()
                Loop

                'update album artist
                strSQl = "Select * FROM AlbumArtist WHERE FK_ArtistID = " & ArtistFromID
                rsTemp = SelectGenericSQL(strSQl)
                Do While Not rsTemp.EOF
                    ' Same duplicate check and sequence close-up as for tracks, applied per album.
                    rsAlbumArtist.Filter = "FK_AlbumID = " & rsTemp.Fields("FK_AlbumID").Value & " AND FK_ArtistID = " & ArtistToID
                    If rsAlbumArtist.RecordCount > 0 Then
                        'update existing record
                        'remove from distinct sequence number out of range
                        rsAlbumArtist.Filter = "FK_AlbumID = " & rsTemp.Fields("FK_AlbumID").Value & " AND sequence > " & rsTemp.Fields("Sequence").Value
                        Do While Not rsAlbumArtist.EOF
                            If rsAlbumArtist.Fields("Sequence").Value > 2 Then
                                rsAlbumArtist.Fields("Sequence").Value -= 1
                            Else
                                rsAlbumArtist.Fields("Sequence").Value = 1
                                rsAlbumArtist.Fields("Fk_ArtistRoleID").Value = 0 'set role to null
                            End If
                            rsAlbumArtist.MoveNext()
                        Loop
                        rsTemp.Delete()
                        rsTemp.Update()
                    Else
                        'add new record
                        rsTemp.Fields("FK_ArtistID").Value = ArtistToID
                        rsTemp.Update()
                    End If
                    albumArtistUpdate()
                    rsTemp.MoveNext()
                Loop

                'update discography artist
                strSQl = "Select * FROM DiscographyArtist WHERE FK_ArtistID = " & ArtistFromID
                rsTemp = SelectGenericSQL(strSQl)
                Do While Not rsTemp.EOF
                    ' Same pattern, keyed on the discography ID.
                    rsDiscographyArtist.Filter = "FK_DiscographyID = " & rsTemp.Fields("FK_DiscographyID").Value & " AND FK_ArtistID = " & ArtistToID
                    If rsDiscographyArtist.RecordCount > 0 Then
                        'update existing record
                        'remove from distinct sequence number out of range
                        rsDiscographyArtist.Filter = "FK_DiscographyID = " & rsTemp.Fields("FK_DiscographyID").Value & " AND sequence > " & rsTemp.Fields("Sequence").Value
                        Do While Not rsDiscographyArtist.EOF
                            If rsDiscographyArtist.Fields("Sequence").Value > 2 Then
                                rsDiscographyArtist.Fields("Sequence").Value -= 1
                            Else
                                rsDiscographyArtist.Fields("Sequence").Value = 1
                                rsDiscographyArtist.Fields("Fk_ArtistRoleID").Value = 0 'set role to null
                            End If
                            rsDiscographyArtist.MoveNext()
                        Loop
                        rsTemp.Delete()
                        rsTemp.Update()
                    Else
                        'add new record
                        rsTemp.Fields("FK_ArtistID").Value = ArtistToID
                        rsTemp.Update()
                    End If
                    discographyArtistUpdate()
                    rsTemp.MoveNext()
                Loop

                'update wishlist artist
                strSQl = "Select * FROM WishlistArtist WHERE FK_ArtistID = " & ArtistFromID
                rsTemp = SelectGenericSQL(strSQl)
                Do While Not rsTemp.EOF
                    ' Same pattern, keyed on the wishlist ID.
                    rsWishlistArtist.Filter = "FK_WishlistID = " & rsTemp.Fields("FK_WishlistID").Value & " AND FK_ArtistID = " & ArtistToID
                    If rsWishlistArtist.RecordCount > 0 Then
                        'update existing record
                        'remove from distinct sequence number out of range
                        rsWishlistArtist.Filter = "FK_WishlistID = " & rsTemp.Fields("FK_WishlistID").Value & " AND sequence > " & rsTemp.Fields("Sequence").Value
                        Do While Not rsWishlistArtist.EOF
                            If rsWishlistArtist.Fields("Sequence").Value > 2 Then
                                rsWishlistArtist.Fields("Sequence").Value -= 1
                            Else
                                rsWishlistArtist.Fields("Sequence").Value = 1
                                rsWishlistArtist.Fields("Fk_ArtistRoleID").Value = 0 'set role to null
                            End If
                            rsWishlistArtist.MoveNext()
                        Loop
                        rsTemp.Delete()
                        rsTemp.Update()
                    Else
                        'add new record
                        rsTemp.Fields("FK_ArtistID").Value = ArtistToID
                        rsTemp.Update()
                    End If
                    wishlistArtistUpdate()
                    rsTemp.MoveNext()
                Loop

                ' The links were changed through rsTemp, a separate recordset. The four shared
                ' link recordsets are closed and reopened by SelectAllRecords so that later
                ' filters run against the reloaded rows.
                CloseRecordSet(rsTrackArtist)
                CloseRecordSet(rsAlbumArtist)
                CloseRecordSet(rsDiscographyArtist)
                CloseRecordSet(rsWishlistArtist)

                SelectAllRecords(rsTrackArtist, "TrackArtist")
                SelectAllRecords(rsAlbumArtist, "AlbumArtist")
                SelectAllRecords(rsWishlistArtist, "WishlistArtist")
                SelectAllRecords(rsDiscographyArtist, "DiscographyArtist")
                strSQl = ""
                ' strSQl is emptied and rsTemp is replaced with a new, unopened Recordset, so the
                ' merge leaves no query or cursor behind.
                rsTemp = New Recordset

                ' The source artist is deleted only after all of its links have been moved or
                ' removed, so no link row still names it.
                If DeleteMergedArtist Then
                    DeleteData(ArtistFromID, ArtistFromName, "Artist")
                End If

                ' The track and album link filters are cleared after the optional delete, which
                ' may have set filters on them.
                rsTrackArtist.Filter = FilterGroupEnum.adFilterNone
                rsAlbumArtist.Filter = FilterGroupEnum.adFilterNone
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
#End Region
#End Region
End Module
