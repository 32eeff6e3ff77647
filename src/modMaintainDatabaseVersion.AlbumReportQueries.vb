' Rebuilds four saved report queries in an Access database through an ADOX catalog. Each routine
' deletes any query of the same name and ignores a failure there, then builds the SELECT text
' piece by piece in the shared strSQl string, and finally stores it under that name with
' CreateQuery. Because strSQl is shared, each routine clears it before building its own text. Two
' queries return one row per album track, with lookup names and a split track length. One lists
' artists under their artist type, and one counts each artist's albums by media type. Errors after
' the delete go to CreateDatabaseErrorProcessing.
Partial Module modMaintainDatabaseVersion

    ''' <summary>
    ''' Recreates Report_AlbumByArtistDetailed, which returns one row per album and track, with
    ''' album fields, lookup names and track artist data taken from TrackWithLookupData.
    ''' </summary>
    Private Sub AddReportAlbumByArtistDetailedDetailed(ByVal catQuataBexDatabase As ADOX.Catalog)
        Try
            Dim strQueryName As String = "Report_AlbumByArtistDetailed"

            ' Deleting first lets CreateQuery add a fresh definition. The inner Catch swallows the
            ' error raised when the query does not exist yet, such as on a new database, so the
            ' build still goes ahead.
            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception

            End Try

            ' strSQl is shared by every routine here, so it must be cleared first, or this query
            ' would be appended to the previous routine's text.
            strSQl = ""
            ' Each fragment starts with spaces, and Trim only strips the ends of the text built so
            ' far, so one space still separates the parts. For example, "SELECT a" followed by "
            ' , b" gives "SELECT a      , b". The string's leading space from the first step is
            ' removed on the next append.
            strSQl = Trim(strSQl) & " SELECT Album.Name & MediaType.Name & Album.ID AS ID"
            strSQl = Trim(strSQl) & "      , Album.ID AS AlbumID"
            strSQl = Trim(strSQl) & "      , Album.ReleaseYear"
            strSQl = Trim(strSQl) & "      , Album.RereleaseYear"
            strSQl = Trim(strSQl) & "      , Album.Name AS AlbumName"
            strSQl = Trim(strSQl) & "      , Album.CatalogueNumber"
            strSQl = Trim(strSQl) & "      , Album.Barcode"
            strSQl = Trim(strSQl) & "      , Album.Notes"
            strSQl = Trim(strSQl) & "      , PictureThumbnailDIrectory & PictureThumbnailFilename AS PictureThumbnail"
            strSQl = Trim(strSQl) & "      , PictureDirectory & PictureFilename AS Picture"
            strSQl = Trim(strSQl) & "      , Album.PurchasePrice"
            strSQl = Trim(strSQl) & "      , Album.CurrentValue"
            strSQl = Trim(strSQl) & "      , Album.PurchaseDate"
            strSQl = Trim(strSQl) & "      , Album.Live"
            strSQl = Trim(strSQl) & "      , Album.Expanded"
            strSQl = Trim(strSQl) & "      , Album.Remastered"
            strSQl = Trim(strSQl) & "      , Album.Bootleg"
            strSQl = Trim(strSQl) & "      , Album.Mono"
            strSQl = Trim(strSQl) & "      , Album.Compilation"
            strSQl = Trim(strSQl) & "      , Album.Enhanced"
            strSQl = Trim(strSQl) & "      , Album.Soundtrack"
            strSQl = Trim(strSQl) & "      , Album.Rating"
            strSQl = Trim(strSQl) & "      , Packaging.Name AS Packaging"
            strSQl = Trim(strSQl) & "      , Media.Name AS Media"
            strSQl = Trim(strSQl) & "      , Merchant.Name AS Merchant"
            strSQl = Trim(strSQl) & "      , RecordLabel.Name AS RecordLabel"
            strSQl = Trim(strSQl) & "      , Genre.Name AS Genre"
            strSQl = Trim(strSQl) & "      , Country.Name AS Country"
            strSQl = Trim(strSQl) & "      , RecordLabel & CatalogueNumber AS LabelCatalogue"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.DiscID"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.DiscName"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.DiscSequence"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.DiscBonusDisc AS BonusDisc"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.Id AS TrackID"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.Name AS TrackName"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.Sequence AS TrackSequence"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.MultiTrackSequence"
            ' The length is shown only when MultiTrackSequence is 0. Other rows get an empty
            ' string in its place.
            strSQl = Trim(strSQl) & "      , IIf(TrackWithLookUpData.MultiTrackSequence=0,TrackWithLookupData.length,'') AS Length"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.Live AS TrackLive"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.Remastered AS TrackRemastered"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.Mono AS TrackMono"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.BonusTrack AS TrackBonus"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.Hidden AS TrackHidden"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.Instrumental AS TrackInstrumental"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.Extended AS TrackExtended"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.Remix AS TrackRemix"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.Single AS TrackSingle"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.Acoustic AS TrackAcoustic"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.Demo AS TrackDemo"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.Video AS TrackVideo"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.TrackNoSubNo"
            ' The length is padded to four digits, the first two are taken as hours, and Format
            ' '0' drops a leading zero. Length 345 becomes "0345", then "03", then "3", which
            ' reports as "3:45" with LengthColon and LengthMM. A Null or zero length compares as
            ' not greater than 0, so all three columns are empty.
            strSQl = Trim(strSQl) & "      , IIf(TrackWithLookUpData.Length>0,Format(Left(Format(TrackWithLookUpData.length,'0000'),2),'0'),'') AS LengthHH"
            strSQl = Trim(strSQl) & "      , IIf(TrackWithLookUpData.length>0,':','') AS LengthColon"
            ' For the same length 345, the last two digits of "0345" give "45".
            strSQl = Trim(strSQl) & "      , IIf(TrackWithLookUpData.length>0,Right(Format(TrackWithLookUpData.length,'0000'),2),'') AS LengthMM"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.ArtistID"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.ArtistSequence"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.ArtistName"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.ArtistSortName"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.ArtistRole"
            strSQl = Trim(strSQl) & "      , MediaType.ID AS MediaTypeID"
            strSQl = Trim(strSQl) & "      , MediaType.Name AS ImageKey"
            ' Access needs each extra join nested in parentheses. The RIGHT JOIN from Country
            ' keeps every album, even one without a country. The LEFT JOIN to TrackWithLookupData
            ' keeps albums without tracks as a single row with Null track columns.
            strSQl = Trim(strSQl) & " FROM ((((((Country "
            strSQl = Trim(strSQl) & "           RIGHT JOIN (Album "
            strSQl = Trim(strSQl) & "            LEFT JOIN TrackWithLookupData ON Album.ID = TrackWithLookupData.FK_AlbumID) "
            strSQl = Trim(strSQl) & "           ON Country.ID = Album.FK_CountryID) "
            strSQl = Trim(strSQl) & "          LEFT JOIN Genre ON Album.Fk_GenreID = Genre.Id) "
            strSQl = Trim(strSQl) & "         LEFT JOIN RecordLabel ON Album.FK_RecordLabelID = RecordLabel.ID) "
            strSQl = Trim(strSQl) & "        LEFT JOIN Merchant ON Album.Fk_MerchantID = Merchant.Id)"
            strSQl = Trim(strSQl) & "       LEFT JOIN Media ON Album.FK_MediaID = Media.ID)"
            strSQl = Trim(strSQl) & "      LEFT JOIN Packaging ON Album.FK_PackagingID = Packaging.ID)"
            ' MediaType is reached through Media, not Album, so an album with no media also has
            ' Null MediaTypeID and ImageKey.
            strSQl = Trim(strSQl) & "     LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID"

            ' A failure here goes to the outer Catch. By then the old query has already been
            ' deleted.
            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Catch Ex As Exception
            ' Any failure while building or creating the query goes to the module's error routine,
            ' and this query stays absent.
            CreateDatabaseErrorProcessing()
        End Try
    End Sub

    ''' <summary>
    ''' Recreates Report_AlbumCover. It uses the same album, lookup and track joins as the detailed
    ''' report, and adds the disc picture and disc-aware track numbering and names.
    ''' </summary>
    Private Sub AddReportAlbumCover(ByVal catQuataBexDatabase As ADOX.Catalog)
        Try
            Dim strQueryName As String = "Report_AlbumCover"

            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception

            End Try

            strSQl = ""
            ' Appending '~' and DiscID gives tracks on the same disc of an album a shared key that
            ' differs from disc to disc. For example, album ID 12 with disc 3 gives a key ending
            ' in "12~3".
            strSQl = Trim(strSQl) & " SELECT Album.Name & MediaType.Name & Album.ID & '~' & DiscID AS ID"
            strSQl = Trim(strSQl) & "      , Album.ID AS AlbumID"
            strSQl = Trim(strSQl) & "      , Album.ReleaseYear"
            strSQl = Trim(strSQl) & "      , Album.RereleaseYear"
            strSQl = Trim(strSQl) & "      , Album.Name AS AlbumName"
            strSQl = Trim(strSQl) & "      , Album.CatalogueNumber"
            strSQl = Trim(strSQl) & "      , Album.Barcode"
            strSQl = Trim(strSQl) & "      , Album.Notes"
            strSQl = Trim(strSQl) & "      , PictureThumbnailDirectory & PictureThumbnailFilename AS PictureThumbnail"
            strSQl = Trim(strSQl) & "      , PictureDirectory & PictureFilename AS Picture"
            strSQl = Trim(strSQl) & "      , Album.PurchasePrice"
            strSQl = Trim(strSQl) & "      , Album.CurrentValue"
            strSQl = Trim(strSQl) & "      , Album.PurchaseDate"
            strSQl = Trim(strSQl) & "      , Album.Live"
            strSQl = Trim(strSQl) & "      , Album.Expanded"
            strSQl = Trim(strSQl) & "      , Album.Remastered"
            strSQl = Trim(strSQl) & "      , Album.Bootleg"
            strSQl = Trim(strSQl) & "      , Album.Mono"
            strSQl = Trim(strSQl) & "      , Album.Compilation"
            strSQl = Trim(strSQl) & "      , Album.Enhanced"
            strSQl = Trim(strSQl) & "      , Album.Soundtrack"
            strSQl = Trim(strSQl) & "      , Album.Rating"
            strSQl = Trim(strSQl) & "      , Packaging.Name AS Packaging"
            strSQl = Trim(strSQl) & "      , Media.Name AS Media"
            strSQl = Trim(strSQl) & "      , Merchant.Name AS Merchant"
            strSQl = Trim(strSQl) & "      , RecordLabel.Name AS RecordLabel"
            strSQl = Trim(strSQl) & "      , Genre.Name AS Genre"
            strSQl = Trim(strSQl) & "      , Country.Name AS Country"
            strSQl = Trim(strSQl) & "      , RecordLabel & CatalogueNumber AS LabelCatalogue"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.DiscID"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.DiscName"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.DiscSequence"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.DiscBonusDisc AS BonusDisc"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.DiscPicture AS DiscPicture"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.Id AS TrackID"
            ' For rows with a MultiTrackSequence above 0, a non-empty TrackSubNo is put in front
            ' of the name. For example, "a" and "Intro" give "a - Intro". All other rows keep the
            ' plain name.
            strSQl = Trim(strSQl) & "      , IIf(TrackWithLookUpData.MultiTrackSequence>0,IIf(len(TrackWithLookUpData.TrackSubNo) > 0, TrackWithLookUpData.TrackSubNo + ' - ' + TrackWithLookupData.Name, TrackWithLookupData.Name), TrackWithLookupData.Name) AS TrackName"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.Sequence AS TrackSequence"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.MultiTrackSequence"
            strSQl = Trim(strSQl) & "      , IIf(TrackWithLookUpData.MultiTrackSequence=0,TrackWithLookupData.length,'') AS Length"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.Live AS TrackLive"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.Remastered AS TrackRemastered"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.Mono AS TrackMono"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.BonusTrack AS TrackBonus"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.Hidden AS TrackHidden"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.Instrumental AS TrackInstrumental"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.Extended AS TrackExtended"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.Remix AS TrackRemix"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.Single AS TrackSingle"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.Acoustic AS TrackAcoustic"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.Demo AS TrackDemo"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.Video AS TrackVideo"
            ' Rows with a MultiTrackSequence above 0 get no track number. Otherwise TrackNo and
            ' TrackSubNo are joined with +, which in Access yields Null if either part is Null,
            ' unlike &.
            strSQl = Trim(strSQl) & "      , IIf(TrackWithLookUpData.MultiTrackSequence>0,'',TrackWithLookUpData.TrackNo + TrackWithLookUpData.TrackSubNo) AS TrackNoSubNo"
            ' The hour, colon and minute columns use the same four-digit split as the detailed
            ' report. Length 345 gives "3", ":" and "45".
            strSQl = Trim(strSQl) & "      , IIf(TrackWithLookUpData.Length>0,Format(Left(Format(TrackWithLookUpData.length,'0000'),2),'0'),'') AS LengthHH"
            strSQl = Trim(strSQl) & "      , IIf(TrackWithLookUpData.length>0,':','') AS LengthColon"
            strSQl = Trim(strSQl) & "      , IIf(TrackWithLookUpData.length>0,Right(Format(TrackWithLookUpData.length,'0000'),2),'') AS LengthMM"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.ArtistID"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.ArtistSequence"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.ArtistName"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.ArtistSortName"
            strSQl = Trim(strSQl) & "      , TrackWithLookupData.ArtistRole"
            strSQl = Trim(strSQl) & "      , MediaType.ID AS MediaTypeID"
            strSQl = Trim(strSQl) & "      , MediaType.Name AS ImageKey"
            ' The join nesting matches the detailed report, so every album appears, with or
            ' without tracks or a country.
            strSQl = Trim(strSQl) & " FROM ((((((Country "
            strSQl = Trim(strSQl) & "           RIGHT JOIN (Album "
            strSQl = Trim(strSQl) & "            LEFT JOIN TrackWithLookupData ON Album.ID = TrackWithLookupData.FK_AlbumID)"
            strSQl = Trim(strSQl) & "           ON Country.ID = Album.FK_CountryID)"
            strSQl = Trim(strSQl) & "          LEFT JOIN Genre ON Album.Fk_GenreID = Genre.Id)"
            strSQl = Trim(strSQl) & "         LEFT JOIN RecordLabel ON Album.FK_RecordLabelID = RecordLabel.ID)"
            strSQl = Trim(strSQl) & "        LEFT JOIN Merchant ON Album.Fk_MerchantID = Merchant.Id)"
            strSQl = Trim(strSQl) & "       LEFT JOIN Media ON Album.FK_MediaID = Media.ID)"
            strSQl = Trim(strSQl) & "      LEFT JOIN Packaging ON Album.FK_PackagingID = Packaging.ID)"
            strSQl = Trim(strSQl) & "      LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID"

            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Catch Ex As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub

    ''' <summary>
    ''' Recreates Report_ArtistByArtistType, which lists artists grouped under each artist type,
    ''' with country and picture path.
    ''' </summary>
    Private Sub AddReportArtistByArtistType(ByVal catQuataBexDatabase As ADOX.Catalog)
        Try

            Dim strQueryName As String
            strQueryName = "Report_ArtistByArtistType"

            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception

            End Try

            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT ArtistType.Name AS ArtistType"
            strSQl = Trim(strSQl) & "      , Artist.Name AS ArtistName"
            strSQl = Trim(strSQl) & "      , Artist.SortName AS ArtistSortName"
            ' Each part is trimmed before joining, so padding in the stored directory or file name
            ' does not end up inside the combined path.
            strSQl = Trim(strSQl) & "      , Trim(Artist.PictureDirectory) & Trim(Artist.PictureFileName) AS Picture"
            strSQl = Trim(strSQl) & "      , Country.Name AS Country"
            strSQl = Trim(strSQl) & "      , Artist.ID AS ArtistId"
            strSQl = Trim(strSQl) & "      , ArtistType.ID AS ArtistTypeID"
            ' The LEFT JOIN from ArtistType keeps types that have no artists, as a single row with
            ' Null artist columns. The RIGHT JOIN from Country keeps artists with no country.
            strSQl = Trim(strSQl) & " FROM Country RIGHT JOIN (ArtistType "
            strSQl = Trim(strSQl) & "      LEFT JOIN Artist ON ArtistType.ID = Artist.FK_TypeID) "
            strSQl = Trim(strSQl) & "      ON Country.ID = Artist.Fk_CountryID"
            ' Rows are ordered by type name, then artist sort name, then country, so artists under
            ' each type appear in sort-name order.
            strSQl = Trim(strSQl) & " ORDER BY ArtistType.Name"
            strSQl = Trim(strSQl) & "        , Artist.SortName"
            strSQl = Trim(strSQl) & "        , Country.Name"

            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Catch Ex As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub

    ''' <summary>
    ''' Recreates Report_ArtistMediaSummary, which counts, for each artist, their album links per
    ''' media type name and in total.
    ''' </summary>
    Private Sub AddReportArtistMediaSummary(ByVal catQuataBexDatabase As ADOX.Catalog)
        Try

            Dim strQueryName As String
            strQueryName = "Report_ArtistMediaSummary"

            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception

            End Try

            strSQl = ""
            ' The query starts from AlbumArtist, so each artist-to-album link counts once. An
            ' album linked twice to the same artist is counted twice.
            strSQl = Trim(strSQl) & " SELECT Artist.SortName AS ArtistSortName"
            strSQl = Trim(strSQl) & "      , Artist.Name AS ArtistName"
            ' Each column adds 1 for every row whose media type name matches exactly, so names
            ' spelled any other way are left out of these columns. For example, two CDs and one
            ' vinyl give CD 2 and Vinyl 1.
            strSQl = Trim(strSQl) & "      , Sum(IIf([MediaType].[Name]='CD',1,0)) AS CD"
            ' The alias is bracketed because the hyphen would otherwise not be allowed in a bare
            ' name.
            strSQl = Trim(strSQl) & "      , Sum(IIf([MediaType].[Name]='CD-R',1,0)) AS [CD-R]"
            strSQl = Trim(strSQl) & "      , Sum(IIf([MediaType].[Name]='Vinyl',1,0)) AS Vinyl"
            strSQl = Trim(strSQl) & "      , Sum(IIf([MediaType].[Name]='Cassette',1,0)) AS Cassette"
            ' A Null name compares as Null, and IIf treats that as false, so rows with no media
            ' type add 1 here. Only an empty-string name adds 0. In the example above, Total is 3.
            strSQl = Trim(strSQl) & "      , Sum(IIf([MediaType].[Name]='',0,1)) AS Total"
            ' Each further LEFT JOIN is nested in parentheses, as Access requires. Links whose
            ' album, artist or media is missing still appear, with Null in those columns.
            strSQl = Trim(strSQl) & " FROM (((AlbumArtist"
            strSQl = Trim(strSQl) & " LEFT JOIN Album ON AlbumArtist.FK_AlbumID = Album.ID)"
            strSQl = Trim(strSQl) & " LEFT JOIN Artist ON AlbumArtist.FK_ArtistID = Artist.ID)"
            strSQl = Trim(strSQl) & " LEFT JOIN Media ON Album.FK_MediaID = Media.ID)"
            strSQl = Trim(strSQl) & " LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID"
            ' Grouping by both sort name and name puts artists who share both values into one row.
            strSQl = Trim(strSQl) & " GROUP BY Artist.SortName"
            strSQl = Trim(strSQl) & "        , Artist.Name"

            ' As in the other routines, a failure here leaves the report query missing, because it
            ' was deleted above.
            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Catch Ex As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub

End Module
