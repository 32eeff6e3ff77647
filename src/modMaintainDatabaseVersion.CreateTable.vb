' Builds the database schema through ADOX: it creates tables from an array of AccessColumn
' descriptions and replaces the saved queries behind the treeviews. Each AddTreeview*Query routine
' follows the same order. It first drops any existing query of the same name, ignoring errors. It
' then assembles a SELECT statement piece by piece in strSQl and hands it to CreateQuery, which
' stores it as a view in the catalog. DeleteQuery falls back to DeleteProcedure, so a query the
' catalog lists under Procedures instead of Views is still removed.
Imports ADOX
Imports ADODB

Partial Module modMaintainDatabaseVersion


    ''' <summary>
    ''' Removes the named table from the catalog. Callers must handle the error raised when no table
    ''' has that name, because this routine has no error handler.
    ''' </summary>
    Private Sub DeleteTable(ByVal catQuataBexDatabase As Catalog, ByVal strQryName As String)

        catQuataBexDatabase.Tables.Delete(strQryName)

    End Sub

    ''' <summary>
    ''' Builds a whole table in memory, one column per element of TableFieldsArray, and appends it
    ''' to the catalog once at the end. With this order, a failure partway through leaves no
    ''' half-built table in the database.
    ''' </summary>
    Private Sub CreateTable(ByVal catQuataBexDatabase As Catalog, ByVal TableFieldsArray() As AccessColumn, ByVal TableName As String)
        Dim newTable As New Table    'ADOX.Table object
        Dim newIndex As Index
        Dim columnCount As Short

        newIndex = New Index

        columnCount = 0

        newTable = New Table()

        newTable.Name = TableName

        ' The parent catalog is set before any column is added so that provider-specific column
        ' properties such as AutoIncrement exist. Each column's AutoIncrement is assigned in the
        ' loop, after that column is appended.
        newTable.ParentCatalog = catQuataBexDatabase

        'create the fields using the passed array

        For columnCount = 0 To UBound(TableFieldsArray)
            ' Name, ADOX data type and size come straight from the array element, so the array
            ' order becomes the column order of the table.
            newTable.Columns.Append((TableFieldsArray(columnCount).ColumnName), (TableFieldsArray(columnCount).ColumnType), (TableFieldsArray(columnCount).FieldSize))

            If TableFieldsArray(columnCount).PrimaryKey Then
                ' Every flagged column appends a key named "PrimaryKey" that holds only that
                ' single column.
                newTable.Keys.Append("PrimaryKey", KeyTypeEnum.adKeyPrimary, TableFieldsArray(columnCount).ColumnName)
            End If

            'Do we have an index on this field 
            If TableFieldsArray(columnCount).Index Then
                ' A fresh Index object is created for each indexed column and named after it.
                ' Index names therefore match column names, for example column "Name" gets index
                ' "Name".
                newIndex = New Index
                newIndex.Name = TableFieldsArray(columnCount).ColumnName
                newIndex.Columns.Append((TableFieldsArray(columnCount).ColumnName), ADOX.DataTypeEnum.adWChar, 0)
                newTable.Indexes.Append(newIndex)
            End If

            'Set the auto-increment property
            newTable.Columns(TableFieldsArray(columnCount).ColumnName).Properties("AutoIncrement").Value = TableFieldsArray(columnCount).AutoIncrement
        Next
        ' The table only appears in the database at this point.
        catQuataBexDatabase.Tables.Append(newTable)

        newTable = Nothing

    End Sub


    ''' <summary>
    ''' Stores strSQL as a saved query called strQryName by wrapping it in an ADODB Command and
    ''' appending that to the catalog's Views.
    ''' </summary>
    Private Sub CreateQuery(ByVal catQuataBexDatabase As Catalog, ByVal strSQL As String, ByVal strQryName As String)
        Dim cmdNewView As ADODB.Command

        cmdNewView = New ADODB.Command()
        cmdNewView.CommandText = strSQL

        catQuataBexDatabase.Views.Append(strQryName, cmdNewView)

        ' The catalog is passed ByVal, so this clears only the local parameter; the caller's
        ' catalog stays usable for the next query.
        catQuataBexDatabase = Nothing
    End Sub


    ''' <summary>
    ''' A saved query may be listed under Views or under Procedures. The error from Views.Delete
    ''' sends control to the Procedures attempt. Any error from that second attempt goes to the
    ''' caller, and every caller here wraps the call in On Error Resume Next.
    ''' </summary>
    Private Sub DeleteQuery(ByVal catQuataBexDatabase As Catalog, ByVal strQryName As String)
        On Error GoTo ErrorProcessing

        catQuataBexDatabase.Views.Delete(strQryName)

        Exit Sub
ErrorProcessing:
        DeleteProcedure(catQuataBexDatabase, strQryName)

    End Sub

    Private Sub DeleteProcedure(ByVal catQuataBexDatabase As Catalog, ByVal strQryName As String)
        catQuataBexDatabase.Procedures.Delete(strQryName)
    End Sub

    ''' <summary>
    ''' Lists songs with the albums, discs and tracks they appear on, one row per distinct
    ''' combination, ordered by song sort name and then album.
    ''' </summary>
    Private Sub AddTreeviewSongAlbumQuery(ByVal catQuataBexDatabase As Catalog)
        On Error GoTo ErrorProcessing

        Dim strQueryName As String
        strQueryName = "Treeview_Song_Album"

        ' Resume Next lets the query be created on a first run, when there is nothing yet to
        ' delete. Errors after this step go to CreateDatabaseErrorProcessing.
        On Error Resume Next
        DeleteQuery(catQuataBexDatabase, strQueryName)
        On Error GoTo ErrorProcessing

        ' Each step trims the text built so far and appends a fragment that starts with spaces.
        ' That leading space is the only separator between tokens, so a new fragment without one
        ' would fuse with the previous word, for example "songSortName," followed by "FROM"
        ' without a gap.
        strSQl = ""
        strSQl = Trim(strSQl) & "  SELECT DISTINCT Song.Sortname AS songSortName"
        strSQl = Trim(strSQl) & "      , Song.ID AS songID"
        strSQl = Trim(strSQl) & "      , Album.Name AS albumName"
        strSQl = Trim(strSQl) & "      , Album.ID AS albumId"
        strSQl = Trim(strSQl) & "      , Track.Sequence AS DiscSequence"
        strSQl = Trim(strSQl) & "      , Disc.Name AS DiscName"
        strSQl = Trim(strSQl) & "      , Disc.ID AS DiscID"
        strSQl = Trim(strSQl) & "      , Track.Sequence AS TrackSequence"
        strSQl = Trim(strSQl) & "      , Track.Name AS TrackName"
        strSQl = Trim(strSQl) & "      , Track.Id AS TrackId"
        ' Concatenates the track number and sub-number as text, for example 3 and "a" give "3a".
        strSQl = Trim(strSQl) & "      , Track.TrackNo & TrackSubNo AS TrackNoSubNo"
        strSQl = Trim(strSQl) & "      , Track.TrackSubNo"
        strSQl = Trim(strSQl) & "      , MediaType.ID AS MediaTypeID"
        strSQl = Trim(strSQl) & "      , MediaType.Name AS ImageKey"
        ' Song LEFT JOIN Track keeps songs that have no track, and the two RIGHT JOINs keep those
        ' rows even when no album or media matches. Such songs appear with empty album, disc and
        ' track columns.
        strSQl = Trim(strSQl) & "  FROM ((Media RIGHT JOIN (Album RIGHT JOIN "
        strSQl = Trim(strSQl) & "  (Song LEFT JOIN Track ON Song.ID = Track.FK_SongID) "
        strSQl = Trim(strSQl) & "  ON Album.ID = Track.FK_AlbumID) ON Media.ID = Album.FK_MediaID) "
        strSQl = Trim(strSQl) & "  LEFT JOIN Disc ON Track.FK_DiscID = Disc.ID)"
        strSQl = Trim(strSQl) & "  LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID"
        strSQl = Trim(strSQl) & "  ORDER BY Song.Sortname"
        strSQl = Trim(strSQl) & "         , Song.ID"
        strSQl = Trim(strSQl) & "         , Album.Name"
        strSQl = Trim(strSQl) & "         , Album.ID"

        CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Exit Sub
ErrorProcessing:
        CreateDatabaseErrorProcessing()
    End Sub

    ''' <summary>
    ''' Groups albums by rating, with each album's discs and tracks ordered beneath it by disc
    ''' sequence, track sequence and multi-track sequence.
    ''' </summary>
    Private Sub AddTreeviewRatingAlbumQuery(ByVal catQuataBexDatabase As Catalog)
        On Error GoTo ErrorProcessing

        Dim strQueryName As String
        strQueryName = "Treeview_Rating_Album"

        On Error Resume Next
        DeleteQuery(catQuataBexDatabase, strQueryName)
        On Error GoTo ErrorProcessing

        strSQl = ""
        strSQl = Trim(strSQl) & " SELECT Album.Rating AS RatingID"
        ' Builds the display label: -1 becomes "Not Rated" and 4 becomes "4 Star".
        strSQl = Trim(strSQl) & "      , IIf(rating=-1,'Not Rated',Rating & ' Star') AS RatingName"
        strSQl = Trim(strSQl) & "      , Album.Name AS albumName, Album.ID AS albumId"
        strSQl = Trim(strSQl) & "      , Disc.Sequence AS discSequence"
        strSQl = Trim(strSQl) & "      , Disc.Name AS discName"
        strSQl = Trim(strSQl) & "      , Disc.ID AS discId"
        strSQl = Trim(strSQl) & "      , Track.Sequence AS trackSequence"
        strSQl = Trim(strSQl) & "      , Track.MultiTrackSequence as trackMultiTrackSequence"
        strSQl = Trim(strSQl) & "      , Track.Name AS trackName"
        strSQl = Trim(strSQl) & "      , Track.Id AS trackId"
        strSQl = Trim(strSQl) & "      , [Track].[TrackNo] & [tracksubno] AS TrackNoSubNo"
        strSQl = Trim(strSQl) & "      , Track.TrackSubNo"
        ' Music is True only when MediaDirectory holds something other than spaces. A blank or
        ' spaces-only directory gives False.
        strSQl = Trim(strSQl) & "      , IIf(Len(Trim([MediaDirectory]))>0,True,False) AS Music"
        strSQl = Trim(strSQl) & "      , Track.FK_SongID AS SongID"
        strSQl = Trim(strSQl) & "      , Track.MultiTrackSequence"
        strSQl = Trim(strSQl) & "      , MediaType.ID AS MediaTypeID"
        strSQl = Trim(strSQl) & "      , MediaType.Name AS ImageKey"
        ' Starts from Album through the RIGHT JOIN, so albums without media, discs or tracks are
        ' still listed with empty columns for the missing parts.
        strSQl = Trim(strSQl) & " FROM (((Media RIGHT JOIN Album ON Media.ID = Album.FK_MediaID) "
        strSQl = Trim(strSQl) & "      LEFT JOIN Disc ON Album.ID = Disc.FK_AlbumID) "
        strSQl = Trim(strSQl) & "      LEFT JOIN Track ON Disc.ID = Track.FK_DiscID)"
        strSQl = Trim(strSQl) & "      LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID"
        ' Descending order puts the highest rating first, and -1 ("Not Rated") sorts after every
        ' positive rating.
        strSQl = Trim(strSQl) & " ORDER BY Album.Rating DESC"
        strSQl = Trim(strSQl) & "        , Album.Name"
        strSQl = Trim(strSQl) & "        , Album.ID"
        strSQl = Trim(strSQl) & "        , Disc.Sequence"
        strSQl = Trim(strSQl) & "        , Track.Sequence"
        strSQl = Trim(strSQl) & "        , Track.MultiTrackSequence"

        CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Exit Sub
ErrorProcessing:
        CreateDatabaseErrorProcessing()
    End Sub

    ''' <summary>
    ''' Groups albums by the year taken from PurchaseDate, with discs and tracks beneath each album.
    ''' </summary>
    Private Sub AddTreeviewPurchaseYearAlbumQuery(ByVal catQuataBexDatabase As Catalog)
        On Error GoTo ErrorProcessing

        Dim strQueryName As String
        strQueryName = "Treeview_PurchaseYear_Album"

        On Error Resume Next
        DeleteQuery(catQuataBexDatabase, strQueryName)
        On Error GoTo ErrorProcessing

        strSQl = ""
        ' The year is characters 7 to 10 of the stored purchase date, for example "25/12/2003"
        ' gives "2003". An empty slice gives ID -1 and the label "No Year".
        strSQl = Trim(strSQl) & " SELECT IIf(Mid([Album].[PurchaseDate],7,4)='',-1,Mid([Album].[PurchaseDate],7,4)) AS PurchaseYearID"
        strSQl = Trim(strSQl) & "      , IIf(Mid([Album].[PurchaseDate],7,4)='','No Year',Mid([Album].[PurchaseDate],7,4)) AS PurchaseYear"
        strSQl = Trim(strSQl) & "      , Album.Name AS AlbumName"
        strSQl = Trim(strSQl) & "      , Album.ID AS albumId"
        strSQl = Trim(strSQl) & "      , Disc.Sequence AS discSequence"
        strSQl = Trim(strSQl) & "      , Disc.Name AS discName"
        strSQl = Trim(strSQl) & "      , Disc.ID AS discId"
        strSQl = Trim(strSQl) & "      , Track.Sequence AS trackSequence"
        strSQl = Trim(strSQl) & "      , Track.MultiTrackSequence AS trackMultiTrackSequence"
        strSQl = Trim(strSQl) & "      , Track.Name AS trackName"
        strSQl = Trim(strSQl) & "      , Track.Id AS trackId"
        strSQl = Trim(strSQl) & "      , trackno & tracksubno AS TrackNoSubNo"
        strSQl = Trim(strSQl) & "      , Track.TrackSubNo"
        strSQl = Trim(strSQl) & "      , IIf(Len(Trim([MediaDirectory]))>0,True,False) AS Music"
        strSQl = Trim(strSQl) & "      , Track.FK_SongID AS SongID"
        strSQl = Trim(strSQl) & "      , Track.MultiTrackSequence"
        strSQl = Trim(strSQl) & "      , MediaType.ID AS MediaTypeID"
        strSQl = Trim(strSQl) & "      , MediaType.Name AS ImageKey"
        ' The parentheses make Album LEFT JOIN Disc LEFT JOIN Track run first, and Media is then
        ' right-joined onto that result. Every album survives even when its media row is missing.
        strSQl = Trim(strSQl) & " FROM (Media RIGHT JOIN ((Album "
        strSQl = Trim(strSQl) & "                         LEFT JOIN Disc ON Album.ID = Disc.FK_AlbumID) "
        strSQl = Trim(strSQl) & "                        LEFT JOIN Track ON Disc.ID = Track.FK_DiscID) "
        strSQl = Trim(strSQl) & "                       ON Media.ID = Album.FK_MediaID)"
        strSQl = Trim(strSQl) & " LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID"
        ' Sorts on the label text rather than the ID, so "No Year" follows the numeric years
        ' because letters sort after digits.
        strSQl = Trim(strSQl) & " ORDER BY IIf(Mid([Album].[PurchaseDate],7,4)='','No Year',Mid([Album].[PurchaseDate],7,4))"
        strSQl = Trim(strSQl) & "        , Album.Name"
        strSQl = Trim(strSQl) & "        , Album.ID"
        strSQl = Trim(strSQl) & "        , Disc.Sequence"
        strSQl = Trim(strSQl) & "        , Track.Sequence"
        strSQl = Trim(strSQl) & "        , Track.MultiTrackSequence"

        CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Exit Sub
ErrorProcessing:
        CreateDatabaseErrorProcessing()
    End Sub

    ''' <summary>
    ''' Groups albums by record label, with discs and tracks beneath each album.
    ''' </summary>
    Private Sub AddTreeviewRecordLabelAlbumQuery(ByVal catQuataBexDatabase As Catalog)
        On Error GoTo ErrorProcessing

        Dim strQueryName As String
        strQueryName = "Treeview_RecordLabel_Album"

        On Error Resume Next
        DeleteQuery(catQuataBexDatabase, strQueryName)
        On Error GoTo ErrorProcessing

        strSQl = ""

        ' Albums with no matching label get ID -1 and the name "No Record Label", so they still
        ' form one group in the tree.
        strSQl = Trim(strSQl) & " SELECT IIf(IsNull(RecordLabel.Id),-1,RecordLabel.Id) AS RecordLabelID"
        strSQl = Trim(strSQl) & "      , IIf(IsNull(RecordLabel.Name),'No Record Label',RecordLabel.Name) AS RecordLabelName"
        ' The sort name "ZZZZZZZZZZ" pushes unlabelled albums after the named labels in the
        ' ascending ORDER BY, which repeats this same expression.
        strSQl = Trim(strSQl) & "      , IIf(IsNull(RecordLabel.Name),'ZZZZZZZZZZ',RecordLabel.Name) AS RecordLabelSortName"
        strSQl = Trim(strSQl) & "      , Album.Name AS albumName"
        strSQl = Trim(strSQl) & "      , Album.ID AS albumId"
        strSQl = Trim(strSQl) & "      , Disc.Sequence AS discSequence"
        strSQl = Trim(strSQl) & "      , Disc.Name AS discName"
        strSQl = Trim(strSQl) & "      , Disc.ID AS discId"
        strSQl = Trim(strSQl) & "      , Track.Sequence AS trackSequence"
        strSQl = Trim(strSQl) & "      , Track.MultiTrackSequence as trackMultiTrackSequence"
        strSQl = Trim(strSQl) & "      , Track.Name AS trackName"
        strSQl = Trim(strSQl) & "      , Track.Id AS trackId"
        strSQl = Trim(strSQl) & "      , trackno & tracksubno AS TrackNoSubNo"
        strSQl = Trim(strSQl) & "      , Track.TrackSubNo"
        strSQl = Trim(strSQl) & "      , IIf(Len(Trim([MediaDirectory]))>0,True,False) AS Music"
        strSQl = Trim(strSQl) & "      , Track.FK_SongID AS SongID"
        strSQl = Trim(strSQl) & "      , Track.MultiTrackSequence"
        strSQl = Trim(strSQl) & "      , MediaType.ID AS MediaTypeID"
        strSQl = Trim(strSQl) & "      , MediaType.Name AS ImageKey"
        ' The RecordLabel join is a LEFT JOIN, so albums whose FK_RecordLabelID matches nothing
        ' are kept with null label columns. Those nulls feed the IIf substitutions above.
        strSQl = Trim(strSQl) & " FROM ((Media RIGHT JOIN "
        strSQl = Trim(strSQl) & "      ((Album LEFT JOIN Disc ON Album.ID = Disc.FK_AlbumID) "
        strSQl = Trim(strSQl) & "      LEFT JOIN Track ON Disc.ID = Track.FK_DiscID) ON Media.ID = Album.FK_MediaID) "
        strSQl = Trim(strSQl) & "      LEFT JOIN RecordLabel ON Album.FK_RecordLabelID = RecordLabel.ID)"
        strSQl = Trim(strSQl) & "      LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID"
        strSQl = Trim(strSQl) & " ORDER BY IIf(IsNull(RecordLabel.Name),'ZZZZZZZZZZ',RecordLabel.Name)"
        strSQl = Trim(strSQl) & "        , Album.Name"
        strSQl = Trim(strSQl) & "        , Album.ID"
        strSQl = Trim(strSQl) & "        , Disc.Sequence"
        strSQl = Trim(strSQl) & "        , Track.Sequence"
        strSQl = Trim(strSQl) & "        , Track.MultiTrackSequence"

        CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Exit Sub
ErrorProcessing:
        CreateDatabaseErrorProcessing()
    End Sub

    ''' <summary>
    ''' Groups albums by release year, with discs and tracks beneath each album.
    ''' </summary>
    Private Sub AddTreeviewReleaseYearAlbumQuery(ByVal catQuataBexDatabase As Catalog)
        On Error GoTo ErrorProcessing

        Dim strQueryName As String
        strQueryName = "Treeview_ReleaseYear_Album"

        On Error Resume Next
        DeleteQuery(catQuataBexDatabase, strQueryName)
        On Error GoTo ErrorProcessing

        strSQl = ""
        ' A non-empty ReleaseYear is used for both the ID and the label. An empty value gives ID
        ' -1 and the label "No Release Year".
        strSQl = Trim(strSQl) & " SELECT IIf(Len(Album.ReleaseYear)>0,album.releaseyear,-1) AS ReleaseYearID"
        strSQl = Trim(strSQl) & "      , IIf(Len(Album.ReleaseYear)>0,album.releaseyear,'No Release Year') AS ReleaseYear"
        strSQl = Trim(strSQl) & "      , Album.Name AS albumName"
        strSQl = Trim(strSQl) & "      , Album.ID AS albumId"
        strSQl = Trim(strSQl) & "      , Disc.Sequence AS discSequence"
        strSQl = Trim(strSQl) & "      , Disc.Name AS discName"
        strSQl = Trim(strSQl) & "      , Disc.ID AS discId"
        strSQl = Trim(strSQl) & "      , Track.Sequence AS trackSequence"
        strSQl = Trim(strSQl) & "      , Track.MultiTrackSequence as trackMultiTrackSequence"
        strSQl = Trim(strSQl) & "      , Track.Name AS trackName"
        strSQl = Trim(strSQl) & "      , Track.Id AS trackId"
        strSQl = Trim(strSQl) & "      , Track.TrackNo & tracksubno AS TrackNoSubNo"
        strSQl = Trim(strSQl) & "      , Track.TrackSubNo"
        strSQl = Trim(strSQl) & "      , IIf(Len(Trim([MediaDirectory]))>0,True,False) AS Music"
        strSQl = Trim(strSQl) & "      , Track.FK_SongID AS SongID"
        strSQl = Trim(strSQl) & "      , Track.MultiTrackSequence"
        strSQl = Trim(strSQl) & "      , MediaType.ID AS MediaTypeID"
        strSQl = Trim(strSQl) & "      , MediaType.Name AS ImageKey"
        ' Same join chain as the rating query: every album is kept, and disc, track and media type
        ' columns are empty where nothing matches.
        strSQl = Trim(strSQl) & " FROM (((Media RIGHT JOIN Album ON Media.ID = Album.FK_MediaID)"
        strSQl = Trim(strSQl) & " LEFT JOIN Disc ON Album.ID = Disc.FK_AlbumID)"
        strSQl = Trim(strSQl) & " LEFT JOIN Track ON Disc.ID = Track.FK_DiscID)"
        strSQl = Trim(strSQl) & " LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID"
        ' Ordering uses the label expression, so the "No Release Year" group is placed according
        ' to that text compared with the year values.
        strSQl = Trim(strSQl) & " ORDER BY  IIf(Len(Album.ReleaseYear)>0,album.releaseyear,'No Release Year')"
        strSQl = Trim(strSQl) & "        , Album.Name"
        strSQl = Trim(strSQl) & "        , Album.ID"
        strSQl = Trim(strSQl) & "        , Disc.Sequence"
        strSQl = Trim(strSQl) & "        , Track.Sequence"
        strSQl = Trim(strSQl) & "        , Track.MultiTrackSequence"

        CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Exit Sub
ErrorProcessing:
        CreateDatabaseErrorProcessing()
    End Sub


End Module
