' Builds part of the database schema through ADOX. Each Add...Table routine drops the named table
' if it exists, fills the shared TableFields array with column definitions and creates the table
' from that array. The two statistics definition tables are also seeded. After creating such a
' table, the routine opens the module recordset on it, appends fixed rows and closes it again.
' Statistics_Items rows point at Statistics_Group Ids, and each row describes up to two counts,
' each given either as SQL text or as a recordset name with a filter. The record helpers at the
' end append one row to a recordset that is already open. Because TableFields is shared and
' reallocated by every routine, the routines have to run one at a time.
#Region "Imports"

Imports ADOX

#End Region

Partial Module modMaintainDatabaseVersion

#Region "Module Level Variable Declarations"

#End Region
#Region "Create Sql Database Procedures"

#Region "Create Table"

#Region "Data"

#Region "Tables"

    ''' <summary>
    ''' Rebuilds Statistics_Group and seeds eight groups, each with an Id, a display name and a
    ''' Sequence. The Ids 1 to 8 are the values that Statistics_Items rows store in
    ''' FK_StatisticsGroup_ID, so changing an Id here means changing every matching item row as
    ''' well.
    ''' </summary>
    Private Sub AddStatisticsGroupTable(ByVal catQuataBexDatabase As Catalog)

        Try

            'Modify the following statement to define the table
            ReDim TableFields(2)
            Dim I As Integer = 0
            Const TableName As String = "Statistics_Group"

            'Try and delete the Table if it exists
            Try
                ' The empty handler lets a failed drop pass silently, for example when the table
                ' does not exist yet, so creation still goes ahead.
                DeleteTable(catQuataBexDatabase, TableName)
            Catch excpError As Exception
            End Try

            'Add Table Fields
            AddRowToTableFieldsArray(I, "Id", DataTypeEnum.adInteger, 4, True, False, False)
            AddRowToTableFieldsArray(I, "Name", DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(I, "Sequence", DataTypeEnum.adInteger, 4, False, False, False)

            'Create the Table
            CreateTable(catQuataBexDatabase, TableFields, TableName)

            'Select all records in table
            SelectAllRecords(rsStatisticsGroup, TableName)

            'add the statistics groups
            AddStatisticsGroupRecord(1, "Artist", 5)
            ' Sequence is separate from Id and sets the order. Song has Id 4 but Sequence 25, and
            ' Track has Id 5 but Sequence 20. Ordering by Sequence therefore gives Artist, Album,
            ' Disc, Track, Song, Discography, Wishlist, Miscellaneous.
            AddStatisticsGroupRecord(2, "Album", 10)
            AddStatisticsGroupRecord(3, "Disc", 15)
            AddStatisticsGroupRecord(4, "Song", 25)
            AddStatisticsGroupRecord(5, "Track", 20)
            AddStatisticsGroupRecord(6, "Miscellaneous", 30)
            AddStatisticsGroupRecord(7, "Discography", 28)
            AddStatisticsGroupRecord(8, "Wishlist", 29)

            'close the record set
            CloseRecordSet(rsStatisticsGroup)

        Catch excpError As Exception
            ' A failure in creation, in opening the recordset or in any record add jumps straight
            ' here, past the CloseRecordSet call.
            ErrorProcess(excpError)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds Statistics_Items and seeds the item definitions. Each row holds a Sequence within
    ''' its group, then two column blocks of name, SQL text, recordset name and recordset filter,
    ''' and finally the owning group Id.
    ''' </summary>
    Private Sub AddStatisticsItemsTable(ByVal catQuataBexDatabase As Catalog)

        Try

            'Modify the following statement to define the table
            ReDim TableFields(10)
            ' The bound 10 gives 11 slots for the 11 columns below, counting Id.
            Dim I As Integer = 0
            Const TableName As String = "Statistics_Items"

            'Try and delete the Table if it exists
            Try
                DeleteTable(catQuataBexDatabase, TableName)
            Catch excpError As Exception
            End Try

            'Add Table Fields
            AddRowToTableFieldsArray(I, "Id", DataTypeEnum.adInteger, 4, True, True, False)
            AddRowToTableFieldsArray(I, "Sequence", DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(I, "Name_Col1", DataTypeEnum.adVarWChar, 50, False, False, False)
            ' The SQL and filter columns are long text because they hold whole queries or filter
            ' expressions. The name and recordset columns are capped at 50 characters.
            AddRowToTableFieldsArray(I, "SQL_Col1", DataTypeEnum.adLongVarWChar, 536870910, False, False, False)
            AddRowToTableFieldsArray(I, "RS_Col1", DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(I, "RS_Filter_Col1", DataTypeEnum.adLongVarWChar, 536870910, False, False, False)
            AddRowToTableFieldsArray(I, "Name_Col2", DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(I, "SQL_Col2", DataTypeEnum.adLongVarWChar, 536870910, False, False, False)
            AddRowToTableFieldsArray(I, "RS_Col2", DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(I, "RS_Filter_Col2", DataTypeEnum.adLongVarWChar, 536870910, False, False, False)
            AddRowToTableFieldsArray(I, "FK_StatisticsGroup_ID", DataTypeEnum.adInteger, 4, False, False, False)

            'Create the Table
            CreateTable(catQuataBexDatabase, TableFields, TableName)

            'Select all records in table
            SelectAllRecords(rsStatisticsItems, TableName)

            'Add Statistics Items 
            AddStatisticsItemRecord(5, "Total Artists", "", "rsArtist", "", "", "", "", "", 1)
            ' Artist country is counted with SQL text rather than a recordset filter. An
            ' Fk_CountryID of 0 marks an artist with no country, so the two counts split the
            ' artists whose value is 0 or positive.
            AddStatisticsItemRecord(15, "With Country", "SELECT Count(*) FROM Artist WHERE Artist.Fk_CountryID > 0", "", "", "Without Country", "SELECT Count(*) FROM Artist WHERE Artist.Fk_CountryID = 0", "", "", 1)
            ' The filters compare against an empty string, so an artist whose PictureDirectory is
            ' '' counts as without a picture. For non-null values the two filters are
            ' complementary.
            AddStatisticsItemRecord(20, "With Picture", "", "rsArtist", "PictureDirectory <>''", "Without Picture", "", "rsArtist", "PictureDirectory =''", 1)
            AddStatisticsItemRecord(25, "With Notes", "", "rsArtist", "Notes <>''", "Without Notes", "", "rsArtist", "Notes =''", 1)
            AddStatisticsItemRecord(30, "With Website", "", "rsArtist", "Website <>''", "Without Website", "", "rsArtist", "Website =''", 1)

            ' Column 2 counts albums by media type name. Album joins Media on FK_MediaID,
            ' MediaType is then matched by name, and only albums whose media type is named 'CD'
            ' are counted. Rows 6 to 8 repeat this with an empty first block, which lists further
            ' types in the second column under the total.
            AddStatisticsItemRecord(5, "Total Albums", "", "rsAlbum", "", "CD", "SELECT Count(*) FROM (Media INNER JOIN Album ON Media.ID = Album.FK_MediaID) LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID WHERE MediaType.Name = 'CD'", "", "", 2)
            AddStatisticsItemRecord(6, "", "", "", "", "CD-R", "SELECT Count(*) FROM (Media INNER JOIN Album ON Media.ID = Album.FK_MediaID) LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID WHERE MediaType.Name = 'CD-R'", "", "", 2)
            AddStatisticsItemRecord(7, "", "", "", "", "Cassette Tape", "SELECT Count(*) FROM (Media INNER JOIN Album ON Media.ID = Album.FK_MediaID) LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID WHERE MediaType.Name = 'Cassette Tape'", "", "", 2)
            AddStatisticsItemRecord(8, "", "", "", "", "Vinyl", "SELECT Count(*) FROM (Media INNER JOIN Album ON Media.ID = Album.FK_MediaID) LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID WHERE MediaType.Name = 'Vinyl'", "", "", 2)
            ' A row whose text values are all empty sits at Sequence 10, between the media type
            ' rows and the picture rows. The same shape appears at Sequences 19, 29 and 35.
            AddStatisticsItemRecord(10, "", "", "", "", "", "", "", "", 2)
            ' With Both Pictures needs both directories non-empty, and Without Any Picture needs
            ' both empty. An album with only one picture therefore falls in neither count. For
            ' example, an album with only a thumbnail is counted only under With Thumbnail Picture
            ' and Without Large Picture in the next two rows.
            AddStatisticsItemRecord(15, "With Both Pictures", "", "rsAlbum", "PictureDirectory > '' and PictureThumbnailDirectory > ''", "Without Any Picture", "", "rsAlbum", "PictureDirectory = '' and PictureThumbnailDirectory = ''", 2)
            AddStatisticsItemRecord(17, "With LargePicture", "", "rsAlbum", "PictureDirectory > ''", "Without Large Picture", "", "rsAlbum", "PictureDirectory = ''", 2)
            AddStatisticsItemRecord(18, "With Thumbnail Picture", "", "rsAlbum", "PictureThumbnailDirectory > ''", "Without Thumbnail Picture", "", "rsAlbum", "PictureThumbnailDirectory = ''", 2)
            AddStatisticsItemRecord(19, "", "", "", "", "", "", "", "", 2)
            AddStatisticsItemRecord(25, "With Record Label", "", "rsAlbum", "FK_recordlabelID > 0", "Without Record Label", "", "rsAlbum", "FK_recordlabelID = 0", 2)
            AddStatisticsItemRecord(26, "With Country", "", "rsAlbum", "FK_CountryID > 0", "Without Country", "", "rsAlbum", "FK_CountryID = 0", 2)
            ' The concatenation produces the filters CurrentValue > -1 and CurrentValue = -1, so
            ' -1 is the value treated as no current value.
            AddStatisticsItemRecord(27, "With Current Value", "", "rsAlbum", "CurrentValue > " & -1, "Without Current Value", "", "rsAlbum", "CurrentValue = " & -1, 2)
            AddStatisticsItemRecord(28, "With Notes", "", "rsAlbum", "Notes <> ''", "Without Notes", "", "rsAlbum", "Notes = ''", 2)
            AddStatisticsItemRecord(29, "", "", "", "", "", "", "", "", 2)
            ' Chr(34) puts a double-quote character straight after the > in the PurchaseDate test,
            ' and -1 is appended as text, giving PurchasePrice > -1. The first filter joins the
            ' three tests with and, the second with or.
            AddStatisticsItemRecord(30, "With Full Purchase Details", "", "rsAlbum", "PurchaseDate > " & Chr(34) & " and PurchasePrice > " & -1 & " and FK_MerchantID > 0 ", "With Partial Purchase Details", "", "rsAlbum", "PurchaseDate > " & Chr(34) & " or PurchasePrice > " & -1 & " or FK_MerchantID > 0", 2)
            ' Sequences 31 to 33 leave column 1 empty and list each purchase detail on its own in
            ' column 2.
            AddStatisticsItemRecord(31, "", "", "", "", "With Purchase Date", "", "rsAlbum", "PurchaseDate > " & Chr(34), 2)
            AddStatisticsItemRecord(32, "", "", "", "", "With Merchant", "", "rsAlbum", "FK_MerchantID > 0", 2)
            AddStatisticsItemRecord(33, "", "", "", "", "With Purchase Price", "", "rsAlbum", "PurchasePrice > " & -1, 2)
            AddStatisticsItemRecord(35, "", "", "", "", "", "", "", "", 2)
            ' With Discs is the total album count minus the albums that the LEFT JOIN finds with
            ' no Disc row (Disc.FK_AlbumID Is Null). For example, 50 albums of which 4 have no
            ' disc gives 46 with discs and 4 without. Subtracting this way counts each album once,
            ' even when it has several discs.
            AddStatisticsItemRecord(40, "With Discs", "SELECT Count(*) - (SELECT Count(*) as AlbumCount FROM Album LEFT JOIN Disc ON Album.ID = Disc.FK_AlbumID WHERE Disc.FK_AlbumID Is Null) FROM Album", "", "", "Without Discs", "SELECT Count(*) as AlbumCount FROM Album LEFT JOIN Disc ON Album.ID = Disc.FK_AlbumID WHERE Disc.FK_AlbumID Is Null", "", "", 2)

            AddStatisticsItemRecord(5, "Total Discs", "", "rsDisc", "", "", "", "", "", 3)
            ' This uses the same subtraction as the album rows, with Track.FK_DiscID linking
            ' tracks to their discs.
            AddStatisticsItemRecord(10, "With Tracks ", "SELECT Count(*) - (SELECT Count(*) as DiscCount FROM Disc LEFT JOIN Track ON Disc.ID = Track.FK_DiscID WHERE Track.FK_DiscID Is Null) FROM Disc", "", "", "Without Tracks", "SELECT Count(*) as DiscCount FROM Disc LEFT JOIN Track ON Disc.ID = Track.FK_DiscID WHERE Track.FK_DiscID Is Null", "", "", 3)

            ' Track rows use group 5 and Song rows use group 4, matching the group Ids above
            ' rather than the order in which the rows are written here.
            AddStatisticsItemRecord(5, "Total Tracks", "", "rsTrack", "", "", "", "", "", 5)
            ' A track counts as having an additional composer when any SongComposer row carries
            ' its Id in FK_TrackID. The filters at Sequences 15 to 25 name Track columns defined
            ' in AddTrackTable, so renaming MultiTrackSequence, MediaDirectory or Notes there
            ' means editing these strings too.
            AddStatisticsItemRecord(10, "With Additional Composer", "SELECT Count(*)-(SELECT Count(*) FROM Track LEFT JOIN SongComposer ON Track.ID = SongComposer.FK_TrackID WHERE SongComposer.FK_TrackID Is Null) FROM Track", "", "", "Without Additional Composer", "SELECT Count(*) FROM Track LEFT JOIN SongComposer ON Track.ID = SongComposer.FK_TrackID WHERE SongComposer.FK_TrackID Is Null", "", "", 5)
            AddStatisticsItemRecord(15, "With Multi Track", "", "rsTrack", "MultiTrackSequence > 0", "Without Multi Track", "", "rsTrack", "MultiTrackSequence = 0", 5)
            AddStatisticsItemRecord(20, "With Music", "", "rsTrack", "MediaDirectory <> ''", "Without Music", "", "rsTrack", "MediaDirectory = ''", 5)
            AddStatisticsItemRecord(25, "With Notes", "", "rsTrack", "Notes <> ''", "Without Notes", "", "rsTrack", "Notes = ''", 5)

            AddStatisticsItemRecord(5, "Total Songs", "", "rsSong", "", "", "", "", "", 4)
            ' Song composers are matched through SongComposer.FK_SongID, while the track row above
            ' uses FK_TrackID on the same table.
            AddStatisticsItemRecord(10, "With Composer", "SELECT count(*) -(SELECT Count(*) FROM Song LEFT JOIN SongComposer ON Song.ID = SongComposer.FK_SongID WHERE SongComposer.FK_SongID Is Null) from Song", "", "", "Without Composer", "SELECT Count(*) FROM Song LEFT JOIN SongComposer ON Song.ID = SongComposer.FK_SongID WHERE SongComposer.FK_SongID Is Null", "", "", 4)
            AddStatisticsItemRecord(15, "With Lyrics", "", "rsSong", "Lyrics <> ''", "Without Lyrics", "", "rsSong", "Lyrics = ''", 4)
            AddStatisticsItemRecord(20, "With Notes", "", "rsSong", "Notes <> ''", "Without Notes", "", "rsSong", "Notes = ''", 4)

            ' Discography entries with an FK_AlbumID of 0 count as having no associated album.
            AddStatisticsItemRecord(5, "Total Discography Albums", "", "rsDiscography", "", "", "", "", "", 7)
            AddStatisticsItemRecord(10, "With Associated Album", "", "rsDiscography", "FK_AlbumID > 0", "Without Associated Album", "", "rsDiscography", "FK_AlbumID = 0", 7)

            AddStatisticsItemRecord(5, "Total Wishlist Albums", "", "rsWishlist", "", "", "", "", "", 8)

            ' Each group 6 row counts one whole lookup recordset, with no filter and no second
            ' column.
            AddStatisticsItemRecord(5, "Artist Role", "", "rsArtistRole", "", "", "", "", "", 6)
            AddStatisticsItemRecord(10, "Artist Type", "", "rsArtistType", "", "", "", "", "", 6)
            AddStatisticsItemRecord(15, "Composer", "", "rsComposer", "", "", "", "", "", 6)
            AddStatisticsItemRecord(20, "Composer Role", "", "rsComposerRole", "", "", "", "", "", 6)
            AddStatisticsItemRecord(25, "Country", "", "rsCountry", "", "", "", "", "", 6)
            AddStatisticsItemRecord(27, "Discography Group", "", "rsDiscographyGroup", "", "", "", "", "", 6)
            AddStatisticsItemRecord(30, "Format", "", "rsFormat", "", "", "", "", "", 6)
            AddStatisticsItemRecord(35, "Genre", "", "rsGenre", "", "", "", "", "", 6)
            AddStatisticsItemRecord(40, "Media", "", "rsMedia", "", "", "", "", "", 6)
            AddStatisticsItemRecord(45, "Media Type", "", "rsMediaType", "", "", "", "", "", 6)
            AddStatisticsItemRecord(50, "Merchant", "", "rsMerchant", "", "", "", "", "", 6)
            AddStatisticsItemRecord(55, "Packaging", "", "rsPackaging", "", "", "", "", "", 6)
            AddStatisticsItemRecord(60, "Record Label", "", "rsRecordLabel", "", "", "", "", "", 6)

            'close the record set
            CloseRecordSet(rsStatisticsItems)

        Catch excpError As Exception
            ErrorProcess(excpError)
        End Try

    End Sub

    ''' <summary>
    ''' Creates Statistics_ReportData empty; no rows are seeded and no recordset is opened. Its
    ''' Item_Col and ItemCount_Col pairs match the two column blocks of Statistics_Items, and the
    ''' counts are stored as text of up to 50 characters rather than as integers. The table has no
    ''' Id column.
    ''' </summary>
    Private Sub AddStatisticsReportDataTable(ByVal catQuataBexDatabase As Catalog)

        Try

            'Modify the following statement to define the table
            ReDim TableFields(6)
            Dim I As Integer = 0
            Const TableName As String = "Statistics_ReportData"

            'Try and delete the Table if it exists
            Try
                DeleteTable(catQuataBexDatabase, TableName)
            Catch excpError As Exception
            End Try

            'Add Table Fields
            AddRowToTableFieldsArray(I, "Group", DataTypeEnum.adVarWChar, 50, False, False, False)
            ' GroupSequence and ItemSequence correspond to the Sequence columns of
            ' Statistics_Group and Statistics_Items.
            AddRowToTableFieldsArray(I, "GroupSequence", DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(I, "ItemSequence", DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(I, "Item_Col1", DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(I, "ItemCount_Col1", DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(I, "Item_Col2", DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(I, "ItemCount_Col2", DataTypeEnum.adVarWChar, 50, False, False, False)

            'Create the Table
            CreateTable(catQuataBexDatabase, TableFields, TableName)

        Catch excpError As Exception
            ErrorProcess(excpError)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the Track table empty. Unlike the statistics routines, its handler calls
    ''' CreateDatabaseErrorProcessing without passing the exception on.
    ''' </summary>
    Private Sub AddTrackTable(ByVal catQuataBexDatabase As Catalog)

        Try
            'Modify the following statement to define the table
            ReDim TableFields(25)
            ' The bound 25 gives 26 slots for the 26 columns below.
            Dim I As Integer = 0
            Const TableName As String = "Track"

            'Try and delete the Table if it exists
            Try
                DeleteTable(catQuataBexDatabase, TableName)
            Catch excpError As Exception
            End Try

            'Add Table Fields
            AddRowToTableFieldsArray(I, "ID", DataTypeEnum.adInteger, 4, True, True, False)
            AddRowToTableFieldsArray(I, "Name", DataTypeEnum.adVarWChar, 255, False, False, True)
            AddRowToTableFieldsArray(I, "FK_AlbumID", DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(I, "FK_DiscID", DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(I, "FK_SongID", DataTypeEnum.adInteger, 4, False, False, False)
            ' TrackNo is text of at most two characters and TrackSubNo of at most four.
            ' SortTrackNo, further down, is a separate integer column.
            AddRowToTableFieldsArray(I, "TrackNo", DataTypeEnum.adVarWChar, 2, False, False, False)
            AddRowToTableFieldsArray(I, "TrackSubNo", DataTypeEnum.adVarWChar, 4, False, False, False)
            AddRowToTableFieldsArray(I, "Sequence", DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(I, "Length", DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(I, "Notes", DataTypeEnum.adLongVarWChar, 536870910, False, False, False)
            ' Every flag column from Live to Video uses adBoolean with size 2.
            AddRowToTableFieldsArray(I, "Live", DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(I, "Remastered", DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(I, "Mono", DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(I, "BonusTrack", DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(I, "Hidden", DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(I, "Instrumental", DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(I, "Extended", DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(I, "Remix", DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(I, "Single", DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(I, "Acoustic", DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(I, "Demo", DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(I, "Video", DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(I, "SortTrackNo", DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(I, "MultiTrackSequence", DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(I, "MediaDirectory", DataTypeEnum.adLongVarWChar, 536870910, False, False, False)
            AddRowToTableFieldsArray(I, "MediaFilename", DataTypeEnum.adLongVarWChar, 536870910, False, False, False)

            'Create the Table
            CreateTable(catQuataBexDatabase, TableFields, TableName)

        Catch excpError As Exception
            CreateDatabaseErrorProcessing()
        End Try

    End Sub

    ''' <summary>
    ''' TrackArtist links tracks to artists, with a role and a Sequence for each link. The table has
    ''' no Id column of its own.
    ''' </summary>
    Private Sub AddTrackArtistTable(ByVal catQuataBexDatabase As Catalog)

        Try
            'Modify the following statement to define the table
            ReDim TableFields(3)
            Dim I As Integer = 0
            Const TableName As String = "TrackArtist"

            'Try and delete the Table if it exists
            Try
                DeleteTable(catQuataBexDatabase, TableName)
            Catch excpError As Exception
            End Try

            'Add Table Fields
            AddRowToTableFieldsArray(I, "FK_TrackID", DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(I, "FK_ArtistID", DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(I, "Sequence", DataTypeEnum.adInteger, 4, False, False, True)
            AddRowToTableFieldsArray(I, "FK_ArtistRoleID", DataTypeEnum.adInteger, 4, False, False, False)

            'Create the Table
            CreateTable(catQuataBexDatabase, TableFields, TableName)

        Catch excpError As Exception
            CreateDatabaseErrorProcessing()
        End Try

    End Sub

    ''' <summary>
    ''' Creates the Version table with four integer parts. Unlike the other table routines here, no
    ''' DeleteTable call comes before creation, and no version row is written.
    ''' </summary>
    Private Sub AddVersionTable(ByVal catQuataBexDatabase As Catalog)

        Try

            'Modify the following statement to define the table
            ReDim TableFields(3)
            Dim I As Integer = 0
            Const TableName As String = "Version"

            'Add Table Fields
            AddRowToTableFieldsArray(I, "Major", DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(I, "Minor", DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(I, "MajorRevision", DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(I, "MinorRevision", DataTypeEnum.adInteger, 4, False, False, False)

            'Create the Table
            CreateTable(catQuataBexDatabase, TableFields, TableName)

        Catch excpError As Exception
            CreateDatabaseErrorProcessing()
        End Try

    End Sub

    ''' <summary>
    ''' Wishlist holds artist and album names as text of up to 100 characters rather than as keys.
    ''' ReleaseYear is text of up to four characters, and the bound 7 gives slots for the 8 columns.
    ''' </summary>
    Private Sub AddWishlistTable(ByVal catQuataBexDatabase As Catalog)

        Try

            'Modify the following statement to define the table
            ReDim TableFields(7)
            Dim I As Integer = 0
            Const TableName As String = "Wishlist"

            'Try and delete the Table if it exists
            Try
                DeleteTable(catQuataBexDatabase, TableName)
            Catch excpError As Exception
            End Try

            'Add Table Fields
            AddRowToTableFieldsArray(I, "ID", DataTypeEnum.adInteger, 4, True, True, False)
            AddRowToTableFieldsArray(I, "ArtistName", DataTypeEnum.adVarWChar, 100, False, False, False)
            AddRowToTableFieldsArray(I, "AlbumName", DataTypeEnum.adVarWChar, 100, False, False, False)
            AddRowToTableFieldsArray(I, "FK_FormatID", DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(I, "ReleaseYear", DataTypeEnum.adVarWChar, 4, False, False, False)
            AddRowToTableFieldsArray(I, "Notes", DataTypeEnum.adLongVarWChar, 536870910, False, False, False)
            AddRowToTableFieldsArray(I, "Live", DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(I, "Compilation", DataTypeEnum.adBoolean, 2, False, False, False)

            'Create the Table
            CreateTable(catQuataBexDatabase, TableFields, TableName)

        Catch excpError As Exception
            CreateDatabaseErrorProcessing()
        End Try

    End Sub

    ''' <summary>
    ''' WishlistArtist links Artist rows to Wishlist rows, with a role and a Sequence for each link,
    ''' in the same shape as TrackArtist.
    ''' </summary>
    Private Sub AddWishlistArtistTable(ByVal catQuataBexDatabase As Catalog)

        Try
            'Modify the following statement to define the table
            ReDim TableFields(3)
            Dim I As Integer = 0
            Const TableName As String = "WishlistArtist"

            'Try and delete the Table if it exists
            Try
                DeleteTable(catQuataBexDatabase, TableName)
            Catch excpError As Exception
            End Try

            'Add Table Fields
            AddRowToTableFieldsArray(I, "FK_ArtistID", DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(I, "FK_WishlistID", DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(I, "Sequence", DataTypeEnum.adInteger, 4, False, False, True)
            AddRowToTableFieldsArray(I, "FK_ArtistRoleID", DataTypeEnum.adInteger, 4, False, False, False)

            'Create the Table
            CreateTable(catQuataBexDatabase, TableFields, TableName)

        Catch excpError As Exception
            CreateDatabaseErrorProcessing()
        End Try

    End Sub

#End Region

#Region "Records"

    ''' <summary>
    ''' Appends one row to rsArtistRole, which must already be open because AddNew is called on it
    ''' directly. In ADO, AddNew starts a pending row, the field assignments fill it and Update
    ''' writes it. If any step throws, control goes to ErrorProcess and Update is not reached.
    ''' </summary>
    Private Sub AddArtistRoleRecord(ByVal Name As String, ByVal AlternateName As String)

        Try

            'add a new record to the record set
            rsArtistRole.AddNew()

            'set the new record values
            rsArtistRole.Fields("Name").Value = Name
            rsArtistRole.Fields("AlternateName").Value = AlternateName

            'update the record set
            rsArtistRole.Update()

        Catch excpError As Exception
            ErrorProcess(excpError)
        End Try

    End Sub
    ''' <summary>
    ''' Follows the same AddNew, assign and Update sequence for rsContextMenu. Each Fields name must
    ''' match a column of the open recordset, otherwise the lookup throws and control passes to
    ''' ErrorProcess before Update.
    ''' </summary>
    Private Sub AddContextMenuRecord(ByVal FormName As String, ByVal ControlName As String, ByVal Field As String, ByVal Sequence As Integer, ByVal Name As String, ByVal Title As String, ByVal ShortcutKey As String, ByVal Image As String)

        Try


            'add a new record to the record set
            rsContextMenu.AddNew()

            'set the new record values
            rsContextMenu.Fields("FormName").Value = FormName
            rsContextMenu.Fields("ControlName").Value = ControlName
            rsContextMenu.Fields("Field").Value = Field
            rsContextMenu.Fields("Sequence").Value = Sequence
            rsContextMenu.Fields("Name").Value = Name
            rsContextMenu.Fields("Title").Value = Title
            rsContextMenu.Fields("ShortcutKey").Value = ShortcutKey
            rsContextMenu.Fields("Image").Value = Image

            'update the record set
            rsContextMenu.Update()

        Catch excpError As Exception
            ErrorProcess(excpError)
        End Try

    End Sub

#End Region

#End Region

#End Region

#End Region

End Module
