' Saves composer, media, media type, picture and iTunes or MP3 album and track rows through
' module-level ADO recordsets, and sends delete requests to a per-entity delete routine chosen by
' name. Each save narrows its recordset with a Filter string, edits the row it lands on and calls
' Update. Most saves then reset Filter to adFilterNone, which this Imports lets the code write
' unqualified. Composer, media and media type saves first look for another row with the same name
' and refuse the save if one exists. Otherwise they record the saved row's ID in intSelectedItemID
' and only call Update when an updateDetails change flag is set.
Imports ADODB.FilterGroupEnum

Partial Module modMaintainData

    ''' <summary>
    ''' Saves a composer and returns True, or returns False when the names clash. ComposerID 0 means
    ''' a new row; any other value edits that row. If an exception reaches ErrorProcess, the
    ''' function ends without a Return, so the caller gets the Boolean default, False.
    ''' </summary>
    Public Function MaintainComposerRecord(ByVal ComposerID As Integer, ByVal ComposerName As String, ByVal ComposerSortName As String, ByVal ComposerDisplayName As String) As Boolean
        Try
            Dim strComposerName As String = ""
            Dim strComposerSortName As String = ""
            Dim strComposerDisplayName As String = ""

            ' The apostrophe-formatted copies are only used inside the filter string; the fields
            ' are later written from the raw parameters, trimmed.
            strComposerName = Trim(FormatApostrophe(ComposerName))
            strComposerSortName = Trim(FormatApostrophe(ComposerSortName))
            strComposerDisplayName = Trim(FormatApostrophe(ComposerDisplayName))

            ' A clash needs all three names to match one other row, so "Bach" with a different
            ' sort name is not a duplicate. The ID <> test keeps an edit that leaves its names
            ' unchanged from matching its own row.
            rsComposer.Filter = "Name = '" & strComposerName & "' and SortName = '" & strComposerSortName & "' and DisplayName = '" & strComposerDisplayName & "' and ID <> " & ComposerID
            If rsComposer.RecordCount > 0 Then
                ' The filter is cleared before the early return so the shared recordset is not
                ' left narrowed to the duplicate rows.
                rsComposer.Filter = adFilterNone
                DisplayErrorMessageBox(strSelectGenericMode & " Composer", "Save Composer", "Composer Name '" & ComposerName & "' already exists.", MsgBoxStyle.OkOnly)
                Return False
            Else
                If ComposerID = 0 Then
                    rsComposer.AddNew()
                    rsComposer.Fields("Name").Value = Trim(ComposerName)
                    rsComposer.Fields("SortName").Value = Trim(ComposerSortName)
                    rsComposer.Fields("DisplayName").Value = Trim(ComposerDisplayName)

                    composerMajorUpdate()
                Else
                    ' Positions the recordset on the row being edited; the field reads and writes
                    ' below act on whatever row this filter lands on.
                    rsComposer.Filter = "id = " & ComposerID
                    ' The empty Then branch means a field is written, and a change is flagged,
                    ' only when its stored value differs from the trimmed input.
                    If rsComposer.Fields("Name").Value = Trim(ComposerName) Then
                    Else
                        rsComposer.Fields("Name").Value = Trim(ComposerName)
                        composerMajorUpdate()
                    End If
                    If rsComposer.Fields("SortName").Value = Trim(ComposerSortName) Then
                    Else
                        rsComposer.Fields("SortName").Value = Trim(ComposerSortName)
                        composerMajorUpdate()
                    End If
                    If rsComposer.Fields("DisplayName").Value = Trim(ComposerDisplayName) Then
                    Else
                        rsComposer.Fields("DisplayName").Value = Trim(ComposerDisplayName)
                        composerMajorUpdate()
                    End If
                End If
                ' Update is called only when the composer major flag reads True. A new row always
                ' passes through composerMajorUpdate above.
                If updateDetails.ComposerMajorUpdate Then
                    rsComposer.Update()
                End If
                ' The ID is read while the filter still holds the saved row, before the filter is
                ' cleared on the next line.
                intSelectedItemID = rsComposer.Fields("ID").Value
                rsComposer.Filter = adFilterNone
                Return True
            End If

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Function

    ''' <summary>
    ''' Unlike the composer save, only Name is checked for duplicates, and add or edit is chosen by
    ''' strSelectGenericMode, not by MediaID. The filter trims and formats the name, but the fields
    ''' receive the parameters as passed, untrimmed. If an exception reaches ErrorProcess, the
    ''' function ends without a Return and yields False.
    ''' </summary>
    Public Function MaintainMediaRecord(ByVal MediaID As Integer, ByVal MediaName As String, ByVal FK_MediaTypeID As String, ByVal Side As Boolean, ByVal Alpha As Boolean) As Boolean
        Dim blnReturnValue As Boolean = False
        Try
            rsMedia.Filter = "Name = '" & Trim(FormatApostrophe(MediaName)) & "' and ID <> " & MediaID
            If rsMedia.RecordCount > 0 Then
                blnReturnValue = False
                DisplayErrorMessageBox(strSelectGenericMode & " Media", "Save Media", "Media Name '" & MediaName & "' already exists.", MsgBoxStyle.OkOnly)
            Else
                If strSelectGenericMode = "Add" Then
                    rsMedia.AddNew()

                    rsMedia.Fields("Name").Value = MediaName
                    rsMedia.Fields("FK_MediaTypeID").Value = FK_MediaTypeID
                    rsMedia.Fields("Side").Value = Side
                    rsMedia.Fields("Alpha").Value = Alpha

                    ' A new row raises both the major and the minor flag, so the check before
                    ' Update always passes for an add.
                    mediaMajorUpdate()
                    mediaMinorUpdate()
                Else
                    rsMedia.Filter = "id = " & MediaID

                    ' A change of media type is recorded as a major update; changes to Name, Side
                    ' and Alpha below are recorded as minor ones.
                    If rsMedia.Fields("FK_MediaTypeID").Value = FK_MediaTypeID Then
                    Else
                        rsMedia.Fields("FK_MediaTypeID").Value = FK_MediaTypeID
                        mediaMajorUpdate()
                    End If
                    If rsMedia.Fields("Name").Value = MediaName Then
                    Else
                        rsMedia.Fields("Name").Value = MediaName
                        mediaMinorUpdate()
                    End If
                    If rsMedia.Fields("Side").Value = Side Then
                    Else
                        rsMedia.Fields("Side").Value = Side
                        mediaMinorUpdate()
                    End If
                    If rsMedia.Fields("Alpha").Value = Alpha Then
                    Else
                        rsMedia.Fields("Alpha").Value = Alpha
                        mediaMinorUpdate()
                    End If
                End If

                ' Either flag is enough to commit. When no field differed, no field was assigned,
                ' so skipping Update leaves the row as it was.
                If updateDetails.MediaMajorUpdate Or _
                    updateDetails.MediaMinorUpdate Then
                    rsMedia.Update()
                End If
                intSelectedItemID = rsMedia.Fields("ID").Value
                rsMedia.Filter = adFilterNone
                blnReturnValue = True
            End If

            Return blnReturnValue

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Function


    ''' <summary>
    ''' The signature has no As clause, so the result comes back as an Object holding the Boolean.
    ''' An ID of 0 on the passed object selects the add path, and new rows always get AllowEdit set
    ''' to True.
    ''' </summary>
    Public Function MaintainMediaTypeRecord(ByVal clsSaveMediaType As clsMediaType)
        Dim blnArtistNameExists = False
        Dim blnReturnValue = False

        Try

            rsMediaType.Filter = "Name = '" & Trim(FormatApostrophe(clsSaveMediaType.Name)) & "' and ID <> " & clsSaveMediaType.ID

            ' The variable name aside, this holds whether another media type already uses the
            ' name.
            blnArtistNameExists = rsMediaType.RecordCount > 0
            If blnArtistNameExists Then
                blnReturnValue = False
                DisplayErrorMessageBox(strSelectGenericMode & " Media Type", "Save Media Type", "Media Type '" & clsSaveMediaType.Name & "' already exists.", MsgBoxStyle.OkOnly)
            Else

                If clsSaveMediaType.ID = 0 Then
                    rsMediaType.AddNew()

                    rsMediaType.Fields("Name").Value = clsSaveMediaType.Name
                    rsMediaType.Fields("ImageLocation").Value = clsSaveMediaType.ImageLocation
                    rsMediaType.Fields("DataGridRowHighlightColour").Value = clsSaveMediaType.DataGridRowHighlightColour
                    rsMediaType.Fields("AllowEdit").Value = True

                    mediaTypeMajorUpdate()
                    mediaTypeMinorUpdate()
                Else
                    rsMediaType.Filter = "id = " & clsSaveMediaType.ID
                    ' Name and ImageLocation changes count as major updates, while a new
                    ' DataGridRowHighlightColour counts only as minor.
                    If rsMediaType.Fields("Name").Value = clsSaveMediaType.Name Then
                    Else
                        rsMediaType.Fields("Name").Value = clsSaveMediaType.Name
                        mediaTypeMajorUpdate()
                    End If
                    If rsMediaType.Fields("ImageLocation").Value = clsSaveMediaType.ImageLocation Then
                    Else
                        rsMediaType.Fields("ImageLocation").Value = clsSaveMediaType.ImageLocation
                        mediaTypeMajorUpdate()
                    End If
                    If rsMediaType.Fields("DataGridRowHighlightColour").Value = clsSaveMediaType.DataGridRowHighlightColour Then
                    Else
                        rsMediaType.Fields("DataGridRowHighlightColour").Value = clsSaveMediaType.DataGridRowHighlightColour
                        mediaTypeMinorUpdate()
                    End If
                End If
                If updateDetails.MediaTypeMajorUpdate Or _
                    updateDetails.MediaTypeMinorUpdate Then
                    rsMediaType.Update()
                End If
                ' The saved row's ID is written back into the caller's object, so after an add the
                ' caller's object carries the new ID.
                clsSaveMediaType.ID = rsMediaType.Fields("ID").Value
                intSelectedItemID = rsMediaType.Fields("ID").Value
                rsMediaType.Filter = adFilterNone
                blnReturnValue = True
            End If

            Return blnReturnValue
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Function

    ''' <summary>
    ''' Adds a picture row when PictureID is 0, otherwise overwrites every column of the row with
    ''' that ID. There is no duplicate check and no change flag, so Update always runs. Unlike the
    ''' other saves, this routine never resets Filter, so an edit leaves rsPicture narrowed to the
    ''' one picture.
    ''' </summary>
    Public Sub MaintainPictureRecord(ByVal PictureID As Integer, ByVal SourceId As Integer, ByVal SourceType As String, _
                                     ByVal PictureDirectory As String, _
                                     ByVal PictureFileName As String, _
                                     ByVal Caption As String, _
                                     ByVal Notes As String, _
                                     ByVal Sequence As Integer, _
                                     ByVal blnDefault As Boolean)
        Try
            If PictureID = 0 Then
                ' Any earlier narrowing is cleared before AddNew; on the edit path, the filter
                ' instead selects the target row.
                rsPicture.Filter = adFilterNone
                rsPicture.AddNew()
            Else
                rsPicture.Filter = "id = " & PictureID
            End If

            rsPicture.Fields("SourceId").Value = SourceId
            rsPicture.Fields("SourceType").Value = SourceType
            rsPicture.Fields("PictureDirectory").Value = PictureDirectory
            rsPicture.Fields("PictureFileName").Value = PictureFileName
            rsPicture.Fields("Caption").Value = Caption
            rsPicture.Fields("Notes").Value = Notes
            rsPicture.Fields("Sequence").Value = Sequence
            rsPicture.Fields("Default").Value = blnDefault

            rsPicture.Update()
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the Default flag on every picture for the given source ID and SourceType that
    ''' currently has it set. There is no explicit Update; the loop relies on ADO's behaviour of
    ''' saving pending changes to the current row when the cursor moves off it. The filter is not
    ''' reset afterwards.
    ''' </summary>
    Public Sub RemovePictureDeafult(ByVal SouceID As Integer, ByVal Mode As String)
        Try
            ' Mode is compared against SourceType, the same column MaintainPictureRecord fills
            ' from its SourceType argument.
            rsPicture.Filter = "SourceID = " & SouceID & " and SourceType = '" & Mode & "' and default = true"

            While Not rsPicture.EOF
                rsPicture.Fields("Default").Value = False
                rsPicture.MoveNext()
            End While

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Edits an existing album row found by ID and has no add path. All four columns are
    ''' overwritten unconditionally, and the year is stored as passed, a String, in ReleaseYear. If
    ''' no row matches, reading Fields on the empty result raises an ADO error, which goes to
    ''' ErrorProcess, and the filter stays set.
    ''' </summary>
    Public Sub MaintainItunesAlbumRecord(ByVal AlbumID As Integer, _
                                         ByVal Name As String, _
                                         ByVal Artist As String, _
                                         ByVal Year As String, _
                                         ByVal Genre As String)
        Try
            rsItunesAlbum.Filter = "ID = " & AlbumID
            rsItunesAlbum.Fields("Name").Value = Name
            rsItunesAlbum.Fields("ArtistName").Value = Artist
            rsItunesAlbum.Fields("ReleaseYear").Value = Year
            rsItunesAlbum.Fields("Genre").Value = Genre

            rsItunesAlbum.Update()
            rsItunesAlbum.Filter = adFilterNone
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The track is located by its TrackID column rather than ID. Every column is overwritten and
    ''' Update runs unconditionally, with no change flags.
    ''' </summary>
    Public Sub MaintainItunesTrackRecord(ByVal TrackID As Integer, _
                                         ByVal TrackNo As String, _
                                         ByVal Name As String, _
                                         ByVal SongName As String, _
                                         ByVal Artist As String, _
                                         ByVal Composer As String, _
                                         ByVal Length As String, _
                                         ByVal Album As String, _
                                         ByVal Genre As String, _
                                         ByVal Year As String)
        Try
            rsItunesTrack.Filter = "TrackID = " & TrackID
            rsItunesTrack.Fields("TrackNo").Value = TrackNo
            rsItunesTrack.Fields("Name").Value = Name
            rsItunesTrack.Fields("SongName").Value = SongName
            rsItunesTrack.Fields("Artist").Value = Artist
            rsItunesTrack.Fields("Composer").Value = Composer
            rsItunesTrack.Fields("Length").Value = Length
            rsItunesTrack.Fields("Album").Value = Album
            rsItunesTrack.Fields("Genre").Value = Genre
            rsItunesTrack.Fields("Year").Value = Year

            rsItunesTrack.Update()
            rsItunesTrack.Filter = adFilterNone
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the iTunes album save, applied to rsMP3Album: filter by ID, overwrite the four
    ''' columns, Update, then clear the filter.
    ''' </summary>
    Public Sub MaintainMP3AlbumRecord(ByVal AlbumID As Integer, _
                                      ByVal Name As String, _
                                      ByVal Artist As String, _
                                      ByVal Year As String, _
                                      ByVal Genre As String)
        Try
            rsMP3Album.Filter = "ID = " & AlbumID
            rsMP3Album.Fields("Name").Value = Name
            rsMP3Album.Fields("ArtistName").Value = Artist
            rsMP3Album.Fields("ReleaseYear").Value = Year
            rsMP3Album.Fields("Genre").Value = Genre

            rsMP3Album.Update()
            rsMP3Album.Filter = adFilterNone
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the iTunes track save, applied to rsMP3Track and matched on TrackID.
    ''' </summary>
    Public Sub MaintainMP3TrackRecord(ByVal TrackID As Integer, _
                                      ByVal TrackNo As String, _
                                      ByVal Name As String, _
                                      ByVal SongName As String, _
                                      ByVal Artist As String, _
                                      ByVal Composer As String, _
                                      ByVal Length As String, _
                                      ByVal Album As String, _
                                      ByVal Genre As String, _
                                      ByVal Year As String)
        Try
            rsMP3Track.Filter = "TrackID = " & TrackID
            rsMP3Track.Fields("TrackNo").Value = TrackNo
            rsMP3Track.Fields("Name").Value = Name
            rsMP3Track.Fields("SongName").Value = SongName
            rsMP3Track.Fields("Artist").Value = Artist
            rsMP3Track.Fields("Composer").Value = Composer
            rsMP3Track.Fields("Length").Value = Length
            rsMP3Track.Fields("Album").Value = Album
            rsMP3Track.Fields("Genre").Value = Genre
            rsMP3Track.Fields("Year").Value = Year

            rsMP3Track.Update()
            rsMP3Track.Filter = adFilterNone
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Routes a delete to the routine for EntityName and returns its result. Some routines take
    ''' only the ID, while the rest also take the display name. A name that matches no Case leaves
    ''' blnResponse False, so nothing is deleted and False is returned. An exception is passed to
    ''' ErrorProcess, and the function then ends without a Return, giving False.
    ''' </summary>
    Public Function DeleteData(ByVal SelectedItemID As Integer, ByVal SelectedItemName As String, ByVal EntityName As String) As Boolean
        Dim blnResponse As Boolean
        Try
            blnResponse = False
            Select Case EntityName
                Case "Album"
                    blnResponse = DeleteAlbum(SelectedItemID)
                Case "Artist"
                    blnResponse = DeleteArtist(SelectedItemID, SelectedItemName)
                Case "Artist_Role"
                    blnResponse = DeleteArtistRole(SelectedItemID, SelectedItemName)
                Case "Artist_Type"
                    blnResponse = DeleteArtistType(SelectedItemID, SelectedItemName)
                Case "Colour_Scheme"
                    blnResponse = DeleteColourScheme(SelectedItemID, SelectedItemName)
                Case "Composer"
                    blnResponse = DeleteComposer(SelectedItemID, SelectedItemName)
                Case "Composer_Role"
                    blnResponse = DeleteComposerRole(SelectedItemID, SelectedItemName)
                Case "Country"
                    blnResponse = DeleteCountry(SelectedItemID, SelectedItemName)
                Case "Disc"
                    blnResponse = DeleteDisc(SelectedItemID)
                Case "Discography"
                    blnResponse = DeleteDiscography(SelectedItemID)
                Case "Discography_Group"
                    blnResponse = DeleteDiscographyGroup(SelectedItemID, SelectedItemName)
                Case "Format"
                    blnResponse = DeleteFormat(SelectedItemID, SelectedItemName)
                Case "Genre"
                    blnResponse = DeleteGenre(SelectedItemID, SelectedItemName)
                Case "Media"
                    blnResponse = DeleteMedia(SelectedItemID, SelectedItemName)
                Case "Media_Type"
                    blnResponse = DeleteMediaType(SelectedItemID, SelectedItemName)
                Case "Merchant"
                    blnResponse = DeleteMerchant(SelectedItemID, SelectedItemName)
                Case "Packaging"
                    blnResponse = DeletePackaging(SelectedItemID, SelectedItemName)
                Case "Record_Label"
                    blnResponse = DeleteRecordLabel(SelectedItemID, SelectedItemName)
                Case "Track"
                    blnResponse = DeleteTrack(SelectedItemID)
                Case "MultiTrack"
                    blnResponse = DeleteMultiTrack(SelectedItemID)
                Case "Song"
                    blnResponse = DeleteSong(SelectedItemID, SelectedItemName)
                Case "Wishlist"
                    blnResponse = DeleteWishlist(SelectedItemID)
            End Select
            ' Album, Disc, Discography, Track, MultiTrack and Wishlist are deleted by ID alone;
            ' every other entity also passes SelectedItemName.
            Return blnResponse
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Function

End Module
