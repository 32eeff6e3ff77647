' Saves disc and discography edits into module-level ADODB recordsets, writing only the fields
' whose stored values differ and marking whether a change counts as major or minor. A discography
' save also copies its details onto a linked wishlist record and fills in an album rating that is
' still unset. When the artists or roles differ, it rebuilds the discography's artist rows from a
' grid. Each save narrows its shared recordset with Filter, edits the current row, commits, reads
' the ID back and clears that filter on normal return. Errors go to ErrorProcess and are not
' rethrown, so callers get no failure signal.
Imports ADODB
Partial Module modMaintainData

    ''' <summary>
    ''' Inserts one album-artist link row and commits it straight away with Update. The sequence
    ''' value is stored exactly as given.
    ''' </summary>
    Private Sub AddAlbumArtist(ByVal FK_AlbumID As Integer, ByVal FK_ArtistID As Integer, ByVal FK_ArtistRoleID As Integer, ByVal sequence As Integer)

        Try

            rsAlbumArtist.AddNew()
            rsAlbumArtist.Fields("FK_AlbumID").Value = FK_AlbumID
            rsAlbumArtist.Fields("FK_ArtistID").Value = FK_ArtistID
            rsAlbumArtist.Fields("FK_ArtistRoleID").Value = FK_ArtistRoleID
            rsAlbumArtist.Fields("Sequence").Value = sequence
            rsAlbumArtist.Update()

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

#Region "Disc"

    ''' <summary>
    ''' An ID of 0 means a new disc row, and any other ID means an edit of the row with that ID. A
    ''' change to BonusDisc is recorded as a minor update and a change to any other field as major.
    ''' Nothing here clears the updateDetails flags, so their values from before the call also
    ''' decide whether Update runs.
    ''' </summary>
    Public Sub MaintainDiscRecord(ByVal clsSaveDisc As clsDisc)

        Try

            If clsSaveDisc.ID = 0 Then

                rsDisc.AddNew()
                rsDisc.Fields("Name").Value = clsSaveDisc.Name
                rsDisc.Fields("FK_AlbumID").Value = clsSaveDisc.FK_AlbumID
                rsDisc.Fields("BonusDisc").Value = clsSaveDisc.BonusDisc
                rsDisc.Fields("Sequence").Value = clsSaveDisc.Sequence
                rsDisc.Fields("PictureDirectory").Value = clsSaveDisc.PictureDirectory
                rsDisc.Fields("PictureFilename").Value = clsSaveDisc.PictureFileName

                ' A new row is always marked as a major update, so the AddNew is committed by the
                ' Update below.
                updateDetails.DiscMajorUpdate = True

            Else

                ' The ID is numeric, so it is concatenated into the filter without quotes. The
                ' single matching row becomes current for the comparisons that follow.
                rsDisc.Filter = "id = " & clsSaveDisc.ID

                'only update if changed

                If rsDisc.Fields("Name").Value = clsSaveDisc.Name Then

                Else

                    rsDisc.Fields("Name").Value = clsSaveDisc.Name

                    updateDetails.DiscMajorUpdate = True

                End If

                If rsDisc.Fields("FK_AlbumID").Value = clsSaveDisc.FK_AlbumID Then

                Else

                    rsDisc.Fields("FK_AlbumID").Value = clsSaveDisc.FK_AlbumID

                    updateDetails.DiscMajorUpdate = True

                End If

                If rsDisc.Fields("BonusDisc").Value = clsSaveDisc.BonusDisc Then

                Else

                    rsDisc.Fields("BonusDisc").Value = clsSaveDisc.BonusDisc

                    updateDetails.DiscMinorUpdate = True

                End If

                If rsDisc.Fields("Sequence").Value = clsSaveDisc.Sequence Then

                Else

                    rsDisc.Fields("Sequence").Value = clsSaveDisc.Sequence

                    updateDetails.DiscMajorUpdate = True

                End If

                If rsDisc.Fields("PictureDirectory").Value = clsSaveDisc.PictureDirectory Then

                Else

                    rsDisc.Fields("PictureDirectory").Value = clsSaveDisc.PictureDirectory

                    updateDetails.DiscMajorUpdate = True

                End If

                If rsDisc.Fields("PictureFilename").Value = clsSaveDisc.PictureFileName Then

                Else

                    rsDisc.Fields("PictureFilename").Value = clsSaveDisc.PictureFileName

                    updateDetails.DiscMajorUpdate = True

                End If

            End If

            ' Commits the pending AddNew or the field edits, but only when one of the flags is
            ' set.
            If updateDetails.DiscMajorUpdate Or updateDetails.DiscMinorUpdate Then rsDisc.Update()

            ' For a new row the ID is read after Update, once the data source has assigned it. The
            ' ID is stored on clsSelectedDisc, not on the object passed in.
            clsSelectedDisc.ID = rsDisc.Fields("ID").Value

            ' Removes the filter so later code sees every disc row again.
            rsDisc.Filter = adFilterNone

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

#End Region

#Region "Discography"

    ''' <summary>
    ''' intArtistRole is read in parallel with dgvArtists.Rows, so both must have the same row count
    ''' and order. The two optional arguments are only used when UpdateMainDetailsOnly is False.
    ''' </summary>
    Public Sub MaintainDiscographyRecord(ByVal clsSaveDiscography As clsDiscography, ByVal UpdateMainDetailsOnly As Boolean, Optional ByVal intArtistRole() As Integer = Nothing, Optional ByVal dgvArtists As DataGridView = Nothing)

        Try

            ' Serves as the shared index into the grid rows and the intArtistRole array.
            Dim shtCount As Short = 0
            Dim blnUpdateDiscographyArtist As Boolean = False
            Dim blnUpdateDiscographyArtistRole As Boolean = False

            If clsSaveDiscography.ID = 0 Then

                rsDiscography.AddNew()
                ' Name and Notes are trimmed both when saved and when compared, so a change of
                ' only leading or trailing spaces does not count as an edit.
                rsDiscography.Fields("Name").Value = Trim(clsSaveDiscography.Name)
                rsDiscography.Fields("FK_AlbumID").Value = clsSaveDiscography.FK_AlbumID
                rsDiscography.Fields("FK_DiscographyGroupID").Value = clsSaveDiscography.FK_DiscographyGroupID
                rsDiscography.Fields("FK_FormatID").Value = clsSaveDiscography.FK_FormatID
                rsDiscography.Fields("ReleaseYear").Value = clsSaveDiscography.ReleaseYear
                rsDiscography.Fields("Rating").Value = clsSaveDiscography.Rating
                rsDiscography.Fields("Notes").Value = Trim(clsSaveDiscography.Notes)
                rsDiscography.Fields("Live").Value = clsSaveDiscography.Live
                rsDiscography.Fields("Compilation").Value = clsSaveDiscography.Compilation

                ' Both helpers run for a new record because every field has just been written.
                Call discographyMajorUpdate()

                Call discographyMinorUpdate()

            Else

                rsDiscography.Filter = "ID = " & clsSaveDiscography.ID

                'only update if changed

                If rsDiscography.Fields("Name").Value = Trim(clsSaveDiscography.Name) Then

                Else

                    rsDiscography.Fields("Name").Value = Trim(clsSaveDiscography.Name)
                    ' Name is the only existing-record field whose change calls the major helper;
                    ' every other field calls the minor one.
                    Call discographyMajorUpdate()

                End If

                If rsDiscography.Fields("FK_AlbumID").Value = clsSaveDiscography.FK_AlbumID Then

                Else

                    rsDiscography.Fields("FK_AlbumID").Value = clsSaveDiscography.FK_AlbumID
                    Call discographyMinorUpdate()

                End If

                If rsDiscography.Fields("ReleaseYear").Value = clsSaveDiscography.ReleaseYear Then

                Else

                    rsDiscography.Fields("ReleaseYear").Value = clsSaveDiscography.ReleaseYear
                    Call discographyMinorUpdate()

                End If

                If rsDiscography.Fields("Rating").Value = clsSaveDiscography.Rating Then

                Else

                    rsDiscography.Fields("Rating").Value = clsSaveDiscography.Rating
                    Call discographyMinorUpdate()

                End If

                If rsDiscography.Fields("Notes").Value = Trim(clsSaveDiscography.Notes) Then

                Else

                    rsDiscography.Fields("Notes").Value = Trim(clsSaveDiscography.Notes)
                    Call discographyMinorUpdate()

                End If

                If rsDiscography.Fields("FK_FormatID").Value = clsSaveDiscography.FK_FormatID Then

                Else

                    rsDiscography.Fields("FK_FormatID").Value = clsSaveDiscography.FK_FormatID
                    Call discographyMinorUpdate()

                End If

                If rsDiscography.Fields("FK_DiscographyGroupID").Value = clsSaveDiscography.FK_DiscographyGroupID Then

                Else

                    rsDiscography.Fields("FK_DiscographyGroupID").Value = clsSaveDiscography.FK_DiscographyGroupID
                    Call discographyMinorUpdate()

                End If

                If rsDiscography.Fields("Live").Value = clsSaveDiscography.Live Then

                Else

                    rsDiscography.Fields("Live").Value = clsSaveDiscography.Live
                    Call discographyMinorUpdate()

                End If

                If rsDiscography.Fields("Compilation").Value = clsSaveDiscography.Compilation Then

                Else

                    rsDiscography.Fields("Compilation").Value = clsSaveDiscography.Compilation
                    Call discographyMinorUpdate()

                End If

            End If

            If updateDetails.DiscographyMajorUpdate Or updateDetails.DiscographyMinorUpdate Then rsDiscography.Update() 'update details as well as audit if there have been changes

            ' The ID is needed next to find the wishlist rows that point at this discography.
            clsSaveDiscography.ID = rsDiscography.Fields("ID").Value

            'update any wishlist records

            rsWishlist.Filter = "FK_DiscographyID = " & clsSaveDiscography.ID

            ' Only the current row after filtering, which is the first match, is loaded and
            ' refreshed.
            If rsWishlist.RecordCount > 0 Then

                PopulateWishlistClass(clsSelectedWishlist, rsWishlist.Fields("ID").Value)

                clsSelectedWishlist.AlbumName = clsSaveDiscography.Name
                clsSelectedWishlist.Compilation = clsSaveDiscography.Compilation
                clsSelectedWishlist.FK_FormatID = clsSaveDiscography.FK_FormatID
                clsSelectedWishlist.Live = clsSaveDiscography.Live
                clsSelectedWishlist.Notes = clsSaveDiscography.Notes
                clsSelectedWishlist.ReleaseYear = clsSaveDiscography.ReleaseYear

                ' Writes the copied details back through the wishlist save routine. The shared
                ' class is then reset so its values do not leak into a later use.
                MaintainWishlistRecord(clsSelectedWishlist, True, Nothing, Nothing)

                ResetWishlistClass(clsSelectedWishlist)

            End If

            rsWishlist.Filter = adFilterNone

            'update rating on album record if rating higher than album

            If clsSaveDiscography.FK_AlbumID > 0 Then

                rsAlbum.Filter = "id = " & clsSaveDiscography.FK_AlbumID

                If rsAlbum.RecordCount = 1 Then

                    ' A rating of -1 marks an album with no rating. For example, album -1 and
                    ' discography 4 sets the album to 4, but album 3 and discography 5 leaves it
                    ' at 3.
                    If rsAlbum.Fields("Rating").Value = -1 And clsSaveDiscography.Rating > -1 Then

                        rsAlbum.Fields("Rating").Value = clsSaveDiscography.Rating

                        rsAlbum.Update()

                        Call albumRatingUpdate()

                    End If

                End If

            End If

            clsSaveDiscography.ID = rsDiscography.Fields("ID").Value

            rsDiscography.Filter = adFilterNone

            ' Returning here skips the artist comparison, so the grid and the role array may be
            ' Nothing in this case.
            If UpdateMainDetailsOnly Then Exit Sub

            'update discographyArtist and discographyArtistRole

            'check whether any changes to the discographyArtist or discographyArtistRole tables - if any change then delete everything from the discographyArtist table for that particular DiscographyID and re-add them using the datagridview
            rsDiscographyArtist.Filter = "FK_DiscographyID = " & clsSaveDiscography.ID

            ' Sorting by Sequence lines the records up with the grid rows, because the rows are
            ' saved with Sequence equal to their grid position plus one.
            rsDiscographyArtist.Sort = " Sequence"

            ' Equal counts allow a row-by-row comparison. Different counts, for example 3 grid
            ' rows against 2 records, force a full rebuild of both artists and roles.
            If dgvArtists.RowCount = rsDiscographyArtist.RecordCount Then

                shtCount = 0

                For Each r As DataGridViewRow In dgvArtists.Rows

                    If rsDiscographyArtist.Fields("FK_ArtistId").Value = r.Cells("Id").Value Then

                    Else

                        blnUpdateDiscographyArtist = True

                    End If

                    If rsDiscographyArtist.Fields("FK_ArtistRoleId").Value = intArtistRole(shtCount) Then

                    Else

                        blnUpdateDiscographyArtistRole = True

                    End If

                    ' Moves the recordset forward in step with the grid so the next row is
                    ' compared with its matching record.
                    rsDiscographyArtist.MoveNext()

                    shtCount += 1

                Next

            Else

                blnUpdateDiscographyArtist = True
                blnUpdateDiscographyArtistRole = True

            End If

            If blnUpdateDiscographyArtist Then discographyArtistUpdate()
            If blnUpdateDiscographyArtistRole Then discographyArtistRoleUpdate()

            If blnUpdateDiscographyArtist Or blnUpdateDiscographyArtistRole Then

                ' Existing artist rows are deleted only in "Maintain" mode. In any other mode the
                ' grid rows are added alongside whatever rows already exist.
                If strMaintainDiscographyAlbumMode = "Maintain" Then

                    rsDiscographyArtist.Filter = "FK_DiscographyID = " & clsSaveDiscography.ID

                    ' Each pass deletes the current row and moves on, so the loop stops at EOF
                    ' once every filtered row has been removed.
                    Do Until rsDiscographyArtist.EOF

                        rsDiscographyArtist.Delete(AffectEnum.adAffectCurrent)

                        rsDiscographyArtist.MoveNext()

                    Loop

                    rsDiscographyArtist.Filter = adFilterNone

                End If

                ' Re-adds every grid row in order with a one-based Sequence: row 0 gets Sequence
                ' 1, row 1 gets Sequence 2, and so on.
                For shtCount = 0 To dgvArtists.RowCount - 1

                    AddDiscographyArtist(clsSaveDiscography.ID, dgvArtists.Rows(shtCount).Cells("ID").Value, intArtistRole(shtCount), shtCount + 1)

                Next

                rsArtistRole.Filter = adFilterNone

            End If

            ' Clears both the filter and the sort so other users of rsDiscographyArtist see it
            ' unfiltered and unsorted.
            rsDiscographyArtist.Filter = adFilterNone
            rsDiscographyArtist.Sort = ""

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Commits each artist row on its own. A failure in one row is reported and the caller's loop
    ''' still goes on to the next row.
    ''' </summary>
    Private Sub AddDiscographyArtist(ByVal FK_DiscographyID As Integer, ByVal FK_ArtistID As Integer, ByVal FK_ArtistRoleID As Integer, ByVal sequence As Integer)

        Try

            rsDiscographyArtist.AddNew()
            rsDiscographyArtist.Fields("FK_DiscographyID").Value = FK_DiscographyID
            rsDiscographyArtist.Fields("FK_ArtistID").Value = FK_ArtistID
            rsDiscographyArtist.Fields("FK_ArtistRoleID").Value = FK_ArtistRoleID
            rsDiscographyArtist.Fields("Sequence").Value = sequence
            rsDiscographyArtist.Update()

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

#End Region

End Module
