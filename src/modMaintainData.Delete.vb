' Removes albums and lookup records from the module-level ADODB recordsets. Each function either
' refuses the delete with a message box while the record is still referenced, or deletes it and
' returns True. A reference is found by setting a recordset's Filter to the foreign key and
' reading RecordCount, and the functions reset Filter to adFilterNone once they are done with it.
' The album and artist deletes also remove pictures through DeletePictures and then call the
' matching album or artist Update routines after the rows are gone. Exceptions go to ErrorProcess,
' and the Boolean result then keeps its last assigned value, which defaults to False.
Partial Module modMaintainData

#Region "Delete Existing Record"

#Region "Delete Code"

    ''' <summary>
    ''' Deletes an album's tracks, their track-artist links, its discs and its album-artist links,
    ''' and only then the album row, so no child row is left pointing at a missing album.
    ''' Discography rows are unlinked rather than deleted. The result is set to True before the
    ''' refresh calls, so an exception in one of those calls still leaves True as the return value.
    ''' </summary>
    Private Function DeleteAlbum(ByVal AlbumID As Integer) As Boolean

        Try

            With rsDiscography
                ' Discography rows that name this album are kept, but each has its album key set
                ' to 0 and is saved with Update. The filter is cleared straight after so that
                ' later code sees every discography row.
                .Filter = "FK_AlbumID = " & AlbumID
                Do While Not .EOF
                    .Fields("Fk_AlbumID").Value = 0
                    .Update()
                    .MoveNext()
                Loop
                .Filter = ADODB.FilterGroupEnum.adFilterNone
            End With


            ' For each track of the album, its track-artist rows are deleted first and then the
            ' track itself. The inner filter is rebuilt from the current track's Id on every pass,
            ' so it only ever holds that track's links.
            With rsTrack
                .Filter = "FK_Albumid = " & AlbumID
                Do While Not .EOF
                    With rsTrackArtist
                        .Filter = "FK_TrackID = " & rsTrack.Fields("Id").Value
                        Do While Not .EOF
                            .Delete()
                            .MoveNext()
                        Loop
                    End With
                    ' The track is removed only after all of its links are gone, and MoveNext then
                    ' steps past the deleted row.
                    .Delete()
                    .MoveNext()
                Loop

            End With

            ' There is no space after "=" in this filter, but it still selects the discs whose
            ' FK_Albumid equals the album ID, and each one is deleted in turn.
            With rsDisc
                .Filter = "FK_Albumid =" & AlbumID
                Do While Not .EOF
                    .Delete()
                    .MoveNext()
                Loop
            End With

            With rsAlbumArtist
                .Filter = "FK_AlbumID = " & AlbumID
                Do While Not .EOF
                    .Delete()
                    .MoveNext()
                Loop
            End With


            ' The ID filter narrows rsAlbum to the single album row. Delete acts on that current
            ' record and Update commits the change.
            With rsAlbum
                .Filter = "ID  =" & AlbumID
                .Delete()
                .Update()
            End With

            ' Picture deletion takes the ID plus a kind string, here "Album"; DeleteArtist makes
            ' the same call with "Artist".
            Call DeletePictures(AlbumID, "Album")

            DeleteAlbum = True
            ' All filters are cleared only here, so rsTrack and rsTrackArtist keep their
            ' album-scoped filters until this point.
            rsAlbum.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsDisc.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsTrack.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsTrackArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsAlbumArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
            ' These refresh routines run after the rows are deleted and the filters cleared, so
            ' they work against the full recordsets without the removed album.
            Call albumArtistRoleUpdate()
            Call albumArtistUpdate()
            Call albumCountryUpdate()
            Call albumGenreUpdate()
            Call albumMajorUpdate()
            Call albumMerchantUpdate()
            Call albumMinorUpdate()
            Call albumPackagingUpdate()
            Call albumPurchaseDateUpdate()
            Call albumRatingUpdate()
            Call albumRecordLabelUpdate()
            Call albumReleaseYearUpdate()

        Catch Ex As Exception
            ' Any failure in the deletes lands here, and the function then returns False unless
            ' the True assignment had already run.
            ErrorProcess(Ex)
        End Try

    End Function

    ''' <summary>
    ''' Checks for references in a fixed order: album links, then track links, then discography
    ''' links, then wishlist links. Only the first table with matches is reported; for example, an
    ''' artist on 2 tracks and no albums gives "Artist 'X' is used by 2 tracks". The artist row is
    ''' deleted only when all four counts are 0.
    ''' </summary>
    Private Function DeleteArtist(ByVal ArtistID As Integer, ByVal ArtsistName As String) As Boolean

        Try
            DeleteArtist = False
            ' RecordCount after filtering gives the number of links. A count of 1 picks the
            ' singular noun, and any higher count picks the plural.
            rsAlbumArtist.Filter = "FK_ArtistID = " & ArtistID
            If rsAlbumArtist.RecordCount > 0 Then
                If rsAlbumArtist.RecordCount = 1 Then
                    DisplayErrorMessageBox("Delete Disallowed", "Delete Artist", "Artist '" & ArtsistName & "' is used by " & rsAlbumArtist.RecordCount & " album", MsgBoxStyle.OkOnly)
                Else
                    DisplayErrorMessageBox("Delete Disallowed", "Delete Artist", "Artist '" & ArtsistName & "' is used by " & rsAlbumArtist.RecordCount & " albums", MsgBoxStyle.OkOnly)
                End If
                rsAlbumArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
            Else
                ' This branch is reached only when no album uses the artist. On the refusal paths
                ' below, the filters already tested (such as rsAlbumArtist's) stay applied; all
                ' four are cleared together only when the delete succeeds.
                rsTrackArtist.Filter = "FK_ArtistID = " & ArtistID
                If rsTrackArtist.RecordCount > 0 Then
                    If rsTrackArtist.RecordCount = 1 Then
                        DisplayErrorMessageBox("Delete Disallowed", "Delete Artist", "Artist '" & ArtsistName & "' is used by " & rsTrackArtist.RecordCount & " track", MsgBoxStyle.OkOnly)
                    Else
                        DisplayErrorMessageBox("Delete Disallowed", "Delete Artist", "Artist '" & ArtsistName & "' is used by " & rsTrackArtist.RecordCount & " tracks", MsgBoxStyle.OkOnly)
                    End If
                    rsTrackArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
                Else
                    rsDiscographyArtist.Filter = "Fk_ArtistId = " & ArtistID
                    If rsDiscographyArtist.RecordCount > 0 Then
                        If rsDiscographyArtist.RecordCount = 1 Then
                            DisplayErrorMessageBox("Delete Disallowed", "Delete Artist", "Artist '" & ArtsistName & "' is used by " & rsDiscographyArtist.RecordCount & " discography album", MsgBoxStyle.OkOnly)
                        Else
                            DisplayErrorMessageBox("Delete Disallowed", "Delete Artist", "Artist '" & ArtsistName & "' is used by " & rsDiscographyArtist.RecordCount & " discography albums", MsgBoxStyle.OkOnly)
                        End If
                        rsDiscographyArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
                    Else
                        rsWishlistArtist.Filter = "Fk_ArtistId = " & ArtistID
                        If rsWishlistArtist.RecordCount > 0 Then
                            If rsWishlistArtist.RecordCount = 1 Then
                                DisplayErrorMessageBox("Delete Disallowed", "Delete Artist", "Artist '" & ArtsistName & "' is used by " & rsWishlistArtist.RecordCount & " wishlist album", MsgBoxStyle.OkOnly)
                            Else
                                DisplayErrorMessageBox("Delete Disallowed", "Delete Artist", "Artist '" & ArtsistName & "' is used by " & rsWishlistArtist.RecordCount & " wishlist albums", MsgBoxStyle.OkOnly)
                            End If
                            rsWishlistArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
                        Else
                            ' Filtering on id leaves the single artist row current, so Delete
                            ' removes that row. The four link filters are then reset together.
                            rsArtist.Filter = "id = " & ArtistID
                            rsArtist.Delete()
                            rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
                            rsAlbumArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
                            rsTrackArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
                            rsDiscographyArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
                            rsWishlistArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
                            ' Pictures are removed and the artist Update routines run only after a
                            ' successful delete, by which time every filter has already been
                            ' cleared.
                            Call DeletePictures(ArtistID, "Artist")
                            DeleteArtist = True
                            Call artistArtistTypeUpdate()
                            Call artistCountryUpdate()
                            Call artistMajorUpdate()
                            Call artistMinorUpdate()
                            Call artistRoleMajorUpdate()
                        End If
                    End If
                End If

            End If

        Catch Ex As Exception
            ErrorProcess(Ex)
        End Try

    End Function

    ''' <summary>
    ''' Follows the same pattern as DeleteArtist but makes two checks on Fk_ArtistRoleID:
    ''' album-artist links first, then track-artist links. Trim turns the integer ID into text for
    ''' the filter string. No pictures are deleted and no refresh routines are called afterwards.
    ''' </summary>
    Private Function DeleteArtistRole(ByVal ArtistRoleID As Integer, ByVal ArtistRoleName As String) As Boolean

        Try
            DeleteArtistRole = False
            rsAlbumArtist.Filter = "Fk_ArtistRoleID = " & Trim(ArtistRoleID)
            If rsAlbumArtist.RecordCount > 0 Then
                If rsAlbumArtist.RecordCount = 1 Then
                    DisplayErrorMessageBox("Delete Disallowed", "Delete Artist Role", "Artist Role '" & ArtistRoleName & "' is used by " & rsAlbumArtist.RecordCount & " album", MsgBoxStyle.OkOnly)
                Else
                    DisplayErrorMessageBox("Delete Disallowed", "Delete Artist Role", "Artist Role '" & ArtistRoleName & "' is used by " & rsAlbumArtist.RecordCount & " albums", MsgBoxStyle.OkOnly)
                End If
                rsAlbumArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
            Else
                rsTrackArtist.Filter = "Fk_ArtistRoleID = " & Trim(ArtistRoleID)
                If rsTrackArtist.RecordCount > 0 Then
                    If rsTrackArtist.RecordCount = 1 Then
                        DisplayErrorMessageBox("Delete Disallowed", "Delete Artist Role", "Artist Role '" & ArtistRoleName & "' is used by " & rsTrackArtist.RecordCount & " track", MsgBoxStyle.OkOnly)
                    Else
                        DisplayErrorMessageBox("Delete Disallowed", "Delete Artist Role", "Artist Role '" & ArtistRoleName & "' is used by " & rsTrackArtist.RecordCount & " tracks", MsgBoxStyle.OkOnly)
                    End If
                    rsTrackArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
                Else
                    ' Filtering on id makes the role row current, so Delete removes it. Both link
                    ' filters are reset afterwards because neither was cleared on this path.
                    rsArtistRole.Filter = "id = " & ArtistRoleID
                    rsArtistRole.Delete()
                    rsArtistRole.Filter = ADODB.FilterGroupEnum.adFilterNone
                    rsAlbumArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
                    rsTrackArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
                    DeleteArtistRole = True
                End If
            End If

        Catch Ex As Exception
            ErrorProcess(Ex)
        End Try

    End Function

    ''' <summary>
    ''' Refuses the delete while any artist's Fk_TypeID points at this type. For example, a single
    ''' artist produces the message ending "used by 1 artist", and more than one produces the
    ''' plural.
    ''' </summary>
    Private Function DeleteArtistType(ByVal ArtistTypeID As Integer, ByVal ArtistTypeName As String) As Boolean

        Try
            DeleteArtistType = False
            rsArtist.Filter = "Fk_TypeID = " & Trim(ArtistTypeID)
            If rsArtist.RecordCount > 0 Then
                If rsArtist.RecordCount = 1 Then
                    DisplayErrorMessageBox("Delete Disallowed", "Delete Artist Type", "Artist Type '" & ArtistTypeName & "' is used by " & rsArtist.RecordCount & " artist", MsgBoxStyle.OkOnly)
                Else
                    DisplayErrorMessageBox("Delete Disallowed", "Delete Artist Type", "Artist Type '" & ArtistTypeName & "' is used by " & rsArtist.RecordCount & " artists", MsgBoxStyle.OkOnly)
                End If
                rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
            Else
                ' No artist uses the type here, so the type row is removed by its ID and both
                ' filters are reset.
                rsArtistType.Filter = "id = " & ArtistTypeID
                rsArtistType.Delete()
                rsArtistType.Filter = ADODB.FilterGroupEnum.adFilterNone
                rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
                DeleteArtistType = True
            End If

        Catch Ex As Exception
            ErrorProcess(Ex)
        End Try

    End Function

    ''' <summary>
    ''' The only check is a name match against clsReferenceData.SelectedColourScheme, so the scheme
    ''' currently selected cannot be deleted. Any other scheme is removed by its ID, and no other
    ''' table is examined.
    ''' </summary>
    Private Function DeleteColourScheme(ByVal ColourSchemeID As Integer, ByVal ColourSchemeName As String) As Boolean

        Try
            DeleteColourScheme = False
            If clsReferenceData.SelectedColourScheme = ColourSchemeName Then
                DisplayErrorMessageBox("Delete Disallowed", "Delete Colour Scheme", "Colour Scheme '" & ColourSchemeName & "' is in use ", MsgBoxStyle.OkOnly)
            Else
                rsColourScheme.Filter = "id = " & ColourSchemeID
                rsColourScheme.Delete()
                rsColourScheme.Filter = ADODB.FilterGroupEnum.adFilterNone
                DeleteColourScheme = True
            End If

        Catch Ex As Exception
            ErrorProcess(Ex)
        End Try

    End Function

    ''' <summary>
    ''' Refuses the delete while any song-composer link uses this composer ID, and reports the count
    ''' with the singular "song" for 1 and the plural otherwise.
    ''' </summary>
    Private Function DeleteComposer(ByVal ComposerID As Integer, ByVal ComposerSortName As String) As Boolean

        Try
            DeleteComposer = False
            ' The filter is reset before the composer filter is applied, so any earlier filter on
            ' this shared recordset does not carry over into the count.
            rsSongComposer.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsSongComposer.Filter = "FK_ComposerID = " & ComposerID
            If rsSongComposer.RecordCount > 0 Then
                If rsSongComposer.RecordCount = 1 Then
                    DisplayErrorMessageBox("Delete Disallowed", "Delete Composer", "Composer '" & ComposerSortName & "' is used by " & rsSongComposer.RecordCount & " song", MsgBoxStyle.OkOnly)
                Else
                    DisplayErrorMessageBox("Delete Disallowed", "Delete Composer", "Composer '" & ComposerSortName & "' is used by " & rsSongComposer.RecordCount & " songs", MsgBoxStyle.OkOnly)
                End If
                rsSongComposer.Filter = ADODB.FilterGroupEnum.adFilterNone
            Else
                ' No song uses the composer here, so its row is deleted by ID and both filters are
                ' reset.
                rsComposer.Filter = "id = " & ComposerID
                rsComposer.Delete()
                rsComposer.Filter = ADODB.FilterGroupEnum.adFilterNone
                rsSongComposer.Filter = ADODB.FilterGroupEnum.adFilterNone
                DeleteComposer = True
            End If

        Catch Ex As Exception
            ErrorProcess(Ex)
        End Try

    End Function

    ''' <summary>
    ''' Works like DeleteComposerRole's sibling DeleteComposer, but filters song-composer links on
    ''' Fk_ComposerRoleID, with Trim turning the ID into text for the filter.
    ''' </summary>
    Private Function DeleteComposerRole(ByVal ComposerRoleID As Integer, ByVal ComposerRoleName As String) As Boolean

        Try
            DeleteComposerRole = False
            rsSongComposer.Filter = "Fk_ComposerRoleID = " & Trim(ComposerRoleID)
            If rsSongComposer.RecordCount > 0 Then
                If rsSongComposer.RecordCount = 1 Then
                    DisplayErrorMessageBox("Delete Disallowed", "Delete Composer Role", "Composer Role '" & ComposerRoleName & "' is used by " & rsSongComposer.RecordCount & " song", MsgBoxStyle.OkOnly)
                Else
                    DisplayErrorMessageBox("Delete Disallowed", "Delete Composer Role", "Composer Role '" & ComposerRoleName & "' is used by " & rsSongComposer.RecordCount & " songs", MsgBoxStyle.OkOnly)
                End If
                rsSongComposer.Filter = ADODB.FilterGroupEnum.adFilterNone
            Else
                ' Reached only when the role has no song links. The role row is deleted by ID, and
                ' the rsSongComposer filter is reset along with rsComposerRole's.
                rsComposerRole.Filter = "id = " & ComposerRoleID
                rsComposerRole.Delete()
                rsComposerRole.Filter = ADODB.FilterGroupEnum.adFilterNone
                rsSongComposer.Filter = ADODB.FilterGroupEnum.adFilterNone
                DeleteComposerRole = True
            End If

        Catch Ex As Exception
            ErrorProcess(Ex)
        End Try

    End Function

    ''' <summary>
    ''' Blocks the delete while any album or artist references the country through Fk_CountryID. For
    ''' example, 1 album and 3 artists gives "used by 1 album". Only a country that no album or
    ''' artist uses is removed.
    ''' </summary>
    Private Function DeleteCountry(ByVal CountryID As Integer, ByVal CountryName As String) As Boolean

        Try
            DeleteCountry = False
            rsAlbum.Filter = "Fk_CountryID = " & CountryID
            rsArtist.Filter = "Fk_CountryID = " & CountryID
            ' Both filters are set first, but album use is tested before artist use. When albums
            ' use the country, only the album count is shown. Both filters are cleared at the end.
            If rsAlbum.RecordCount > 0 Then
                If rsAlbum.RecordCount = 1 Then
                    DisplayErrorMessageBox("Delete Disallowed", "Delete Country", "Country '" & CountryName & "' is used by " & rsAlbum.RecordCount & " album", MsgBoxStyle.OkOnly)
                Else
                    DisplayErrorMessageBox("Delete Disallowed", "Delete Country", "Country '" & CountryName & "' is used by " & rsAlbum.RecordCount & " albums", MsgBoxStyle.OkOnly)
                End If
                rsAlbum.Filter = ADODB.FilterGroupEnum.adFilterNone
            Else
                If rsArtist.RecordCount > 0 Then
                    If rsArtist.RecordCount = 1 Then
                        DisplayErrorMessageBox("Delete Disallowed", "Delete Country", "Country '" & CountryName & "' is used by " & rsArtist.RecordCount & " artist", MsgBoxStyle.OkOnly)
                    Else
                        DisplayErrorMessageBox("Delete Disallowed", "Delete Country", "Country '" & CountryName & "' is used by " & rsArtist.RecordCount & " artists", MsgBoxStyle.OkOnly)
                    End If
                    rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
                Else
                    ' Reached only when both counts are 0. The country row is deleted by its ID,
                    ' and the function result becomes True.
                    rsCountry.Filter = "id = " & CountryID
                    rsCountry.Delete()
                    rsCountry.Filter = ADODB.FilterGroupEnum.adFilterNone
                    DeleteCountry = True
                End If
            End If
            rsAlbum.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone

        Catch Ex As Exception
            ErrorProcess(Ex)
        End Try

    End Function

#End Region

#End Region

End Module
