' Builds four saved Access queries inside the database that the ADOX catalog passed to each method
' refers to: three report views and a list of unused lookup rows. Every method keeps the same
' order of steps. It first tries to drop any query of the same name. It then assembles the SQL
' text piece by piece in strSQl, which none of these methods declares locally and which each one
' resets before use. Finally it hands that text and the name to CreateQuery, and any exception
' raised while building or creating goes to CreateDatabaseErrorProcessing rather than to the
' caller.
Partial Module modMaintainDatabaseVersion
    ''' <summary>
    ''' Defines Report_MerchantMediaSummary, which gives one row per merchant name with counts of
    ''' albums for each media type name.
    ''' </summary>
    Private Sub AddReportMerchantMediaSummary(ByVal catQuataBexDatabase As ADOX.Catalog)
        'version 2.1
        Try
            Dim strQueryName As String = "Report_MerchantMediaSummary"
            ' The delete has its own Try with an empty Catch, so whatever DeleteQuery throws is
            ' dropped and CreateQuery is still reached; only errors after this point go to the
            ' outer handler.
            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch excError As Exception
            End Try
            ' Reset before appending, because strSQl is not local and may still hold text from an
            ' earlier builder.
            strSQl = ""
            ' Each step trims the text built so far and appends a fragment that begins with a
            ' space, so the fragments stay separated; the only leading space, from this first
            ' fragment, is removed by the next Trim. Merchant.Name is Null for albums with no
            ' matching merchant; Len(Null) is Null, which IIf treats as false, so those albums and
            ' empty names show as 'No Merchant'.
            strSQl = Trim(strSQl) & " SELECT IIf(Len(Merchant.Name)>0,Merchant.Name,'No Merchant') AS Merchant"
            ' The same test yields 'ZZZZZZZZZ' so that the no-merchant group sorts after typical
            ' merchant names when a report orders by this column.
            strSQl = Trim(strSQl) & "      , IIf(Len(Merchant.Name)>0,Merchant.Name,'ZZZZZZZZZ') AS MerchantSortName"
            ' Each media column adds 1 per album whose media type name equals the literal exactly;
            ' albums of any other type add to none of the four columns.
            strSQl = Trim(strSQl) & "      , Sum(IIf([MediaType].[Name]='CD',1,0)) AS CD"
            strSQl = Trim(strSQl) & "      , Sum(IIf([MediaType].[Name]='CD-R',1,0)) AS [CD-R]"
            strSQl = Trim(strSQl) & "      , Sum(IIf([MediaType].[Name]='Vinyl',1,0)) AS Vinyl"
            strSQl = Trim(strSQl) & "      , Sum(IIf([MediaType].[Name]='Cassette',1,0)) AS Cassette"
            ' Total adds 1 unless the type name is an empty string; a Null name compares as Null,
            ' so IIf takes the second branch and still counts it. Example: a merchant with two
            ' 'CD' albums, one 'Vinyl' and one of another type gives CD 2, Vinyl 1, CD-R 0,
            ' Cassette 0, Total 4.
            strSQl = Trim(strSQl) & "      , Sum(IIf([MediaType].[Name]='',0,1)) AS Total"
            strSQl = Trim(strSQl) & " FROM ((Merchant"
            ' The RIGHT JOIN keeps every album even when Fk_MerchantID matches no merchant, and
            ' the LEFT JOINs keep albums without media or media type; Access SQL needs each extra
            ' join nested in parentheses.
            strSQl = Trim(strSQl) & " RIGHT JOIN Album ON Merchant.Id = Album.Fk_MerchantID)"
            strSQl = Trim(strSQl) & " LEFT JOIN Media ON Album.FK_MediaID = Media.ID)"
            strSQl = Trim(strSQl) & " LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID"
            ' The IIf columns are allowed only because they depend on nothing but the grouped
            ' field; all albums with a Null merchant name fall into one group.
            strSQl = Trim(strSQl) & " GROUP BY Merchant.Name"
            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)
        Catch excError As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub
    ''' <summary>
    ''' Defines Report_PurchasesByMerchant, which gives one row per album-artist link for albums
    ''' whose merchant key is above zero, with purchase and picture details.
    ''' </summary>
    Private Sub AddReportPurchasesByMerchant(ByVal catQuataBexDatabase As ADOX.Catalog)
        'version 2.1
        Try
            Dim strQueryName As String = "Report_PurchasesByMerchant"
            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch excError As Exception
            End Try
            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT Artist.ID AS ArtistId"
            strSQl = Trim(strSQl) & "      , AlbumArtist.Sequence AS ArtistSequence"
            strSQl = Trim(strSQl) & "      , Artist.Name AS ArtistName"
            strSQl = Trim(strSQl) & "      , Artist.SortName AS ArtistSortName"
            strSQl = Trim(strSQl) & "      , ArtistRole.AlternateName AS ArtistRole"
            strSQl = Trim(strSQl) & "      , Album.ID, Album.ReleaseYear"
            strSQl = Trim(strSQl) & "      , Album.RereleaseYear"
            strSQl = Trim(strSQl) & "      , Album.Name"
            ' A stored -1 price or value comes out as Null, so it never shows as an amount and
            ' Access aggregates over the column skip it.
            strSQl = Trim(strSQl) & "      , IIf(Album.PurchasePrice=-1,Null,Album.PurchasePrice) AS PurchasePrice"
            strSQl = Trim(strSQl) & "      , IIf(Album.CurrentValue=-1,Null,Album.CurrentValue) AS CurrentValue"
            strSQl = Trim(strSQl) & "      , Album.PurchaseDate"
            strSQl = Trim(strSQl) & "      , Merchant.Name AS Merchant"
            ' PurchaseDate is split by character position, so the parts only make sense for text
            ' laid out as dd/mm/yyyy: characters 7 to 10 give the year, 4 to 5 the month and 1 to
            ' 2 the day. An empty year slice, for instance from text shorter than seven
            ' characters, becomes 'No Year'; month and day have no such fallback.
            strSQl = Trim(strSQl) & "      , IIf(Mid(Album.PurchaseDate,7,4)='','No Year',Mid(Album.PurchaseDate,7,4)) AS PurchaseYear"
            strSQl = Trim(strSQl) & "      , Mid(Album.PurchaseDate,4,2) AS PurchaseMonth"
            strSQl = Trim(strSQl) & "      , Mid(Album.PurchaseDate,1,2) AS PurchaseDay"
            strSQl = Trim(strSQl) & "      , Album.Fk_MerchantID"
            strSQl = Trim(strSQl) & "      , MediaType.ID AS MediaTypeID"
            strSQl = Trim(strSQl) & "      , MediaType.Name AS ImageKey"
            ' The & operator treats Null as empty text, so a missing directory or file name still
            ' leaves the other part instead of a Null path.
            strSQl = Trim(strSQl) & "      , Album.PictureThumbnailDIrectory & Album.PictureThumbnailFilename AS PictureThumbnail"
            strSQl = Trim(strSQl) & "      , Album.PictureDirectory & Album.PictureFilename AS Picture"
            ' Media RIGHT JOIN Album keeps albums with no media. The INNER JOINs to AlbumArtist
            ' and Artist then drop albums with no artist link, and an album with several artists
            ' appears once per artist.
            strSQl = Trim(strSQl) & " FROM (((((Media "
            strSQl = Trim(strSQl) & "          RIGHT JOIN Album ON Media.ID = Album.FK_MediaID)"
            strSQl = Trim(strSQl) & "         LEFT JOIN Merchant ON Album.Fk_MerchantID = Merchant.Id)"
            strSQl = Trim(strSQl) & "        INNER JOIN AlbumArtist ON Album.ID = AlbumArtist.FK_AlbumID)"
            strSQl = Trim(strSQl) & "       LEFT JOIN ArtistRole ON AlbumArtist.FK_ArtistRoleID = ArtistRole.ID)"
            strSQl = Trim(strSQl) & "      INNER JOIN Artist ON AlbumArtist.FK_ArtistID = Artist.ID)"
            strSQl = Trim(strSQl) & "     LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID"
            ' Filters on the key itself, so a zero, negative or Null key is excluded, while a
            ' positive key that matches no merchant passes with a Null Merchant column.
            strSQl = Trim(strSQl) & " WHERE Album.Fk_MerchantID > 0"
            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)
        Catch excError As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub
    ''' <summary>
    ''' Defines Report_CatalogueValue, which gives the album catalogue, one row per album-artist
    ''' link, with lookup names, formatted money values and display fields.
    ''' </summary>
    Private Sub AddReportCatalogueValueQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        'version 2.1
        Try
            Dim strQueryName As String = "Report_CatalogueValue"
            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch excError As Exception
            End Try
            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT AlbumArtist.FK_ArtistID AS ArtistID"
            strSQl = Trim(strSQl) & "      , AlbumArtist.Sequence as ArtistSequence"
            strSQl = Trim(strSQl) & "      , Artist.Name AS ArtistName"
            strSQl = Trim(strSQl) & "      , Artist.SortName AS ArtistSortName"
            strSQl = Trim(strSQl) & "      , ArtistRole.AlternateName AS ArtistRole"
            strSQl = Trim(strSQl) & "      , Album.ID"
            strSQl = Trim(strSQl) & "      , Album.ReleaseYear"
            strSQl = Trim(strSQl) & "      , Album.RereleaseYear"
            strSQl = Trim(strSQl) & "      , Album.Name"
            strSQl = Trim(strSQl) & "      , Album.CatalogueNumber"
            strSQl = Trim(strSQl) & "      , Album.Barcode"
            strSQl = Trim(strSQl) & "      , Album.Notes"
            strSQl = Trim(strSQl) & "      , Album.PictureThumbnailDirectory"
            strSQl = Trim(strSQl) & "      , Album.PictureThumbnailFileName"
            ' Trimming each part before joining removes padding, so a directory and file name
            ' stored with trailing spaces still form one unbroken path.
            strSQl = Trim(strSQl) & "      , Trim(Album.PictureThumbnailDirectory) & Trim(Album.PictureThumbnailFileName) AS PictureThumbnail"
            strSQl = Trim(strSQl) & "      , Album.PictureDirectory"
            strSQl = Trim(strSQl) & "      , Album.PictureFileName"
            strSQl = Trim(strSQl) & "      , Trim(Album.PictureDirectory) & Trim(Album.PictureFilename) AS Picture"
            strSQl = Trim(strSQl) & "      , IIf(Album.PurchasePrice=-1,Null,Album.PurchasePrice) AS PurchasePrice"
            strSQl = Trim(strSQl) & "      , IIf(Album.CurrentValue=-1,Null,Album.CurrentValue) AS CurrentValue"
            ' Format with '£0.00' renders 12.5 as £12.50; because the test is >-1, the -1 marker
            ' or any lower value gives an empty string.
            strSQl = Trim(strSQl) & "      , IIf(Album.PurchasePrice>-1,Format(Album.PurchasePrice,'£0.00'),'') AS FormattedPurchasePrice"
            strSQl = Trim(strSQl) & "      , IIf(Album.CurrentValue>-1,Format(Album.CurrentValue,'£0.00'),'') AS FormattedCurrentValue"
            strSQl = Trim(strSQl) & "      , Album.PurchaseDate"
            strSQl = Trim(strSQl) & "      , Album.Live"
            strSQl = Trim(strSQl) & "      , Album.Expanded"
            strSQl = Trim(strSQl) & "      , Album.Remastered"
            strSQl = Trim(strSQl) & "      , Album.Bootleg"
            strSQl = Trim(strSQl) & "      , Album.Mono"
            strSQl = Trim(strSQl) & "      , Album.Compilation"
            strSQl = Trim(strSQl) & "      , Album.Enhanced"
            strSQl = Trim(strSQl) & "      , Album.Soundtrack"
            strSQl = Trim(strSQl) & "      , Packaging.Name AS Packaging"
            strSQl = Trim(strSQl) & "      , Genre.Name AS Genre"
            strSQl = Trim(strSQl) & "      , Media.Name AS Media"
            strSQl = Trim(strSQl) & "      , Merchant.Name AS Merchant"
            strSQl = Trim(strSQl) & "      , RecordLabel.Name AS RecordLabel"
            strSQl = Trim(strSQl) & "      , Country.Name AS Country"
            strSQl = Trim(strSQl) & "      , Album.Rating"
            ' With no record label the Null name becomes empty text, so the result is a space
            ' followed by the catalogue number.
            strSQl = Trim(strSQl) & "      , RecordLabel.Name & ' ' & CatalogueNumber AS LabelCatalogue"
            ' Uses the same positional split of PurchaseDate as Report_PurchasesByMerchant but has
            ' no 'No Year' fallback, so an empty slice stays empty.
            strSQl = Trim(strSQl) & "      , Mid(Album.PurchaseDate,7,4) AS PurchaseYear"
            strSQl = Trim(strSQl) & "      , Mid(Album.PurchaseDate,4,2) AS PurchaseMonth"
            strSQl = Trim(strSQl) & "      , Mid(Album.PurchaseDate,1,2) AS PurchaseDay"
            strSQl = Trim(strSQl) & "      , Album.Fk_MerchantID"
            ' Tests the computed Picture and PictureThumbnail aliases, giving 50 when either path
            ' is non-empty and 17 otherwise.
            strSQl = Trim(strSQl) & "      , IIf(Len(Picture)>0 Or Len(PictureThumbnail)>0,50,17) AS DatagridHeight"
            strSQl = Trim(strSQl) & "      , MediaType.ID AS MediaTypeID"
            strSQl = Trim(strSQl) & "      , MediaType.Name AS ImageKey"
            ' AlbumArtist drives the query, so albums without an artist link are absent and each
            ' link gives one row. Inside the brackets the chain of RIGHT JOINs ends at Album,
            ' which keeps every album whatever its country, media, merchant, packaging or label,
            ' before Genre is attached by a LEFT JOIN.
            strSQl = Trim(strSQl) & " FROM (((AlbumArtist "
            strSQl = Trim(strSQl) & "        LEFT JOIN Artist ON AlbumArtist.FK_ArtistID=Artist.ID) "
            strSQl = Trim(strSQl) & "       LEFT JOIN ((RecordLabel "
            strSQl = Trim(strSQl) & "       RIGHT JOIN (Packaging "
            strSQl = Trim(strSQl) & "        RIGHT JOIN (Merchant "
            strSQl = Trim(strSQl) & "         RIGHT JOIN (Media "
            strSQl = Trim(strSQl) & "          RIGHT JOIN (Country"
            strSQl = Trim(strSQl) & "           RIGHT JOIN Album ON Country.ID=Album.FK_CountryID) "
            strSQl = Trim(strSQl) & "          ON Media.ID=Album.FK_MediaID) "
            strSQl = Trim(strSQl) & "         ON Merchant.Id=Album.Fk_MerchantID) "
            strSQl = Trim(strSQl) & "        ON Packaging.ID=Album.FK_PackagingID) "
            strSQl = Trim(strSQl) & "       ON RecordLabel.ID=Album.FK_RecordLabelID) "
            ' This last ON belongs to the LEFT JOIN opened before RecordLabel and links the whole
            ' album block to AlbumArtist; moving it would change which tables that condition
            ' pairs.
            strSQl = Trim(strSQl) & "      LEFT JOIN Genre ON Album.Fk_GenreID=Genre.Id) ON AlbumArtist.FK_AlbumID=Album.ID) "
            strSQl = Trim(strSQl) & "      LEFT JOIN ArtistRole ON AlbumArtist.FK_ArtistRoleID=ArtistRole.ID)  "
            ' MediaType is reached only through Media, so an album with no media gets a Null
            ' MediaTypeID and ImageKey.
            strSQl = Trim(strSQl) & "     LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID"
            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)
        Catch excError As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub
    ''' <summary>
    ''' Defines RedundantData, a single list of lookup names that nothing references, tagged with
    ''' their table and ordered by a fixed Sequence for each table.
    ''' </summary>
    Private Sub AddRedundantDataQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        'version 2.1 artist role added
        Try
            Dim strQueryName As String = "RedundantData"
            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch excError As Exception
            End Try
            strSQl = ""
            'Artist
            strSQl = Trim(strSQl) & "  SELECT 'Artist' AS Type, 10 AS Sequence, Artist.Name AS Name, Artist.SortName AS SortName"
            ' Each branch is an anti-join: it LEFT JOINs the referencing tables and keeps rows
            ' whose foreign key came back Null. Here an artist is listed only when neither an
            ' album nor a track credits it.
            strSQl = Trim(strSQl) & "  FROM (Artist LEFT JOIN AlbumArtist ON Artist.ID = AlbumArtist.FK_ArtistID) LEFT JOIN TrackArtist ON Artist.ID = TrackArtist.FK_ArtistID"
            strSQl = Trim(strSQl) & "  WHERE (((AlbumArtist.FK_ArtistID) Is Null) AND ((TrackArtist.Fk_ArtistID) Is Null))"
            ' UNION rather than UNION ALL removes duplicate rows, so two same-named entries of one
            ' type with equal SortName appear once.
            strSQl = Trim(strSQl) & "  UNION"
            'Song
            strSQl = Trim(strSQl) & " SELECT 'Song' AS Type, 20 AS Sequence, Song.Name AS Name, Song.SortName AS SortName"
            strSQl = Trim(strSQl) & " FROM Song LEFT JOIN Track ON Song.ID = Track.FK_SongID"
            strSQl = Trim(strSQl) & " WHERE (((Track.FK_SongID) Is Null))"
            strSQl = Trim(strSQl) & " UNION"
            'Artist Role
            strSQl = Trim(strSQl) & " SELECT 'Artist Role' AS Type, 30 AS Sequence, ArtistRole.Name AS Name, '' AS SortName"
            strSQl = Trim(strSQl) & " FROM (ArtistRole LEFT JOIN AlbumArtist ON ArtistRole.ID = AlbumArtist.FK_ArtistRoleID) LEFT JOIN TrackArtist ON ArtistRole.ID = TrackArtist.FK_ArtistRoleID"
            ' Roles with an ID of 1 or below are never listed, even when nothing uses them.
            strSQl = Trim(strSQl) & " WHERE (((AlbumArtist.FK_ArtistRoleID) Is Null) AND ((TrackArtist.FK_ArtistRoleID) Is Null)) AND ArtistRole.ID > 1"
            strSQl = Trim(strSQl) & " UNION"
            'Artist Type
            strSQl = Trim(strSQl) & " SELECT 'Artist Type' AS Type, 40 AS Sequence, ArtistType.Name AS Name, '' AS SortName"
            strSQl = Trim(strSQl) & " FROM ArtistType LEFT JOIN Artist ON ArtistType.ID = Artist.FK_TypeID"
            strSQl = Trim(strSQl) & " WHERE (((Artist.FK_TypeID) Is Null))"
            strSQl = Trim(strSQl) & " UNION"
            'Composer
            strSQl = Trim(strSQl) & " SELECT 'Composer' AS Type, 50 AS Sequence, Composer.Name AS Name, Composer.Sortname AS SortName"
            strSQl = Trim(strSQl) & " FROM Composer LEFT JOIN SongComposer ON Composer.ID = SongComposer.FK_ComposerID"
            strSQl = Trim(strSQl) & " WHERE (((SongComposer.FK_ComposerID) Is Null))"
            strSQl = Trim(strSQl) & " UNION"
            'Format
            strSQl = Trim(strSQl) & " SELECT 'Format' AS Type, 80 AS Sequence, Format.Name AS Name, '' AS SortName"
            strSQl = Trim(strSQl) & " FROM (Format LEFT JOIN Discography ON Format.ID = Discography.FK_FormatID) LEFT JOIN Wishlist ON Format.ID = Wishlist.FK_FormatID"
            strSQl = Trim(strSQl) & " WHERE (((Discography.FK_FormatID) Is Null) AND ((Wishlist.FK_FormatID) Is Null))"
            strSQl = Trim(strSQl) & " UNION"
            'Country
            strSQl = Trim(strSQl) & " SELECT 'Country' AS Type, 70 AS Sequence, Country.Name AS Name, '' AS SortName"
            strSQl = Trim(strSQl) & " FROM (Country LEFT JOIN Album ON Country.ID = Album.FK_CountryID) LEFT JOIN Artist ON Country.ID = Artist.Fk_CountryID"
            strSQl = Trim(strSQl) & " WHERE (((Album.FK_CountryID) Is Null) AND ((Artist.Fk_CountryID) Is Null))"
            strSQl = Trim(strSQl) & " UNION"
            'Composer Role
            strSQl = Trim(strSQl) & " SELECT 'Composer Role' AS Type, 60 AS Sequence, ComposerRole.Name AS Name, '' AS SortName"
            strSQl = Trim(strSQl) & " FROM ComposerRole LEFT JOIN SongComposer ON ComposerRole.ID = SongComposer.FK_ComposerRoleID"
            strSQl = Trim(strSQl) & " WHERE (((SongComposer.FK_ComposerRoleID) Is Null))"
            strSQl = Trim(strSQl) & " UNION"
            'Genre
            strSQl = Trim(strSQl) & " SELECT 'Genre' AS Type, 90 AS Sequence, Genre.Name AS Name, '' AS SortName"
            strSQl = Trim(strSQl) & " FROM Genre LEFT JOIN Album ON Genre.Id = Album.Fk_GenreID"
            strSQl = Trim(strSQl) & " WHERE (((Album.Fk_GenreID) Is Null))"
            strSQl = Trim(strSQl) & " UNION"
            'Media
            strSQl = Trim(strSQl) & " SELECT 'Media' AS Type, 100 AS Sequence, Media.Name AS Name, '' AS SortName"
            strSQl = Trim(strSQl) & " FROM Media LEFT JOIN Album ON Media.ID = Album.FK_MediaID"
            strSQl = Trim(strSQl) & " WHERE (((Album.FK_MediaID) Is Null))"
            strSQl = Trim(strSQl) & " UNION"
            'Media Type
            strSQl = Trim(strSQl) & " SELECT 'Media Type' AS Type, 110 AS Sequence, MediaType.Name AS Name, '' AS SortName"
            strSQl = Trim(strSQl) & " FROM MediaType LEFT JOIN Media ON MediaType.ID = Media.FK_MediaTypeID"
            ' Only media types whose AllowEdit is True are reported as unused.
            strSQl = Trim(strSQl) & " WHERE (((Media.FK_MediaTypeID) Is Null) AND ((MediaType.AllowEdit)=True))"
            strSQl = Trim(strSQl) & " UNION"
            'Merchant
            strSQl = Trim(strSQl) & " SELECT 'Merchant' AS Type, 120 AS Sequence, Merchant.Name AS Name, '' AS SortName"
            strSQl = Trim(strSQl) & " FROM Merchant LEFT JOIN Album ON Merchant.Id = Album.Fk_MerchantID"
            strSQl = Trim(strSQl) & " WHERE (((Album.Fk_MerchantID) Is Null))"
            strSQl = Trim(strSQl) & " UNION"
            'Packaging
            strSQl = Trim(strSQl) & " SELECT 'Packaging' AS Type, 130 AS Sequence, Packaging.Name as Name, '' AS SortName"
            strSQl = Trim(strSQl) & " FROM Packaging LEFT JOIN Album ON Packaging.ID = Album.FK_PackagingID"
            strSQl = Trim(strSQl) & " WHERE (((Album.FK_PackagingID) Is Null))"
            strSQl = Trim(strSQl) & " UNION"
            'Record Label
            strSQl = Trim(strSQl) & " SELECT 'Record Label' AS Type, 140 AS Sequence, RecordLabel.Name AS Name, '' AS SortName"
            strSQl = Trim(strSQl) & " FROM RecordLabel LEFT JOIN Album ON RecordLabel.ID = Album.FK_RecordLabelID"
            strSQl = Trim(strSQl) & " WHERE (((Album.FK_RecordLabelID) Is Null))"
            ' In a UNION this ORDER BY sorts the combined result by Sequence, then Name, then
            ' SortName, and it can appear only after the last branch.
            strSQl = Trim(strSQl) & " ORDER BY Sequence, Name, SortName"
            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)
        Catch excError As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub
End Module
