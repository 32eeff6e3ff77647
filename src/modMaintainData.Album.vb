' Saves one album from a clsAlbum object into the rsAlbum recordset, either as a new row or by
' copying over only the fields that differ from the stored row, and reports each kind of change
' through a modDataUpdate call. The row is committed only when one of the updateDetails flags is
' true, and the resulting ID is written back into the passed object. The album's rating is then
' pushed down to its rsDiscography rows. Unless the caller asks for main details only, it offers
' to delete a matching wishlist entry and rewrites the album's artist rows when the artist or role
' list has changed.
Partial Module modMaintainData


    Public Sub MaintainAlbumRecord(ByRef clsSaveAlbum As clsAlbum, ByVal AlbumID As Integer, ByVal UpdateMainDetailsOnly As Boolean, ByVal intArtistRole() As Integer, ByVal arrArtistID() As Integer)
        Try
            ' Shared loop counter for the wishlist comparison, the album-artist comparison and the
            ' rewrite loop, each of which resets it through its For statement.
            Dim intCount As Short = 0
            ' Set when any artist ID differs by position or the artist count differs; together
            ' with the role flag it decides whether the album-artist rows are rewritten.
            Dim blnArtistChange As Boolean = False
            Dim blnArtistRoleChange As Boolean = False

            ' An AlbumID of 0 means there is no stored row yet, so every field is assigned without
            ' comparison.
            If AlbumID = 0 Then
                'This is a new album. All values are new
                rsAlbum.AddNew()
                ' Text values are trimmed before storing, so stored strings carry no surrounding
                ' spaces; the edit branch relies on this when it compares trimmed input against
                ' stored values.
                rsAlbum.Fields("Name").Value = Trim(clsSaveAlbum.Name)
                rsAlbum.Fields("RereleaseYear").Value = clsSaveAlbum.RereleaseYear
                rsAlbum.Fields("CatalogueNumber").Value = Trim(clsSaveAlbum.CatalogueNumber)
                rsAlbum.Fields("Barcode").Value = Trim(clsSaveAlbum.Barcode)
                rsAlbum.Fields("Notes").Value = Trim(clsSaveAlbum.Notes)
                rsAlbum.Fields("PictureThumbnailDirectory").Value = Trim(clsSaveAlbum.PictureThumbnailDirectory)
                rsAlbum.Fields("PictureThumbnailFileName").Value = Trim(clsSaveAlbum.PictureThumbnailFileName)
                rsAlbum.Fields("PictureDirectory").Value = Trim(clsSaveAlbum.PictureDirectory)
                rsAlbum.Fields("PictureFileName").Value = Trim(clsSaveAlbum.PictureFileName)
                rsAlbum.Fields("PurchasePrice").Value = clsSaveAlbum.PurchasePrice
                rsAlbum.Fields("CurrentValue").Value = clsSaveAlbum.CurrentValue
                rsAlbum.Fields("Live").Value = clsSaveAlbum.Live
                rsAlbum.Fields("Expanded").Value = clsSaveAlbum.Expanded
                rsAlbum.Fields("Remastered").Value = clsSaveAlbum.Remastered
                rsAlbum.Fields("Bootleg").Value = clsSaveAlbum.Bootleg
                rsAlbum.Fields("Mono").Value = clsSaveAlbum.Mono
                rsAlbum.Fields("Compilation").Value = clsSaveAlbum.Compilation
                rsAlbum.Fields("Enhanced").Value = clsSaveAlbum.Enhanced
                rsAlbum.Fields("Soundtrack").Value = clsSaveAlbum.Soundtrack
                rsAlbum.Fields("PurchaseDate").Value = Trim(clsSaveAlbum.PurchaseDate)
                rsAlbum.Fields("ReleaseYear").Value = clsSaveAlbum.ReleaseYear
                rsAlbum.Fields("FK_CountryID").Value = clsSaveAlbum.FK_CountryID
                rsAlbum.Fields("FK_MerchantID").Value = clsSaveAlbum.FK_MerchantID
                rsAlbum.Fields("FK_RecordLabelID").Value = clsSaveAlbum.FK_RecordLabelID
                rsAlbum.Fields("FK_MediaID").Value = clsSaveAlbum.FK_MediaID
                rsAlbum.Fields("FK_PackagingID").Value = clsSaveAlbum.FK_PackagingID
                rsAlbum.Fields("FK_GenreID").Value = clsSaveAlbum.FK_GenreID
                rsAlbum.Fields("Rating").Value = clsSaveAlbum.Rating
                ' A new album reports a single major update, which is enough for the condition
                ' before rsAlbum.Update to commit the added row.
                modDataUpdate.albumMajorUpdate()
            Else
                ' The filter makes the album with this ID the current row, and every comparison
                ' and assignment below reads and writes that row.
                rsAlbum.Filter = "ID = " & AlbumID
                ' The input is trimmed before comparing, so " Abbey Road " against a stored "Abbey
                ' Road" counts as no change and reports nothing.
                If rsAlbum.Fields("Name").Value = Trim(clsSaveAlbum.Name) Then
                    'no change
                Else
                    rsAlbum.Fields("Name").Value = Trim(clsSaveAlbum.Name)
                    modDataUpdate.albumMajorUpdate()
                End If
                If rsAlbum.Fields("FK_MediaID").Value = clsSaveAlbum.FK_MediaID Then
                    'no change
                Else
                    rsAlbum.Fields("FK_MediaID").Value = clsSaveAlbum.FK_MediaID
                    modDataUpdate.albumMediaUpdate()
                End If
                ' Every field from here to Soundtrack reports the same minor update, so several
                ' such edits still raise just that one kind of change.
                If rsAlbum.Fields("RereleaseYear").Value = clsSaveAlbum.RereleaseYear Then
                    'No change
                Else
                    rsAlbum.Fields("RereleaseYear").Value = clsSaveAlbum.RereleaseYear
                    modDataUpdate.albumMinorUpdate()
                End If
                If rsAlbum.Fields("CatalogueNumber").Value = Trim(clsSaveAlbum.CatalogueNumber) Then
                    'No change
                Else
                    rsAlbum.Fields("CatalogueNumber").Value = Trim(clsSaveAlbum.CatalogueNumber)
                    modDataUpdate.albumMinorUpdate()
                End If
                If rsAlbum.Fields("Barcode").Value = Trim(clsSaveAlbum.Barcode) Then
                    'no change
                Else
                    rsAlbum.Fields("Barcode").Value = Trim(clsSaveAlbum.Barcode)
                    modDataUpdate.albumMinorUpdate()
                End If
                If rsAlbum.Fields("Notes").Value = Trim(clsSaveAlbum.Notes) Then
                    'No change
                Else
                    rsAlbum.Fields("Notes").Value = Trim(clsSaveAlbum.Notes)
                    modDataUpdate.albumMinorUpdate()
                End If
                If rsAlbum.Fields("PictureThumbnailDirectory").Value = Trim(clsSaveAlbum.PictureThumbnailDirectory) Then
                    'No change
                Else
                    rsAlbum.Fields("PictureThumbnailDirectory").Value = Trim(clsSaveAlbum.PictureThumbnailDirectory)
                    modDataUpdate.albumMinorUpdate()
                End If
                If rsAlbum.Fields("PictureThumbnailFileName").Value = Trim(clsSaveAlbum.PictureThumbnailFileName) Then
                    'No change
                Else
                    rsAlbum.Fields("PictureThumbnailFileName").Value = Trim(clsSaveAlbum.PictureThumbnailFileName)
                    modDataUpdate.albumMinorUpdate()
                End If
                If rsAlbum.Fields("PictureDirectory").Value = Trim(clsSaveAlbum.PictureDirectory) Then
                    'No change
                Else
                    rsAlbum.Fields("PictureDirectory").Value = Trim(clsSaveAlbum.PictureDirectory)
                    modDataUpdate.albumMinorUpdate()
                End If
                If rsAlbum.Fields("PictureFileName").Value = Trim(clsSaveAlbum.PictureFileName) Then
                    'no change
                Else
                    rsAlbum.Fields("PictureFileName").Value = Trim(clsSaveAlbum.PictureFileName)
                    modDataUpdate.albumMinorUpdate()
                End If
                If rsAlbum.Fields("PurchasePrice").Value = clsSaveAlbum.PurchasePrice Then
                    'No change
                Else
                    rsAlbum.Fields("PurchasePrice").Value = clsSaveAlbum.PurchasePrice
                    modDataUpdate.albumMinorUpdate()
                End If
                If rsAlbum.Fields("CurrentValue").Value = clsSaveAlbum.CurrentValue Then
                    'No change
                Else
                    rsAlbum.Fields("CurrentValue").Value = clsSaveAlbum.CurrentValue
                    modDataUpdate.albumMinorUpdate()
                End If
                If rsAlbum.Fields("Live").Value = clsSaveAlbum.Live Then
                    'No change
                Else
                    rsAlbum.Fields("Live").Value = clsSaveAlbum.Live
                    modDataUpdate.albumMinorUpdate()
                End If
                If rsAlbum.Fields("Bootleg").Value = clsSaveAlbum.Bootleg Then
                    'No change
                Else
                    rsAlbum.Fields("Bootleg").Value = clsSaveAlbum.Bootleg
                    modDataUpdate.albumMinorUpdate()
                End If
                If rsAlbum.Fields("Remastered").Value = clsSaveAlbum.Remastered Then
                    'No change
                Else
                    rsAlbum.Fields("Remastered").Value = clsSaveAlbum.Remastered
                    modDataUpdate.albumMinorUpdate()
                End If
                If rsAlbum.Fields("Expanded").Value = clsSaveAlbum.Expanded Then
                    'No change
                Else
                    rsAlbum.Fields("Expanded").Value = clsSaveAlbum.Expanded
                    modDataUpdate.albumMinorUpdate()
                End If
                If rsAlbum.Fields("Mono").Value = clsSaveAlbum.Mono Then
                    'No change
                Else
                    rsAlbum.Fields("Mono").Value = clsSaveAlbum.Mono
                    modDataUpdate.albumMinorUpdate()
                End If
                If rsAlbum.Fields("Compilation").Value = clsSaveAlbum.Compilation Then
                    'No change
                Else
                    rsAlbum.Fields("Compilation").Value = clsSaveAlbum.Compilation
                    modDataUpdate.albumMinorUpdate()
                End If
                If rsAlbum.Fields("Enhanced").Value = clsSaveAlbum.Enhanced Then
                    'No change
                Else
                    rsAlbum.Fields("Enhanced").Value = clsSaveAlbum.Enhanced
                    modDataUpdate.albumMinorUpdate()
                End If
                If rsAlbum.Fields("Soundtrack").Value = clsSaveAlbum.Soundtrack Then
                    'No change
                Else
                    rsAlbum.Fields("Soundtrack").Value = clsSaveAlbum.Soundtrack
                    modDataUpdate.albumMinorUpdate()
                End If
                ' PurchaseDate is compared and stored as trimmed text, like the other string
                ' fields.
                If rsAlbum.Fields("PurchaseDate").Value = Trim(clsSaveAlbum.PurchaseDate) Then
                    'No change
                Else
                    rsAlbum.Fields("PurchaseDate").Value = Trim(clsSaveAlbum.PurchaseDate)
                    modDataUpdate.albumPurchaseDateUpdate()
                End If
                If rsAlbum.Fields("ReleaseYear").Value = clsSaveAlbum.ReleaseYear Then
                    'No change
                Else
                    rsAlbum.Fields("ReleaseYear").Value = clsSaveAlbum.ReleaseYear
                    modDataUpdate.albumReleaseYearUpdate()
                End If
                If rsAlbum.Fields("FK_CountryID").Value = clsSaveAlbum.FK_CountryID Then
                    'No change
                Else
                    rsAlbum.Fields("FK_CountryID").Value = clsSaveAlbum.FK_CountryID
                    modDataUpdate.albumCountryUpdate()
                End If
                If rsAlbum.Fields("FK_MerchantID").Value = clsSaveAlbum.FK_MerchantID Then
                    'No change
                Else
                    rsAlbum.Fields("FK_MerchantID").Value = clsSaveAlbum.FK_MerchantID
                    modDataUpdate.albumMerchantUpdate()
                End If
                If rsAlbum.Fields("FK_RecordLabelID").Value = clsSaveAlbum.FK_RecordLabelID Then
                    'No change
                Else
                    rsAlbum.Fields("FK_RecordLabelID").Value = clsSaveAlbum.FK_RecordLabelID
                    modDataUpdate.albumRecordLabelUpdate()
                End If
                If rsAlbum.Fields("FK_PackagingID").Value = clsSaveAlbum.FK_PackagingID Then
                    'No change
                Else
                    rsAlbum.Fields("FK_PackagingID").Value = clsSaveAlbum.FK_PackagingID
                    modDataUpdate.albumPackagingUpdate()
                End If
                If rsAlbum.Fields("FK_GenreID").Value = clsSaveAlbum.FK_GenreID Then
                    'No change
                Else
                    rsAlbum.Fields("FK_GenreID").Value = clsSaveAlbum.FK_GenreID
                    modDataUpdate.albumGenreUpdate()
                End If
                If rsAlbum.Fields("Rating").Value = clsSaveAlbum.Rating Then
                    'No change
                Else
                    rsAlbum.Fields("Rating").Value = clsSaveAlbum.Rating
                    modDataUpdate.albumRatingUpdate()
                End If
            End If

            ' Commits the row only if some change category was flagged; when nothing differed, no
            ' field was assigned and nothing is written.
            If updateDetails.AlbumMajorUpdate = True _
                        Or updateDetails.AlbumMinorUpdate = True _
                        Or updateDetails.AlbumArtistRoleUpdate = True _
                        Or updateDetails.AlbumArtistUpdate = True _
                        Or updateDetails.AlbumCountryUpdate = True _
                        Or updateDetails.AlbumGenreUpdate = True _
                        Or updateDetails.AlbumMediaUpdate = True _
                        Or updateDetails.AlbumMerchantUpdate = True _
                        Or updateDetails.AlbumPackagingUpdate = True _
                        Or updateDetails.AlbumPurchaseDateUpdate = True _
                        Or updateDetails.AlbumRatingUpdate = True _
                        Or updateDetails.AlbumRecordLabelUpdate = True _
                        Or updateDetails.AlbumReleaseYearUpdate Then
                rsAlbum.Update()
            End If

            ' The ID must be read before the filter is cleared, because clearing the filter moves
            ' the current row to the first record; for a new album this is the ID of the row just
            ' added.
            clsSaveAlbum.ID = rsAlbum.Fields("ID").Value
            rsAlbum.Filter = ADODB.FilterGroupEnum.adFilterNone
            ' A Rating of -1 or less skips copying, so existing discography ratings stay as they
            ' are.
            If clsSaveAlbum.ID > 0 And clsSaveAlbum.Rating > -1 Then
                rsDiscography.Filter = "FK_Albumid = " & clsSaveAlbum.ID
                ' Each discography row of the album gets the album's rating and is saved on its
                ' own, and each row reports one discography minor update.
                While rsDiscography.EOF = False
                    rsDiscography.Fields("Rating").Value = clsSaveAlbum.Rating
                    rsDiscography.Update()
                    rsDiscography.MoveNext()
                    discographyMinorUpdate()
                End While
                rsDiscography.Filter = ADODB.FilterGroupEnum.adFilterNone
            End If

            ' With main details only, the wishlist check and the artist rewrite are skipped; the
            ' album row and discography ratings have already been saved at this point.
            If UpdateMainDetailsOnly Then
                'Don't update child tables
                Exit Sub
            End If

            'Wishlist updating
            If clsSelectedWishlist.ID <= 0 Then
                ' Wishlist candidates must match the trimmed name, with apostrophes passed through
                ' FormatApostrophe before going into the quoted filter, and also the release year,
                ' given as a quoted value, and the Live and Compilation flags, which concatenate
                ' as True or False.
                rsWishlist.Filter = "AlbumName = '" & FormatApostrophe(Trim(clsSaveAlbum.Name)) & "' and ReleaseYear = '" & clsSaveAlbum.ReleaseYear & "' and live = " & clsSaveAlbum.Live & " and compilation = " & clsSaveAlbum.Compilation
                While rsWishlist.EOF = False
                    rsWishlistArtist.Filter = "FK_WishlistID = " & rsWishlist.Fields("ID").Value
                    ' Only wishlist entries with exactly as many artists as the album are
                    ' compared; with two artists UBound is 1, so RecordCount must be 2.
                    If rsWishlistArtist.RecordCount = UBound(arrArtistID) + 1 Then
                        Dim blnMatchArtist As Boolean = True
                        Dim blnMatchRole As Boolean = True
                        Dim strMessage As String = ""
                        ' Artists and roles are compared position by position in the recordset's
                        ' current order, so the same artists listed in a different order do not
                        ' count as a match.
                        For intCount = 0 To UBound(arrArtistID)
                            If rsWishlistArtist.Fields("FK_ArtistId").Value = arrArtistID(intCount) Then
                                'Match
                            Else
                                blnMatchArtist = False
                            End If
                            If rsWishlistArtist.Fields("FK_ArtistRoleId").Value = intArtistRole(intCount) Then
                                'Match
                            Else
                                blnMatchRole = False
                            End If
                            rsWishlistArtist.MoveNext()
                        Next
                        ' Both the artist and the role at every position must match before the
                        ' user is offered the deletion.
                        If blnMatchRole And blnMatchArtist Then
                            'Delete this wishlist record
                            strMessage = DisplayMessagebox("Album  On Wishlist", "The album '" & clsSaveAlbum.Name & "' is on the wishlist" & vbNewLine & "Delete the album from the wishlist?", vbYesNo)
                            If strMessage = vbYes Then
                                DeleteWishlist(rsWishlist.Fields("ID").Value)
                            End If
                            ' The search stops at the first fully matching wishlist entry whether
                            ' or not the user chose to delete it.
                            Exit While
                        End If
                    End If
                    rsWishlist.MoveNext()
                End While
            End If
            ' Both wishlist filters are cleared even when the wishlist check was skipped.
            rsWishlistArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsWishlist.Filter = ADODB.FilterGroupEnum.adFilterNone

            'Artist
            rsAlbumArtist.Filter = "FK_AlbumID = " & clsSaveAlbum.ID
            ' Sorting by Sequence lines the stored rows up with the array order, since the rows
            ' are written below with Sequence equal to position plus one.
            rsAlbumArtist.Sort = " Sequence"
            ' With equal counts each position is compared; for example stored artists 5 and 7
            ' against input 5 and 9 set only the artist flag when the roles at both positions
            ' agree.
            If arrArtistID.Length = rsAlbumArtist.RecordCount Then
                'recordcount = length- same number of artist
                For intCount = 0 To UBound(arrArtistID)
                    'compare artist first. If not matching then update artist field after deleting all
                    If rsAlbumArtist.Fields("FK_ArtistId").Value = arrArtistID(intCount) Then
                        'No change
                    Else
                        blnArtistChange = True
                    End If

                    If rsAlbumArtist.Fields("FK_ArtistRoleId").Value = intArtistRole(intCount) Then
                        'No change
                    Else
                        blnArtistRoleChange = True
                    End If
                    rsAlbumArtist.MoveNext()
                Next
            Else
                'Recordcount <> length- different number of artist
                blnArtistChange = True
                blnArtistRoleChange = True
            End If
            ' Artist and role changes are reported separately, so a role-only edit reports only
            ' the role update.
            If blnArtistChange Then
                albumArtistUpdate()
            End If
            If blnArtistRoleChange Then
                albumArtistRoleUpdate()
            End If
            ' Any difference rewrites the whole artist list instead of editing single rows.
            If blnArtistChange Or blnArtistRoleChange Then
                '** Delete and write again
                If strMaintainAlbumMode = "Maintain" Then
                    rsAlbumArtist.Filter = "FK_AlbumID = " & clsSaveAlbum.ID
                    While rsAlbumArtist.EOF = False
                        ' Each visible row is deleted and the cursor then moves on, so the loop
                        ' ends once every row of this album has been passed.
                        rsAlbumArtist.Delete(ADODB.AffectEnum.adAffectCurrent)
                        rsAlbumArtist.MoveNext()
                    End While
                    rsAlbumArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
                End If

                ' Rows are added in array order with Sequence values counting from 1, so three
                ' artists get 1, 2 and 3, which is the order the Sort above expects on the next
                ' save.
                For intCount = 0 To UBound(arrArtistID)
                    'New values
                    AddAlbumArtist(clsSaveAlbum.ID, arrArtistID(intCount), intArtistRole(intCount), intCount + 1)
                Next
                rsArtistRole.Filter = ADODB.FilterGroupEnum.adFilterNone
            End If
            rsAlbumArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
        Catch ex As Exception
            ' Any exception from the steps above is handed to ErrorProcess and not rethrown to the
            ' caller.
            ErrorProcess(ex)
        End Try
    End Sub

End Module
