' Deletes rows from the ADO recordsets that hold the catalogue. It handles discs with their
' tracks, discographies with their artist links, iTunes and MP3 albums with their track ranges,
' pictures, and lookup rows such as genres, formats, media and labels. Each lookup delete follows
' one pattern: filter the referencing recordset on the foreign key and refuse with a message box
' when RecordCount is above zero; otherwise filter the lookup recordset to the one id and delete
' that row. Child rows are removed before their parent, and filters are reset to adFilterNone on
' the normal path so later code sees full recordsets. Exceptions are passed to ErrorProcess rather
' than thrown to the caller.
Partial Module modMaintainData

    Private Function DeleteDisc(ByVal DiscID As Integer) As Boolean

        Try

            ' Tracks are removed before the disc so that no track is left pointing at a deleted
            ' FK_DiscID.
            With rsTrack
                .Filter = "FK_DiscID =" & DiscID
                ' The loop walks the filtered view: Delete removes the current row and MoveNext
                ' steps to the next match until EOF. If the disc has no tracks, EOF is already
                ' true and nothing is deleted.
                Do While Not .EOF
                    .Delete()
                    .MoveNext()
                Loop
                .Filter = adFilterNone
            End With

            With rsDisc
                ' Delete acts only on the current row, so this filter must make the target disc
                ' current before it is removed.
                .Filter = "id = " & DiscID
                .Delete()
                .Filter = adFilterNone
            End With

            ' tidy up
            updateDetails.DiscMajorUpdate = True
            updateDetails.DiscMinorUpdate = True

        Catch ex As Exception
            ' A failure part way through leaves any tracks already deleted and skips the update
            ' flags; the exception goes to ErrorProcess instead of the caller.
            ErrorProcess(ex)
        End Try

    End Function
    ''' <summary>
    ''' Removes a discography in dependency order: its artist links, then its wishlist references,
    ''' then the discography row, and last the four refresh calls.
    ''' </summary>
    Private Function DeleteDiscography(ByVal DiscographyID As Integer) As Boolean


        Try

            ' delete artists from rsDiscography/Artist

            With rsDiscographyArtist
                ' This artist filter stays on until after the discography row is gone and is
                ' cleared only then.
                .Filter = "FK_DiscographyID = " & DiscographyID
                Do While Not .EOF
                    .Delete()
                    .MoveNext()
                Loop
            End With

            ' delete discography from wishlist
            With rsWishlist
                ' Wishlist entries are kept rather than deleted: each matching row gets
                ' FK_DiscographyID set to 0 and is saved with Update, which detaches it from the
                ' removed discography.
                .Filter = "FK_DiscographyID = " & DiscographyID
                Do While Not .EOF
                    .Fields("FK_DiscographyID").Value = 0
                    .Update()
                    .MoveNext()
                Loop
                .Filter = adFilterNone

            End With

            With rsDiscography
                ' Filtering on ID makes the target discography the current row, so Delete removes
                ' exactly that row.
                .Filter = "ID  = " & DiscographyID
                .Delete()
                .Update()
                .Filter = adFilterNone
            End With

            ' clear discographyArtist Filter
            rsDiscographyArtist.Filter = adFilterNone

            ' tidy up
            discographyArtistRoleUpdate()
            discographyArtistUpdate()
            discographyMajorUpdate()
            discographyMinorUpdate()

        Catch ex As Exception
            ' Any exception skips the artist filter reset and the four refresh calls, and is
            ' handed to ErrorProcess.
            ErrorProcess(ex)
        End Try

    End Function
    ''' <summary>
    ''' Refuses the delete while any discography still references the group. Returns True only when
    ''' the group row was removed.
    ''' </summary>
    Private Function DeleteDiscographyGroup(ByVal groupID As Integer, ByVal groupName As String) As Boolean

        ' validation
        ' discography group can only be deleted if currently unused

        Try

            ' Starting at False means the refusal branch and the error path both report that
            ' nothing was deleted.
            DeleteDiscographyGroup = False

            With rsDiscography
                .Filter = "FK_DiscographyGroupID = " & groupID
                ' Example: if 3 discographies pass the filter, RecordCount is 3, the message reads
                ' "is used by 3 discography albums" and the group is kept. A count of 0 falls to
                ' Case Else, which deletes the group.
                Select Case .RecordCount
                    Case Is > 0
                        ' A count of exactly 1 picks the singular wording; any larger count uses
                        ' the plural.
                        If .RecordCount = 1 Then
                            DisplayErrorMessageBox("Delete Disallowed", "Delete Discography Group", "Discography Group '" & groupName & "' is used by " & .RecordCount & " discography album", MsgBoxStyle.OkOnly)
                        Else
                            DisplayErrorMessageBox("Delete Disallowed", "Delete Discography Group", "Discography Group '" & groupName & "' is used by " & .RecordCount & " discography albums", MsgBoxStyle.OkOnly)
                        End If

                        ' clear discography filter
                        .Filter = adFilterNone

                    Case Else
                        ' delete discography group

                        With rsDiscographyGroup
                            ' The id filter makes the group row current so Delete removes only
                            ' that row.
                            .Filter = "id = " & groupID
                            .Delete()
                            .Filter = adFilterNone
                        End With

                        DeleteDiscographyGroup = True
                End Select
                ' Clearing the discography filter here covers both branches of the Select Case.
                .Filter = adFilterNone
            End With

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function
    ''' <summary>
    ''' Same guard as the group delete, but references are counted through Fk_FormatID on
    ''' discographies before the format row is removed.
    ''' </summary>
    Private Function DeleteFormat(ByVal FormatID As Integer, ByVal FormatName As String) As Boolean

        ' validation
        ' format can only be deleted if currently unused

        Try

            DeleteFormat = False

            With rsDiscography
                .Filter = "Fk_FormatID = " & FormatID
                ' Example: a format used by one discography gives RecordCount 1 and the message
                ' "is used by 1 discography album". The format stays and the function returns
                ' False.
                Select Case .RecordCount
                    Case Is > 0
                        If .RecordCount = 1 Then
                            DisplayErrorMessageBox("Delete Disallowed", "Delete Format", "Format '" & FormatName & "' is used by " & .RecordCount & " discography album", MsgBoxStyle.OkOnly)
                        Else

                            DisplayErrorMessageBox("Delete Disallowed", "Delete Format", "Format '" & FormatName & "' is used by " & .RecordCount & " discography albums", MsgBoxStyle.OkOnly)
                        End If

                        ' clear discography filter
                        .Filter = adFilterNone

                    Case Else
                        ' delete format

                        With rsFormat
                            ' Only after the usage count proved zero is the format row made
                            ' current and deleted.
                            .Filter = "id = " & FormatID
                            .Delete()
                            .Filter = adFilterNone
                        End With

                        DeleteFormat = True
                End Select
                .Filter = adFilterNone
            End With

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function
    ''' <summary>
    ''' Genre usage is checked against albums, not discographies. The genre is deleted only when no
    ''' album carries that Fk_GenreID.
    ''' </summary>
    Private Function DeleteGenre(ByVal GenreID As Integer, ByVal GenreName As String) As Boolean

        ' validation
        ' genre can only be deleted if currently unused

        Try

            DeleteGenre = False

            With rsAlbum
                .Filter = "Fk_GenreID = " & GenreID
                ' Example: two albums with this genre give RecordCount 2 and the plural "is used
                ' by 2 albums"; zero albums lead to the delete.
                Select Case .RecordCount
                    Case Is > 0
                        If .RecordCount = 1 Then
                            DisplayErrorMessageBox("Delete Disallowed", "Delete Genre", "Genre '" & GenreName & "' is used by " & .RecordCount & " album", MsgBoxStyle.OkOnly)
                        Else
                            DisplayErrorMessageBox("Delete Disallowed", "Delete Genre", "Genre '" & GenreName & "' is used by " & .RecordCount & " albums", MsgBoxStyle.OkOnly)
                        End If

                        ' clear album filter
                        .Filter = adFilterNone

                    Case Else
                        ' delete genre

                        With rsGenre
                            .Filter = "id = " & GenreID
                            .Delete()
                            .Filter = adFilterNone
                        End With
                        DeleteGenre = True
                End Select
                .Filter = adFilterNone
            End With

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function
    ''' <summary>
    ''' Removes an iTunes album and each track whose TrackID falls in the album's StartTrackNo to
    ''' EndTrackNo range. Returns True only if every step completes; an exception leaves it False.
    ''' </summary>
    Public Function DeleteItunesAlbum(ByVal AlbumID As Integer) As Boolean

        DeleteItunesAlbum = False

        Try

            ' delete itunes tracks for deleted album

            With rsItunesAlbum
                ' The album filter must come first because its current row supplies the range
                ' bounds read inside the inner block.
                .Filter = "Id = " & AlbumID

                ' Inside this nested With, the leading dot refers to rsItunesTrack, so the album
                ' recordset has to be named in full.
                With rsItunesTrack

                    ' Example: StartTrackNo 101 and EndTrackNo 112 give the filter "TrackID >=101
                    ' and  TrackID <= 112", an inclusive range of 12 tracks. The bounds are joined
                    ' straight from the field values.
                    .Filter = "TrackID >=" & rsItunesAlbum.Fields("StartTrackNo").Value & " and  TrackID <= " & rsItunesAlbum.Fields("EndTrackNo").Value
                    Do While Not .EOF
                        .Delete()
                        .MoveNext()
                    Loop

                    ' The album row is deleted last because its range fields were needed to build
                    ' the track filter. It is still the current row under the album filter.
                    rsItunesAlbum.Delete()

                    'clear filters
                    .Filter = adFilterNone
                    rsItunesAlbum.Filter = adFilterNone

                End With
            End With

            DeleteItunesAlbum = True

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function
    ''' <summary>
    ''' Does the same as the iTunes delete over the MP3 album and track recordsets. Tracks in the
    ''' album's inclusive TrackID range go before the album row.
    ''' </summary>
    Public Function DeleteMP3Album(ByVal AlbumID As Integer) As Boolean

        DeleteMP3Album = False

        Try

            ' delete mp3 tracks for deleted album

            With rsMP3Album
                .Filter = "Id = " & AlbumID

                With rsMP3Track

                    ' Both bounds are inclusive, so an album whose start and end numbers are equal
                    ' removes exactly one track.
                    .Filter = "TrackID >=" & rsMP3Album.Fields("StartTrackNo").Value & " and  TrackID <= " & rsMP3Album.Fields("EndTrackNo").Value
                    Do While Not .EOF
                        .Delete()
                        .MoveNext()
                    Loop

                    rsMP3Album.Delete()

                    'clear filters
                    .Filter = adFilterNone
                    rsMP3Album.Filter = adFilterNone

                End With
            End With

            DeleteMP3Album = True

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function
    ''' <summary>
    ''' Checks album usage through FK_Mediaid, and on a successful delete also calls
    ''' mediaTypeMajorUpdate.
    ''' </summary>
    Private Function DeleteMedia(ByVal MediaID As Integer, ByVal MediaName As String) As Boolean

        ' validation
        ' media can only be deleted if currently unused

        Try

            DeleteMedia = False

            With rsAlbum
                ' The album filter is cleared before the media filter is set, and is cleared again
                ' after the With block so both branches end unfiltered.
                .Filter = adFilterNone
                .Filter = "FK_Mediaid = " & MediaID
                Select Case .RecordCount
                    Case Is > 0
                        If .RecordCount = 1 Then
                            DisplayErrorMessageBox("Delete Disallowed", "Delete Media", "Media '" & MediaName & "' is used by " & .RecordCount & " album", MsgBoxStyle.OkOnly)
                        Else
                            DisplayErrorMessageBox("Delete Disallowed", "Delete Media", "Media '" & MediaName & "' is used by " & .RecordCount & " albums", MsgBoxStyle.OkOnly)
                        End If

                        ' clear album filter
                        .Filter = adFilterNone

                    Case Else
                        ' delete media

                        With rsMedia
                            .Filter = "id = " & MediaID
                            .Delete()
                            .Filter = adFilterNone
                        End With

                        ' The True result and the media-type refresh happen only in the delete
                        ' branch; a refused delete triggers no refresh.
                        DeleteMedia = True

                        ' discography format major update - predicate availability
                        mediaTypeMajorUpdate()

                End Select
            End With
            rsAlbum.Filter = adFilterNone

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function
    ''' <summary>
    ''' Two guards apply: no media row may reference the type through FK_MediaTypeID, and the type's
    ''' own AllowEdit field must be true.
    ''' </summary>
    Private Function DeleteMediaType(ByVal MediaTypeID As Integer, ByVal MediaTypeName As String) As Boolean

        ' validation
        ' media can only be deleted if currently unused or not in use
        ' protected from deletion if AllowEdit = false

        Try

            DeleteMediaType = False

            With rsMedia
                .Filter = "FK_MediaTypeID = " & MediaTypeID

                ' Usage is counted on the filtered rsMedia, and the message reports that count of
                ' media rows.
                Select Case .RecordCount
                    Case Is > 0
                        If rsAlbum.RecordCount = 1 Then
                            DisplayErrorMessageBox("Delete Disallowed", "Delete Media Type", "Media Type '" & MediaTypeName & "' is used by " & .RecordCount & " media", MsgBoxStyle.OkOnly)
                        Else
                            DisplayErrorMessageBox("Delete Disallowed", "Delete Media Type", "Media Type '" & MediaTypeName & "' is used by " & .RecordCount & " media", MsgBoxStyle.OkOnly)
                        End If

                        ' clear media filter
                        .Filter = adFilterNone

                    Case Else
                        ' delete media type
                        With rsMediaType
                            .Filter = "id = " & MediaTypeID
                            ' AllowEdit is read from the filtered media type row. A protected type
                            ' is kept, a message calls it protected, and the function returns
                            ' False.
                            If .Fields("AllowEdit").Value Then
                                .Delete()
                                DeleteMediaType = True
                            Else
                                DisplayErrorMessageBox("Delete Disallowed", "Delete Media Type", "Media Type '" & MediaTypeName & "' is protected from deletion", MsgBoxStyle.OkOnly)
                                DeleteMediaType = False
                            End If

                            ' The filter is cleared and both media-type refreshes run whether or
                            ' not AllowEdit allowed the delete.
                            .Filter = adFilterNone

                            ' discography format major update - predicate availability
                            mediaTypeMajorUpdate()

                            ' discography format minor update - predicate availability
                            mediaTypeMinorUpdate()

                        End With

                End Select

                'clear media filter
                .Filter = adFilterNone
            End With

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function
    ''' <summary>
    ''' Merchant usage is counted over albums by FK_MerchantID. The merchant is deleted only when
    ''' the count is zero, and the function then returns True.
    ''' </summary>
    Private Function DeleteMerchant(ByVal MerchantID As Integer, ByVal MerhcantName As String) As Boolean

        ' validation
        ' merchant can only be deleted if currently unused

        Try

            DeleteMerchant = False

            With rsAlbum
                ' RecordCount on the filtered view gives the number of albums bought from this
                ' merchant, which decides the branch below.
                .Filter = "FK_MerchantID = " & MerchantID
                Select Case .RecordCount
                    Case Is > 0
                        If .RecordCount = 1 Then
                            DisplayErrorMessageBox("Delete Disallowed", "Delete Merchant", "Merchant '" & MerhcantName & "' is used by " & .RecordCount & " album", MsgBoxStyle.OkOnly)
                        Else
                            DisplayErrorMessageBox("Delete Disallowed", "Delete Merchant", "Merchant '" & MerhcantName & "' is used by " & .RecordCount & " albums", MsgBoxStyle.OkOnly)
                        End If

                        ' clear album filter
                        .Filter = adFilterNone

                    Case Else
                        ' delete merchant

                        With rsMerchant
                            .Filter = "id = " & MerchantID
                            .Delete()
                            .Filter = adFilterNone
                        End With

                        DeleteMerchant = True
                End Select
                .Filter = adFilterNone
            End With

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function
    ''' <summary>
    ''' Packaging is guarded by the albums that reference it through Fk_PackagingID. The row is
    ''' deleted only when none do.
    ''' </summary>
    Private Function DeletePackaging(ByVal PackagingID As Integer, ByVal PackagingName As String) As Boolean

        ' validation
        ' packaging can only be deleted if currently unused

        Try

            DeletePackaging = False

            With rsAlbum
                .Filter = "Fk_PackagingID = " & PackagingID
                ' Example: one album with this packaging shows "is used by 1 album" and returns
                ' False; none leads to the delete and True.
                Select Case .RecordCount
                    Case Is > 0
                        If .RecordCount = 1 Then
                            DisplayErrorMessageBox("Delete Disallowed", "Delete Packaging", "Packaging '" & PackagingName & "' is used by " & .RecordCount & " album", MsgBoxStyle.OkOnly)
                        Else
                            DisplayErrorMessageBox("Delete Disallowed", "Delete Packaging", "Packaging '" & PackagingName & "' is used by " & .RecordCount & " albums", MsgBoxStyle.OkOnly)
                        End If

                        ' clear album filter
                        .Filter = adFilterNone

                    Case Else
                        ' delete packaging

                        With rsPackaging
                            .Filter = "id = " & PackagingID
                            .Delete()
                            .Filter = adFilterNone
                        End With
                        DeletePackaging = True
                End Select
                .Filter = adFilterNone
            End With

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function
    ''' <summary>
    ''' Deletes all pictures attached to one source. A source is matched on both its numeric id and
    ''' its type string, so pictures with the same id but another type are left alone.
    ''' </summary>
    Private Sub DeletePictures(ByVal SourceID As Integer, ByVal SourceType As String)

        Try

            With rsPicture
                ' SourceType sits between single quotes in the filter, so it goes through
                ' FormatApostrophe first. SourceID is numeric and is joined in unquoted.
                .Filter = "SourceId = " & SourceID & " and sourceType = '" & FormatApostrophe(SourceType) & "'"

                ' If nothing matches, EOF is true at once and no picture is deleted.
                Do While Not .EOF
                    .Delete()
                    .MoveNext()
                Loop

                ' clear filter
                .Filter = adFilterNone

            End With

        Catch ex As Exception
            ' As a Sub it reports nothing to the caller; a failure is only passed to ErrorProcess.
            ErrorProcess(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Record label usage is counted over albums by FK_RecordLabelID. The label is removed only
    ''' when no album references it.
    ''' </summary>
    Private Function DeleteRecordLabel(ByVal RecordLabelID As Integer, ByVal RecordLabelName As String) As Boolean

        ' validation
        ' record label can only be deleted if currently unused

        Try

            DeleteRecordLabel = False

            With rsAlbum
                .Filter = "FK_RecordLabelID = " & RecordLabelID
                ' Example: five albums on this label give RecordCount 5 and "is used by 5 albums",
                ' so the label is kept.
                Select Case .RecordCount
                    Case Is > 0
                        If .RecordCount = 1 Then
                            DisplayErrorMessageBox("Delete Disallowed", "Delete Record Label", "Record Label '" & RecordLabelName & "' is used by " & .RecordCount & " album", MsgBoxStyle.OkOnly)
                        Else
                            DisplayErrorMessageBox("Delete Disallowed", "Delete Record Label", "Record Label '" & RecordLabelName & "' is used by " & .RecordCount & " albums", MsgBoxStyle.OkOnly)
                        End If

                        ' clear album filter
                        .Filter = adFilterNone

                    Case Else
                        ' delete record label

                        With rsRecordLabel
                            .Filter = "id = " & RecordLabelID
                            .Delete()
                            .Filter = adFilterNone
                        End With

                        DeleteRecordLabel = True
                End Select
                .Filter = adFilterNone
            End With

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function

End Module
