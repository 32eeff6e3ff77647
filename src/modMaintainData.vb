' Converts artist names into sort-name forms and copies single database rows into shared track,
' album, artist and discography holders, and resets those holders. EvaluateArtistNameText looks up
' an artist type's sort-name format code and sends the name to FormatGroup, FormatName or back
' unchanged. Every row reader narrows a shared ADO recordset with a Filter on the ID, reads the
' fields of the row it lands on, and then removes the filter so other code sees the full recordset
' again. Errors in any routine go to ErrorProcess rather than to the caller, so failures show up
' as empty or partly filled results.
Partial Module modMaintainData

    ''' <summary>
    ''' Returns the artist name in the sort form chosen for the given artist type, or an empty
    ''' string if the format code is not A, B or C or a lookup fails.
    ''' </summary>
    Public Function EvaluateArtistNameText(ByVal ArtistName As String, ByVal ArtistTypeID As Integer) As String
        Dim strSortnameFormatText As String = ""
        Try
            ' Two lookups in a chain: the artist type row gives the foreign key that picks the
            ' formatting row, whose Format value selects the branch below.
            rsArtistType.Filter = "ID = " & ArtistTypeID
            rsSortnameFormatting.Filter = "ID = " & rsArtistType.Fields("FK_SortNameFormattingID").Value
            Select Case rsSortnameFormatting.Fields("Format").Value
                Case "A"
                    strSortnameFormatText = FormatGroup(ArtistName)
                Case "B"
                    strSortnameFormatText = FormatName(ArtistName)
                Case "C"
                    strSortnameFormatText = ArtistName
            End Select
        Catch exError As Exception
            ErrorProcess(exError)
        Finally
            ' Both filters are removed in Finally so the shared recordsets are left unfiltered
            ' even when a lookup throws.
            rsArtistType.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsSortnameFormatting.Filter = ADODB.FilterGroupEnum.adFilterNone
        End Try
        Return strSortnameFormatText
    End Function

    ''' <summary>
    ''' Moves a leading article to the end, e.g. "The Beatles" becomes "Beatles, The".
    ''' </summary>
    Public Function FormatGroup(ByRef Name As String) As String
        Dim strFinalResult As String = ""
        Try
            Dim intNameLength As Short
            Dim strResult As String
            intNameLength = Len(Name)
            Select Case intNameLength
                ' A name needs at least five characters to be "The " followed by something, so
                ' anything shorter is returned as is.
                Case Is < 5
                    ' The String Won't Contain 'The '
                    strResult = Name
                Case Else
                    ' The test ignores case, but the article is copied back from the original
                    ' text, so "THE WHO" becomes "WHO, THE". "Theatre" fails the four-character
                    ' test because of the missing space and stays unchanged.
                    If UCase$(Left(Name, 4)) = "THE " Then
                        ' This Is The Type Of String We Want
                        strResult = Trim(Right(Name, intNameLength - 4)) & ", " & Left(Name, 3)
                    Else
                        strResult = Name
                    End If
            End Select
            strFinalResult = strResult
        Catch exError As Exception
            ErrorProcess(exError)
        End Try
        Return strFinalResult
    End Function

    ''' <summary>
    ''' Puts the last word first, e.g. "Mary Ann Jones" becomes "Jones, Mary Ann"; a name with no
    ''' inner space is returned unchanged.
    ''' </summary>
    Public Function FormatName(ByRef Name As String) As String
        Dim strFinalResult As String = ""
        Try
            Dim intLastSpace, intNameLength As Short
            Dim strResult As String
            intNameLength = Len(Trim(Name))
            strResult = Name
            ' Scans backwards from the second-to-last character, so the first space found is the
            ' last one in the name and the loop stops there.
            For intLastSpace = intNameLength - 1 To 1 Step -1
                If Mid(Name, intLastSpace, 1) = " " Then
                    If Len(Trim(Mid(Name, intLastSpace + 1))) > 0 Then
                        ' For "John Smith" the space is at position 5: Mid(Name, 6) is "Smith" and
                        ' Left(Name, 4) is "John", giving "Smith, John".
                        strResult = Trim(Mid(Name, intLastSpace + 1)) & ", " & Left(Name, intLastSpace - 1)
                    End If
                    Exit For
                End If
            Next
            strFinalResult = strResult
        Catch exError As Exception
            ErrorProcess(exError)
        End Try
        Return strFinalResult
    End Function

    ''' <summary>
    ''' Returns the text up to the first comma, e.g. "Smith, John" gives "Smith". This undoes the
    ''' form built by FormatName and FormatGroup as far as the first comma.
    ''' </summary>
    Public Function FormatTextBeforeComma(ByRef Name As String) As String
        Dim strFinalResult As String = ""
        Try
            Dim intComma As Short
            Dim strResult As String
            intComma = InStr(Name, ",")
            ' InStr is 1-based and returns 0 when there is no comma, so any nonzero position
            ' counts as found. A comma in the first position yields an empty string.
            If intComma Then
                strResult = Left(Name, intComma - 1)
            Else
                strResult = Name
            End If
            strFinalResult = strResult
        Catch exError As Exception
            ErrorProcess(exError)
        End Try
        Return strFinalResult
    End Function

    ''' <summary>
    ''' Moves a bracketed prefix to the end, e.g. "(Live) Song" becomes "Song, (Live)".
    ''' </summary>
    Public Function FormatBracketsLast(ByRef Name As String) As String
        Dim strFinalResult As String = ""
        Try
            Dim intClosingBracket, intNameLength As Short
            Dim strResult As String
            intNameLength = Len(Name)
            strResult = Name
            If UCase$(Left(Name, 1)) = "(" Then
                ' Only the first closing bracket after the opening one is used. With no closing
                ' bracket the name is returned unchanged.
                For intClosingBracket = 2 To intNameLength
                    If Mid(Name, intClosingBracket, 1) = ")" Then
                        ' If nothing but spaces follows the bracket, as in "(Intro)", the name is
                        ' left as it is rather than producing a leading ", ".
                        If Len(Trim(Mid(Name, intClosingBracket + 1))) > 0 Then
                            ' For "(Live) Song" the bracket is at position 6: Mid(Name, 7) trimmed
                            ' is "Song" and Left(Name, 6) is "(Live)".
                            strResult = Trim(Mid(Name, intClosingBracket + 1)) & ", " & Left(Name, intClosingBracket)
                        End If
                        Exit For
                    End If
                Next
            End If
            strFinalResult = strResult
        Catch exError As Exception
            ErrorProcess(exError)
        End Try
        Return strFinalResult
    End Function

    ''' <summary>
    ''' Copies one track row into the shared SelectedTrack. The artist and role arrays are not
    ''' filled here, so they keep whatever they held before.
    ''' </summary>
    Public Sub PopulateTrackVariables(ByVal TrackID As Integer)
        Try
            ' The filter narrows rsTrack to the one track so Fields reads that row. It is cleared
            ' in Finally, whether or not every field was copied.
            rsTrack.Filter = "id = " & TrackID
            With SelectedTrack
                ' ID comes from the argument, not the row. If no row matches, reading Fields at
                ' EOF raises an ADO error and the method ends in ErrorProcess.
                .ID = TrackID
                ' If a conversion throws part way down, the fields above it already hold the new
                ' track's values and those below keep the old ones.
                .Name = CStr(rsTrack.Fields("Name").Value)
                .FK_SongID = CInt(rsTrack.Fields("FK_SongID").Value)
                .FK_AlbumID = CInt(rsTrack.Fields("FK_AlbumID").Value)
                .FK_DiscID = CInt(rsTrack.Fields("FK_DiscID").Value)
                .TrackNo = CStr(rsTrack.Fields("TrackNo").Value)
                .TrackSubNo = CStr(rsTrack.Fields("TrackSubNo").Value)
                .Sequence = CShort(rsTrack.Fields("Sequence").Value)
                .MultiTrackSequence = CShort(rsTrack.Fields("MultiTrackSequence").Value)
                .Length = CDbl(rsTrack.Fields("Length").Value)
                .Notes = CStr(rsTrack.Fields("Notes").Value)
                .Live = CBool(rsTrack.Fields("Live").Value)
                .Remastered = CBool(rsTrack.Fields("Remastered").Value)
                .Mono = CBool(rsTrack.Fields("Mono").Value)
                .BonusTrack = CBool(rsTrack.Fields("BonusTrack").Value)
                .Hidden = CBool(rsTrack.Fields("Hidden").Value)
                .Instrumental = CBool(rsTrack.Fields("Instrumental").Value)
                .Extended = CBool(rsTrack.Fields("Extended").Value)
                .Remix = CBool(rsTrack.Fields("Remix").Value)
                .SingleTrack = CBool(rsTrack.Fields("Single").Value)
                .Acoustic = CBool(rsTrack.Fields("Acoustic").Value)
                .Demo = CBool(rsTrack.Fields("Demo").Value)
                .Video = CBool(rsTrack.Fields("Video").Value)
                .MediaDirectory = CStr(rsTrack.Fields("MediaDirectory").Value)
                .MediaFilename = CStr(rsTrack.Fields("MediaFilename").Value)
            End With
        Catch exError As Exception
            ErrorProcess(exError)
        Finally
            rsTrack.Filter = ADODB.FilterGroupEnum.adFilterNone
        End Try
    End Sub

    ''' <summary>
    ''' Clears SelectedTrack to empty strings, zeros and False so no values from an earlier track
    ''' carry over.
    ''' </summary>
    Public Sub ResetTrackVariables()
        Try
            With SelectedTrack
                .ID = 0
                .Name = ""
                .FK_SongID = 0
                .FK_AlbumID = 0
                .FK_DiscID = 0
                .TrackNo = ""
                .TrackSubNo = ""
                .Sequence = 0
                .MultiTrackSequence = 0
                .Length = 0.0
                .Notes = ""
                .Live = False
                .Remastered = False
                .Mono = False
                .BonusTrack = False
                .Hidden = False
                .Instrumental = False
                .Extended = False
                .Remix = False
                .SingleTrack = False
                .Acoustic = False
                .Demo = False
                .Video = False
                ' ReDim without Preserve discards the old artist and role IDs and leaves
                ' one-element arrays whose only index is 0.
                ReDim .arrArtistID(0)
                ReDim .arrArtistRoleID(0)
                .MediaDirectory = ""
                .MediaFilename = ""
            End With
        Catch exError As Exception
            ErrorProcess(exError)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the shared SelectedNode: ID and rating fields to 0, and the year and Selected fields,
    ''' which are strings, to "".
    ''' </summary>
    Public Sub ResetSelectedNodeVariables()
        Try
            With SelectedNode
                .AlbumID = 0
                .ArtistID = 0
                .ArtistTypeID = 0
                .ComposerID = 0
                .CountryID = 0
                .DiscID = 0
                .GenreID = 0
                .MediaTypeID = 0
                .MediaID = 0
                .MerchantID = 0
                .PackagingID = 0
                .PurchaseYear = ""
                .Rating = 0
                .RecordLabelID = 0
                .ReleaseYear = ""
                .Selected = ""
                .SongID = 0
                .TrackID = 0
            End With
        Catch exError As Exception
            ErrorProcess(exError)
        End Try
    End Sub

    ''' <summary>
    ''' Sets every reload and refresh flag in ReferencesToLoad to False and the thumbnail suffix to
    ''' 0, so later code starts with nothing pending.
    ''' </summary>
    Public Sub ResetReferencesToLoadVariables()
        Try
            With ReferencesToLoad
                .DisplayToolbars = False
                .LoadDatabaseSettings = False
                .LoadExportSettings = False
                .LoadImageDirectory = False
                .LoadImageSettings = False
                .LoadImportImageSettings = False
                .LoadImportMusicSettings = False
                .LoadImportLogSettings = False
                .LoadItunes = False
                .LoadMergeComposer = False
                .LoadMusicDirectory = False
                .LoadMusicPlayerSettings = False
                .LoadReportSettings = False
                .LoadReportSettings = False
                .LoadSongSettings = False
                .LoadTrackSettings = False
                .MainScreenDisplay = False
                .PictureThumbnailSuffix = 0
                .PopulateTreeview = False
                .PopulateTreeviewMenu = False
                .RebuildViewMenu = False
                .ReloadColourScheme = False
                .RestartRequired = False
                .SetThumbnailPanelsScrollbarStatus = False
            End With
        Catch exError As Exception
            ErrorProcess(exError)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's clsAlbum object from the album row with the given ID, using the same
    ''' filter, read, clear pattern as the track reader.
    ''' </summary>
    Public Sub PopulateAlbumClass(ByRef clsPopulateAlbum As clsAlbum, ByVal AlbumID As Integer)
        Try
            rsAlbum.Filter = "id = " & AlbumID
            With clsPopulateAlbum
                ' ID comes from the argument; the row supplies everything else. A failed read
                ' leaves the object partly updated.
                .ID = AlbumID
                .Name = CStr(rsAlbum.Fields("Name").Value)
                .ReleaseYear = CStr(rsAlbum.Fields("ReleaseYear").Value)
                .RereleaseYear = CStr(rsAlbum.Fields("RereleaseYear").Value)
                .CatalogueNumber = CStr(rsAlbum.Fields("CatalogueNumber").Value)
                .Barcode = CStr(rsAlbum.Fields("Barcode").Value)
                .Notes = CStr(rsAlbum.Fields("Notes").Value)
                .PictureThumbnailDirectory = CStr(rsAlbum.Fields("PictureThumbnailDirectory").Value)
                .PictureThumbnailFileName = CStr(rsAlbum.Fields("PictureThumbnailFileName").Value)
                .PictureDirectory = CStr(rsAlbum.Fields("PictureDirectory").Value)
                .PictureFileName = CStr(rsAlbum.Fields("PictureFileName").Value)
                .PurchasePrice = CDbl(rsAlbum.Fields("PurchasePrice").Value)
                .CurrentValue = CDbl(rsAlbum.Fields("CurrentValue").Value)
                .PurchaseDate = CStr(rsAlbum.Fields("PurchaseDate").Value)
                .Live = CBool(rsAlbum.Fields("Live").Value)
                .Expanded = CBool(rsAlbum.Fields("Expanded").Value)
                .Remastered = CBool(rsAlbum.Fields("Remastered").Value)
                .Bootleg = CBool(rsAlbum.Fields("Bootleg").Value)
                .Mono = CBool(rsAlbum.Fields("Mono").Value)
                .Compilation = CBool(rsAlbum.Fields("Compilation").Value)
                .FK_CountryID = CInt(rsAlbum.Fields("FK_CountryID").Value)
                .FK_MerchantID = CInt(rsAlbum.Fields("FK_MerchantID").Value)
                .FK_RecordLabelID = CInt(rsAlbum.Fields("FK_RecordLabelID").Value)
                .FK_MediaID = CInt(rsAlbum.Fields("FK_MediaID").Value)
                .FK_PackagingID = CInt(rsAlbum.Fields("FK_PackagingID").Value)
                .Enhanced = CBool(rsAlbum.Fields("Enhanced").Value)
                .Soundtrack = CBool(rsAlbum.Fields("Soundtrack").Value)
                .FK_GenreID = CInt(rsAlbum.Fields("FK_GenreID").Value)
                .Rating = CInt(rsAlbum.Fields("Rating").Value)
            End With
        Catch exError As Exception
            ErrorProcess(exError)
        Finally
            ' The album filter is removed in Finally so rsAlbum is unfiltered for other code
            ' whether or not every field was read.
            rsAlbum.Filter = ADODB.FilterGroupEnum.adFilterNone
        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's clsArtist object from the artist row. The stored Sortname is copied as
    ''' saved and is not rebuilt by EvaluateArtistNameText here.
    ''' </summary>
    Public Sub PopulateArtistClass(ByRef clsPopulateArtist As clsArtist, ByVal ArtistId As Integer)
        Try
            rsArtist.Filter = "id = " & ArtistId
            With clsPopulateArtist
                .ID = ArtistId
                .FK_CountryID = CInt(rsArtist.Fields("FK_CountryID").Value)
                .FK_TypeID = CInt(rsArtist.Fields("FK_TypeID").Value)
                .Name = CStr(rsArtist.Fields("Name").Value)
                .Notes = CStr(rsArtist.Fields("Notes").Value)
                .PictureDirectory = CStr(rsArtist.Fields("PictureDirectory").Value)
                .PictureFileName = CStr(rsArtist.Fields("PictureFileName").Value)
                .Sortname = CStr(rsArtist.Fields("Sortname").Value)
                .Website = CStr(rsArtist.Fields("Website").Value)
            End With
        Catch exError As Exception
            ErrorProcess(exError)
        Finally
            ' The artist filter is removed in Finally so rsArtist is unfiltered for other code
            ' whether or not every field was read.
            rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's clsDiscography object from the discography row with the given ID.
    ''' </summary>
    Public Sub PopulateDiscographyClass(ByRef clsPopulateDiscography As clsDiscography, ByVal DiscographyID As Integer)
        Try
            rsDiscography.Filter = "id = " & DiscographyID
            With clsPopulateDiscography
                .ID = DiscographyID
                .Name = CStr(rsDiscography.Fields("Name").Value)
                .ReleaseYear = CStr(rsDiscography.Fields("ReleaseYear").Value)
                .Notes = CStr(rsDiscography.Fields("Notes").Value)
                .Live = CBool(rsDiscography.Fields("Live").Value)
                .Compilation = CBool(rsDiscography.Fields("Compilation").Value)
                .FK_FormatID = CInt(rsDiscography.Fields("FK_FormatID").Value)
                .FK_DiscographyGroupID = CInt(rsDiscography.Fields("FK_DiscographyGroupID").Value)
                .FK_AlbumID = CInt(rsDiscography.Fields("FK_AlbumID").Value)
                .Rating = CInt(rsDiscography.Fields("Rating").Value)
            End With
            ' The filter is removed here, after the last field is copied. If any read throws,
            ' control jumps to the Catch first and rsDiscography stays filtered to this row.
            rsDiscography.Filter = ADODB.FilterGroupEnum.adFilterNone
        Catch exError As Exception
            ErrorProcess(exError)
        End Try
    End Sub

End Module
