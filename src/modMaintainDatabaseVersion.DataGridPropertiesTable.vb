Imports System.Data.OleDb

Imports ADODB
Imports ADOX
Imports DAO


Partial Module modMaintainDatabaseVersion

#Region "Process DatabaseUpdates"

    ''' <summary>
    ''' Rebuilds the DataGridProperties table from the shipped rows below. When the table already
    ''' exists, each column's number, width, visibility and PopulateColumn are read out first. The
    ''' table is then dropped and recreated, the shipped rows are written, and the saved values are
    ''' written back over any column whose shipped row allows customisation. Nothing here checks
    ''' whether the step has run before, so every call resets everything except those four values.
    ''' </summary>
    Private Sub AddDataGridPropertiesTable(ByVal catQuataBexDatabase As ADOX.Catalog)

        'this adds a table to the JBMU database if it does not already exist, ie: after the shipped version of the database
        ' has had at least one update to the JBMU database

        Dim datagridproperties(,) As String
        ' This is a Short, so it can index at most 32,768 saved rows (0 to 32,767). It counts rows
        ' copied into the array, and it is reused as the restore loop index.
        Dim NumberOfDataGrids As Short
        ' The field list starts at slot 0 of TableFields.
        Dim currentRecord As Integer
        Dim TableName As String
        Dim RecordsCaught As Boolean

        Try

            ' Twenty-one slots, 0 to 20, one for each field added below. Adding a field to the
            ' table means raising this bound with it.
            ReDim TableFields(20)
            ' Nothing in this method's own lines changes currentRecord after this assignment. The
            ' same variable is passed to each of the twenty-one AddRowToTableFieldsArray calls
            ' below, so any move from slot 0 towards slot 20 of TableFields happens inside that
            ' call, not here.
            currentRecord = 0

            ' One name ties together the catalogue lookup, the delete, the create, both selects
            ' and the restore filter.
            TableName = "DataGridProperties"
            ' This is only a starting size. The array is re-dimensioned from the record count when
            ' an old table is read.
            ReDim datagridproperties(0, 0)
            ' The copy loop writes into row NumberOfDataGrids and only then adds one, so starting
            ' at zero puts the first saved record in row 0. After 150 records the counter holds
            ' 150, one past the last row written, which matches the record count used to size the
            ' array.
            NumberOfDataGrids = 0
            ' Decides whether the restore pass runs at the end. It stays False when there was no
            ' old table to read.
            RecordsCaught = False

            'this is a change required to preserve the user's changes to column widths and visibility when adding records to the DataGridProperties table
            'so first check if the DatagridProperties table already exists in the quatabex database, and if so copy the records to a recordset
            'so they will then be written back to the DatagridProperties table.
            Try
                ' Asking the catalogue for a table it does not hold raises an error, and the empty
                ' Catch below swallows it. That is how a database without this table falls through
                ' to creation with RecordsCaught still False.
                If catQuataBexDatabase.Tables(TableName).Columns.Count > 0 Then

                    ' Set before the copy starts, so the restore pass at the end runs whenever the
                    ' old table was found.
                    RecordsCaught = True

                    ' The array on the next line is sized from this recordset's record count, so
                    ' the whole old table is selected before any row is copied.
                    SelectAllRecords(rsTemp, TableName)
                    ' One row is made for each saved record, with six slots each: 0 ColumnNumber,
                    ' 1 ColumnWidth, 2 Visible, 3 PopulateColumn, 4 DataGridName, 5 ColumnName.
                    ' For 150 saved records the row index runs from 0 to 149. The restore pass
                    ' reads slots 4 and 5 as the match key and writes back slots 0 to 3, so these
                    ' positions must stay in step with it.
                    ReDim datagridproperties(rsTemp.RecordCount - 1, 5)

                    ' When RecordCount reports 0 on an old table with no records, EOF is already
                    ' true here. The array was redimensioned to -1 rows, so nothing is copied, yet
                    ' the table is still deleted and RecordsCaught is still True. The restore pass
                    ' later runs its For over 0 to -1, which makes no passes.
                    Do While Not rsTemp.EOF

                        ' The array holds String, so numbers are carried as text, and booleans as
                        ' "True" or "False". They are converted back when assigned to the typed
                        ' fields of the new table.
                        datagridproperties(NumberOfDataGrids, 0) = rsTemp("ColumnNumber").Value
                        ' Slots 0 to 3 are exactly the values the restore pass writes back, in the
                        ' same order it assigns them. Carrying over a further field would need its
                        ' own slot here, a larger second bound on the ReDim above, and a matching
                        ' assignment in the restore pass.
                        datagridproperties(NumberOfDataGrids, 1) = rsTemp("ColumnWidth").Value
                        datagridproperties(NumberOfDataGrids, 2) = rsTemp("Visible").Value
                        datagridproperties(NumberOfDataGrids, 3) = rsTemp("PopulateColumn").Value
                        ' Slots 4 and 5 are never written back; they only form the lookup key. In
                        ' the rebuilt table DataGridName and ColumnName are 50-character text
                        ' fields, and the longest grid name shipped below,
                        ' dgvReportParameters_Name_Desc, has 29 characters.
                        datagridproperties(NumberOfDataGrids, 4) = rsTemp("DataGridName").Value
                        datagridproperties(NumberOfDataGrids, 5) = rsTemp("ColumnName").Value

                        'array initialised to zero
                        NumberOfDataGrids = NumberOfDataGrids + 1
                        ' Advancing only after all six reads keeps the recordset position and the
                        ' row index in step. Record k of the old table lands in row k of the
                        ' array, and the loop ends once the last record has been copied.
                        rsTemp.MoveNext()
                    Loop

                    ' The recordset is closed and its reference dropped before the table it read is deleted.
                    CloseRecordSet(rsTemp)
                    ' rsTemp is declared outside this method, so this clears shared state rather
                    ' than a local variable.
                    rsTemp = Nothing

                    ' From here the user's settings exist only in the array. The old table is
                    ' gone, and the settings only return to disk in the restore pass, after all
                    ' the new rows are written.
                    DeleteTable(catQuataBexDatabase, TableName)

                End If
            Catch
            End Try

            'table does not exist

            AddRowToTableFieldsArray(currentRecord, "DataGridName", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
            ' ColumnNumber is a 2-byte small integer, while DefaultColumnNumber below is a 4-byte
            ' integer. Restored column numbers are written into the smaller field.
            AddRowToTableFieldsArray(currentRecord, "ColumnNumber", ADOX.DataTypeEnum.adSmallInt, 2, False, False, False)
            ' ColumnSubNumber holds a single character. That is enough for the letters that split
            ' one column number into parts, as in the "a", "b" and "c" rows of
            ' dgvAlbumsWithSameSong. DefaultColumnSubNumber below is given 50.
            AddRowToTableFieldsArray(currentRecord, "ColumnSubNumber", ADOX.DataTypeEnum.adVarWChar, 1, False, False, False)
            ' ColumnName is the second half of the restore key. Renaming a column in one of the
            ' shipped rows below means no saved row matches it on the next run. That user's saved
            ' order, width, visibility and PopulateColumn for the old name are then dropped, and
            ' the renamed row keeps its shipped values.
            AddRowToTableFieldsArray(currentRecord, "ColumnName", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
            ' ColumnType holds a word, not a numeric code. The rows below use Normal, Image,
            ' Artist, Tick, Price, Time, Rating, RichText, MultiTrack, Details and Append, all
            ' well inside 50 characters.
            AddRowToTableFieldsArray(currentRecord, "ColumnType", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
            ' Most rows below leave AlternateField empty. The values that do appear are Picture on
            ' the cover thumbnail rows, TrackSubNo on the MultiTrack name rows, and Name on the
            ' two Append rows of dgvAlbumsWithSameSong.
            AddRowToTableFieldsArray(currentRecord, "AlternateField", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
            ' In the rows below this holds either an empty string or ID. ID appears on artist
            ' columns, such as ArtistName and ArtistSortName in dgvAlbumDetails,
            ' dgvDiscographyGrouping and dgvWishlist, and on the ArtistName Append row of
            ' dgvAlbumsWithSameSong.
            AddRowToTableFieldsArray(currentRecord, "ConcatenateDataIDField", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
            ' Alignment is stored as text rather than as a number, and only MiddleLeft and
            ' MiddleCentre are written by the rows below.
            AddRowToTableFieldsArray(currentRecord, "ColumnAlignment", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
            ' Header captions can differ from the column name. For example, the Country column of
            ' dgvAlbumDetails is headed Country Manufacture, and the three rows numbered 4 in
            ' dgvAlbumsWithSameSong all share the caption Details.
            AddRowToTableFieldsArray(currentRecord, "HeaderText", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
            ' The restore pass writes the saved text into this 4-byte integer, so a saved "300"
            ' becomes 300. Rows below that are shipped hidden, such as the ID rows, carry a width
            ' of 0 here.
            AddRowToTableFieldsArray(currentRecord, "ColumnWidth", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
            ' In every row below, the True or False passed straight after the width matches the
            ' final argument of the same call. A new row that follows its neighbours keeps that
            ' pair equal.
            AddRowToTableFieldsArray(currentRecord, "Visible", ADOX.DataTypeEnum.adBoolean, 2, False, False, False)
            ' PopulateColumn is also carried over from the saved rows. Among the shipped rows,
            ' False here appears on the two dgvArtistsHeading rows and on the SongID row of
            ' dgvMultiTrack, while their neighbours pass True.
            AddRowToTableFieldsArray(currentRecord, "PopulateColumn", ADOX.DataTypeEnum.adBoolean, 2, False, False, False)
            ' Sortable is not among the four restored fields, so each run resets it to the shipped
            ' value. Rows that pass False here, such as the ID rows, pass an empty string as their
            ' sort text beside it.
            AddRowToTableFieldsArray(currentRecord, "Sortable", ADOX.DataTypeEnum.adBoolean, 2, False, False, False)
            ' Sort text is held in a field of 200 characters. The longest shipped sort string, the
            ' CurrentValue sort, is 121 characters.
            AddRowToTableFieldsArray(currentRecord, "SortField", ADOX.DataTypeEnum.adVarWChar, 200, False, False, False)
            AddRowToTableFieldsArray(currentRecord, "ContextMenuDisplay", ADOX.DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(currentRecord, "ContextMenuEnabled", ADOX.DataTypeEnum.adBoolean, 2, False, False, False)
            ' The Default fields are written only from the shipped rows below, and the restore
            ' pass never changes them. After this step they always hold the shipped values.
            AddRowToTableFieldsArray(currentRecord, "DefaultColumnNumber", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
            ' This field is 50 characters wide while ColumnSubNumber is 1. A sub-number longer
            ' than one character can therefore be held here but not in ColumnSubNumber.
            AddRowToTableFieldsArray(currentRecord, "DefaultColumnSubNumber", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
            ' After a restore, ColumnWidth can hold a user's width while this field keeps the
            ' shipped one. Comparing the two shows whether a width was customised. For example, a
            ' saved width of 300 sits beside whatever default width the row was shipped with.
            AddRowToTableFieldsArray(currentRecord, "DefaultColumnWidth", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
            ' In the same way, this keeps the shipped visibility while Visible may be rewritten
            ' from the saved "True" or "False".
            AddRowToTableFieldsArray(currentRecord, "DefaultVisible", ADOX.DataTypeEnum.adBoolean, 2, False, False, False)
            ' The restore filter requires this field to be True. A column shipped with it False
            ' always gets the shipped settings, whatever the user had saved.
            AddRowToTableFieldsArray(currentRecord, "AllowCustomisation", ADOX.DataTypeEnum.adBoolean, 2, False, False, False)

            ' The new table starts empty. Every row in it comes from the calls below, and the
            ' restore pass only updates those rows, never adds to them.
            CreateTable(catQuataBexDatabase, TableFields, TableName)

            'for v2.1.0.0 i have changed the alignment of the name columns in several datagrids to middle left, for consistency with the rest of the columns
            'empty the table and re-populate the records
            SelectAllRecords(rsDataGridProperties, TableName)

            ' Each call adds one row for one column of one grid. The restore pass does not depend
            ' on the order of these calls. It only needs each row's grid name and column name to
            ' match what the old table held.
            AddDatagridPropertiesRecord("dgvAlbumDetails", 0, "", "ID", "Normal", "", "", "MiddleLeft", "Id", 0, False, True, False, "", False, False, False, 0, "", 0, False)
            ' The rows of dgvAlbumDetails run from 0 to 26 in the second argument. In each row the
            ' later number repeats the column number, the later width repeats the width, and the
            ' final True or False repeats the one after the width. New rows keep those three pairs
            ' equal, as the existing ones do.
            AddDatagridPropertiesRecord("dgvAlbumDetails", 1, "", "PictureThumbnail", "Image", "Picture", "", "MiddleCentre", "Cover", 51, True, True, False, "", True, True, True, 1, "", 51, True)
            AddDatagridPropertiesRecord("dgvAlbumDetails", 2, "", "ReleaseYear", "Normal", "", "", "MiddleLeft", "Release Year", 50, True, True, True, "ReleaseYear asc, RereleaseYear, Name", True, True, True, 2, "", 50, True)
            AddDatagridPropertiesRecord("dgvAlbumDetails", 3, "", "ReReleaseYear", "Normal", "", "", "MiddleLeft", "Re-release Year", 50, True, True, True, "RereleaseYear asc, ReleaseYear, Name", True, True, True, 3, "", 50, True)
            ' Worked case: suppose the old table held dgvAlbumDetails, Name with column number 6
            ' and width 300, and this rebuilt row passes the restore filter. The restore pass then
            ' replaces 4 and 234 with 6 and 300. The sort text, the header, and the later 4 and
            ' 234 stay exactly as passed here.
            AddDatagridPropertiesRecord("dgvAlbumDetails", 4, "", "Name", "Normal", "", "", "MiddleLeft", "Name", 234, True, True, True, "Name asc, ReleaseYear, RereleaseYear", True, False, True, 4, "", 234, True)
            'the artist name displayed in dgvAlbumDetails when sorted will display album artists, but when scrolled across will display album artist
            AddDatagridPropertiesRecord("dgvAlbumDetails", 5, "", "ArtistName", "Artist", "", "ID", "MiddleLeft", "Artist Name", 245, False, True, True, "ArtistName asc, Name, ReleaseYear, RereleaseYear", True, True, True, 5, "", 245, False)
            AddDatagridPropertiesRecord("dgvAlbumDetails", 6, "", "ArtistSortName", "Artist", "", "ID", "MiddleLeft", "Artist Sort Name", 245, False, True, True, "ArtistSortName asc, Name, ReleaseYear, RereleaseYear", True, True, True, 6, "", 245, False)
            AddDatagridPropertiesRecord("dgvAlbumDetails", 7, "", "Country", "Normal", "", "", "MiddleLeft", "Country Manufacture", 200, False, True, True, "Country asc, ReleaseYear, RereleaseYear, Name", True, True, True, 7, "", 200, False)
            AddDatagridPropertiesRecord("dgvAlbumDetails", 8, "", "Media", "Normal", "", "", "MiddleLeft", "Media", 90, True, True, True, "Media asc, ReleaseYear, RereleaseYear, Name", True, True, True, 8, "", 90, True)
            AddDatagridPropertiesRecord("dgvAlbumDetails", 9, "", "Packaging", "Normal", "", "", "MiddleLeft", "Packaging", 80, False, True, True, "Packaging asc, ReleaseYear, RereleaseYear, Name", True, True, True, 9, "", 80, False)
            AddDatagridPropertiesRecord("dgvAlbumDetails", 10, "", "Genre", "Normal", "", "", "MiddleLeft", "Genre", 80, False, True, True, "Genre asc, ReleaseYear, RereleaseYear, Name", True, True, True, 10, "", 80, False)
            AddDatagridPropertiesRecord("dgvAlbumDetails", 11, "", "LabelCatalogue", "Normal", "", "", "MiddleLeft", "Record Label", 100, True, True, True, "RecordLabel asc, ReleaseYear, RereleaseYear, Name", True, True, True, 11, "", 100, True)
            AddDatagridPropertiesRecord("dgvAlbumDetails", 12, "", "Barcode", "Normal", "", "", "MiddleLeft", "Barcode", 79, True, True, True, "Barcode asc, ReleaseYear, RereleaseYear, Name", True, True, True, 12, "", 79, True)

            AddDatagridPropertiesRecord("dgvAlbumDetails", 13, "", "Merchant", "Normal", "", "", "MiddleLeft", "Merchant", 80, False, True, True, "Merchant asc, PurchaseYear, PurchaseMonth, PurchaseDay, PurchasePrice, ReleaseYear, RereleaseYear, Name", True, True, True, 13, "", 80, False)
            AddDatagridPropertiesRecord("dgvAlbumDetails", 14, "", "PurchaseDate", "Normal", "", "", "MiddleLeft", "Purchase Date", 65, False, True, True, "PurchaseYear asc, PurchaseMonth asc, PurchaseDay asc, Merchant, PurchasePrice, ReleaseYear, RereleaseYear, Name", True, True, True, 14, "", 65, False)
            ' The displayed column is FormattedPurchasePrice, but its sort text orders by
            ' PurchasePrice. Sorting therefore names a different field from the column shown, and
            ' the same holds for FormattedCurrentValue below.
            AddDatagridPropertiesRecord("dgvAlbumDetails", 15, "", "FormattedPurchasePrice", "Price", "", "", "MiddleCentre", "Purchase Price", 42, False, True, True, "PurchasePrice asc, Merchant, PurchaseYear, PurchaseMonth, PurchaseDay, ReleaseYear, RereleaseYear, Name", True, True, True, 15, "", 42, False)
            ' Sorting on Current Value orders by CurrentValue, then PurchasePrice, and then the
            ' merchant, date, year and name keys of the purchase price row. Two albums of equal
            ' value therefore fall back to price order.
            AddDatagridPropertiesRecord("dgvAlbumDetails", 16, "", "FormattedCurrentValue", "Price", "", "", "MiddleCentre", "Current Value", 42, False, True, True, "CurrentValue asc, PurchasePrice asc, Merchant, PurchaseYear, PurchaseMonth, PurchaseDay, ReleaseYear, RereleaseYear, Name", True, True, True, 16, "", 42, False)

            AddDatagridPropertiesRecord("dgvAlbumDetails", 17, "", "Live", "Tick", "", "", "MiddleCentre", "Live", 35, True, True, True, "Live asc, ReleaseYear, RereleaseYear, Name", True, True, True, 17, "", 35, True)
            AddDatagridPropertiesRecord("dgvAlbumDetails", 18, "", "Mono", "Tick", "", "", "MiddleCentre", "Mono", 35, True, True, True, "Mono asc, ReleaseYear, RereleaseYear, Name", True, True, True, 18, "", 35, True)
            AddDatagridPropertiesRecord("dgvAlbumDetails", 19, "", "Rating", "Rating", "", "", "MiddleLeft", "Rating", 80, False, True, True, "Rating asc, ReleaseYear, RereleaseYear, Name", True, True, True, 19, "", 80, False)
            AddDatagridPropertiesRecord("dgvAlbumDetails", 20, "", "Remastered", "Tick", "", "", "MiddleCentre", "Re-mastered", 35, False, True, True, "Remastered asc, ReleaseYear, RereleaseYear, Name", True, True, True, 20, "", 35, False)
            'v1.3.6.0
            'added these
            AddDatagridPropertiesRecord("dgvAlbumDetails", 21, "", "Soundtrack", "Tick", "", "", "MiddleCentre", "Soundtrack", 35, False, True, True, "Soundtrack asc,ReleaseYear, RereleaseYear, Name", True, True, True, 21, "", 35, False)
            AddDatagridPropertiesRecord("dgvAlbumDetails", 22, "", "Enhanced", "Tick", "", "", "MiddleCentre", "Enhanced", 35, False, True, True, "Enhanced asc, ReleaseYear, RereleaseYear, Name", True, True, True, 22, "", 35, False)
            AddDatagridPropertiesRecord("dgvAlbumDetails", 23, "", "Expanded", "Tick", "", "", "MiddleCentre", "Expanded", 35, False, True, True, "Expanded asc, ReleaseYear, RereleaseYear, Name", True, True, True, 23, "", 35, False)
            AddDatagridPropertiesRecord("dgvAlbumDetails", 24, "", "Bootleg", "Tick", "", "", "MiddleCentre", "Bootleg", 35, False, True, True, "Bootleg asc, ReleaseYear, RereleaseYear, Name", True, True, True, 24, "", 35, False)
            AddDatagridPropertiesRecord("dgvAlbumDetails", 25, "", "Compilation", "Tick", "", "", "MiddleCentre", "Compilation", 35, False, True, True, "Compilation asc, ReleaseYear, RereleaseYear, Name", True, True, True, 25, "", 35, False)
            ' DataGridHeight is stored as a row of the grid, with width 0, no sort text and False
            ' where visible columns pass True. A value the old table held under this name comes
            ' back only if the rebuilt row passes the restore filter, like any other column.
            AddDatagridPropertiesRecord("dgvAlbumDetails", 26, "", "DataGridHeight", "Normal", "", "", "MiddleLeft", "DataGridHeight", 0, False, True, False, "", False, False, False, 26, "", 0, False)


            AddDatagridPropertiesRecord("dgvDiscographyGrouping", 0, "", "ID", "Normal", "", "", "MiddleLeft", "Id", 0, False, True, False, "", False, False, False, 0, "", 0, False)
            ' dgvDiscographyGrouping is given eleven rows, 0 to 10. Its sort texts break ties on
            ' Compilation, ReleaseYear and Live before Name, whereas dgvAlbumDetails falls back on
            ' the two year fields and Name.
            AddDatagridPropertiesRecord("dgvDiscographyGrouping", 1, "", "ReleaseYear", "Normal", "", "", "MiddleLeft", "Year", 50, True, True, True, "ReleaseYear asc, Compilation, Live,Name", True, True, True, 1, "", 50, True)
            AddDatagridPropertiesRecord("dgvDiscographyGrouping", 2, "", "Name", "Normal", "", "", "MiddleLeft", "Name", 230, True, True, True, "Name asc, Compilation, ReleaseYear, Live", True, False, False, 2, "", 230, True)

            AddDatagridPropertiesRecord("dgvDiscographyGrouping", 3, "", "ArtistName", "Artist", "", "ID", "MiddleLeft", "Artist Name", 190, False, True, True, "ArtistName asc,Compilation, ReleaseYear, Live, Name", True, True, True, 3, "", 190, False)
            AddDatagridPropertiesRecord("dgvDiscographyGrouping", 4, "", "ArtistSortName", "Artist", "", "ID", "MiddleLeft", "Artist Sort Name", 190, False, True, True, "ArtistSortName asc,  Compilation, ReleaseYear, Live, Name", True, True, True, 4, "", 190, False)

            AddDatagridPropertiesRecord("dgvDiscographyGrouping", 5, "", "Compilation", "Tick", "", "", "MiddleCentre", "Compilation", 35, True, True, True, "Compilation asc, ReleaseYear, Live, Name", True, True, True, 5, "", 35, True)
            AddDatagridPropertiesRecord("dgvDiscographyGrouping", 6, "", "Live", "Tick", "", "", "MiddleCentre", "Live", 35, True, True, True, "Live asc, Compilation, ReleaseYear, Name", True, True, True, 6, "", 35, True)
            AddDatagridPropertiesRecord("dgvDiscographyGrouping", 7, "", "Rating", "Rating", "", "", "MiddleLeft", "Rating", 80, True, True, True, "Rating asc,Compilation, ReleaseYear, Live, Name", True, True, True, 7, "", 80, True)
            AddDatagridPropertiesRecord("dgvDiscographyGrouping", 8, "", "Format", "Normal", "", "", "MiddleLeft", "Format", 80, True, True, True, "Format asc, Compilation, ReleaseYear, Live, Name", True, True, True, 8, "", 80, True)
            ' Unlike its neighbours, the Notes sort text does not start with its own column.
            ' Sorting on it orders by Compilation, ReleaseYear, Live and Name only.
            AddDatagridPropertiesRecord("dgvDiscographyGrouping", 9, "", "Notes", "RichText", "", "", "MiddleLeft", "Notes", 214, True, True, True, "Compilation, ReleaseYear, Live, Name", True, True, True, 9, "", 214, True)
            ''this is not an existing field in the datagrid
            AddDatagridPropertiesRecord("dgvDiscographyGrouping", 10, "", "FK_AlbumID", "Normal", "", "", "MiddleLeft", "Album Id", 0, False, True, False, "", False, False, False, 10, "", 0, False)


            AddDatagridPropertiesRecord("dgvAlbumDiscTracks", 0, "", "ID", "Normal", "", "", "MiddleLeft", "ID", 0, False, True, False, "", False, False, False, 0, "", 0, False)
            ' The Track Number column is TrackNoSubNo, but its sort text begins with
            ' SortSortTrackNo and SortTrackSubNo, then Sequence and MultiTrackSequence. A sort
            ' text names fields independently of the column name, so renaming the column alone
            ' would not change what it sorts by.
            AddDatagridPropertiesRecord("dgvAlbumDiscTracks", 1, "", "TrackNoSubNo", "Normal", "", "", "MiddleLeft", "Track Number", 40, True, True, True, "SortSortTrackNo asc, SortTrackSubNo asc, Sequence, MultiTrackSequence", True, False, True, 1, "", 40, True)
            ' This Name column is typed MultiTrack with TrackSubNo as its alternate field. The
            ' Name columns of dgvTracks and dgvAlbumSummary below use the same pairing.
            AddDatagridPropertiesRecord("dgvAlbumDiscTracks", 2, "", "Name", "MultiTrack", "TrackSubNo", "", "MiddleLeft", "Name", 202, True, True, True, "SortName asc, SortSortTrackNo, SortTrackSubNo, Sequence, MultiTrackSequence", True, False, True, 2, "", 202, True)
            AddDatagridPropertiesRecord("dgvAlbumDiscTracks", 3, "", "FormattedLength", "Time", "", "", "MiddleCentre", "Length", 40, True, True, True, "SortLength asc, SortName, SortSortTrackNo, SortTrackSubNo, Sequence, MultiTrackSequence", True, True, True, 3, "", 40, True)
            AddDatagridPropertiesRecord("dgvAlbumDiscTracks", 4, "", "BonusTrack", "Tick", "", "", "MiddleCentre", "Bonus", 35, True, True, True, "SortBonusTrack asc, SortName, SortSortTrackNo, SortTrackSubNo, Sequence, MultiTrackSequence", True, True, True, 4, "", 35, True)
            AddDatagridPropertiesRecord("dgvAlbumDiscTracks", 5, "", "Hidden", "Tick", "", "", "MiddleCentre", "Hidden", 35, True, True, True, "SortHidden asc, SortName, SortSortTrackNo, SortTrackSubNo, Sequence, MultiTrackSequence", True, True, True, 5, "", 35, True)
            AddDatagridPropertiesRecord("dgvAlbumDiscTracks", 6, "", "Instrumental", "Tick", "", "", "MiddleCentre", "Instrumental", 35, True, True, True, "SortInstrumental asc, SortName, SortSortTrackNo, SortTrackSubNo, Sequence, MultiTrackSequence", True, True, True, 6, "", 35, True)
            AddDatagridPropertiesRecord("dgvAlbumDiscTracks", 7, "", "Live", "Tick", "", "", "MiddleCentre", "Live", 35, True, True, True, "SortLive asc, SortName, SortSortTrackNo, SortTrackSubNo, Sequence, MultiTrackSequence", True, True, True, 7, "", 35, True)
            AddDatagridPropertiesRecord("dgvAlbumDiscTracks", 8, "", "Mono", "Tick", "", "", "MiddleCentre", "Mono", 35, True, True, True, "SortMono asc, SortName, SortSortTrackNo, SortTrackSubNo, Sequence, MultiTrackSequence", True, True, True, 8, "", 35, True)
            AddDatagridPropertiesRecord("dgvAlbumDiscTracks", 9, "", "Extended", "Tick", "", "", "MiddleCentre", "Extended", 35, True, True, True, "SortExtended asc, SortName, SortSortTrackNo, SortTrackSubNo, Sequence, MultiTrackSequence", True, True, True, 9, "", 35, True)
            AddDatagridPropertiesRecord("dgvAlbumDiscTracks", 10, "", "Remastered", "Tick", "", "", "MiddleCentre", "Remastered", 35, True, True, True, "SortRemastered asc, SortName, SortSortTrackNo, SortTrackSubNo, Sequence, MultiTrackSequence", True, True, True, 10, "", 35, True)
            AddDatagridPropertiesRecord("dgvAlbumDiscTracks", 11, "", "Remix", "Tick", "", "", "MiddleCentre", "Remix", 35, True, True, True, "SortRemix asc, SortName, SortSortTrackNo, SortTrackSubNo, Sequence, MultiTrackSequence", True, True, True, 11, "", 35, True)
            AddDatagridPropertiesRecord("dgvAlbumDiscTracks", 12, "", "Single", "Tick", "", "", "MiddleCentre", "Single", 35, True, True, True, "SortSingle asc, SortName, SortSortTrackNo, SortTrackSubNo, Sequence, MultiTrackSequence", True, True, True, 12, "", 35, True)
            AddDatagridPropertiesRecord("dgvAlbumDiscTracks", 13, "", "Acoustic", "Tick", "", "", "MiddleCentre", "Acoustic", 35, True, True, True, "SortAcoustic asc, SortName, SortSortTrackNo, SortTrackSubNo, Sequence, MultiTrackSequence", True, True, True, 13, "", 35, True)
            AddDatagridPropertiesRecord("dgvAlbumDiscTracks", 14, "", "Demo", "Tick", "", "", "MiddleCentre", "Demo", 35, True, True, True, "SortDemo asc, SortName, SortSortTrackNo, SortTrackSubNo, Sequence, MultiTrackSequence", True, True, True, 14, "", 35, True)
            AddDatagridPropertiesRecord("dgvAlbumDiscTracks", 15, "", "Video", "Tick", "", "", "MiddleCentre", "Video", 35, True, True, True, "SortVideo asc, SortName, SortSortTrackNo, SortTrackSubNo, Sequence, MultiTrackSequence", True, True, True, 15, "", 35, True)
            ' Music is the only data column of dgvAlbumDiscTracks shipped with False in the
            ' visible position. Rows 1 to 15 all pass True there.
            AddDatagridPropertiesRecord("dgvAlbumDiscTracks", 16, "", "Music", "Tick", "", "", "MiddleCentre", "Music", 35, False, True, True, "SortMusic asc, SortName, SortSortTrackNo, SortTrackSubNo, Sequence, MultiTrackSequence", True, True, True, 16, "", 35, False)


            AddDatagridPropertiesRecord("dgvAlbumsWithSameSong", 0, "", "ID", "Normal", "", "", "MiddleLeft", "Id", 0, False, True, False, "", False, False, False, 0, "", 0, False)
            AddDatagridPropertiesRecord("dgvAlbumsWithSameSong", 1, "", "PictureThumbnail", "Image", "Picture", "", "MiddleCentre", "Cover", 51, True, True, False, "", True, True, True, 1, "", 51, True)
            ' In dgvAlbumsWithSameSong every non-empty sort text ends with ID, so rows that tie on
            ' names, years and track details still come back in one fixed order.
            AddDatagridPropertiesRecord("dgvAlbumsWithSameSong", 2, "", "ReleaseYear", "Normal", "", "", "MiddleLeft", "Release Year", 50, True, True, True, "ReleaseYear asc, RereleaseYear, Name, ArtistName, TrackName, ID", True, True, True, 2, "", 50, True)
            AddDatagridPropertiesRecord("dgvAlbumsWithSameSong", 3, "", "ReReleaseYear", "Normal", "", "", "MiddleLeft", "Re-release Year", 50, True, True, True, "RereleaseYear asc, ReleaseYear, Name, ArtistName, TrackName, ID", True, True, True, 3, "", 50, True)
            ' These three rows share column number 4 and differ by the letters "a", "b" and "c".
            ' The restore pass still tells them apart, because their column names (Name,
            ' ArtistName, TrackName) differ.
            AddDatagridPropertiesRecord("dgvAlbumsWithSameSong", 4, "a", "Name", "Details", "", "", "MiddleLeft", "Details", 168, True, True, True, "Name asc, ArtistName asc, TrackName asc, ReleaseYear, RereleaseYear, ID", True, False, True, 4, "a", 168, True)
            AddDatagridPropertiesRecord("dgvAlbumsWithSameSong", 4, "b", "ArtistName", "Append", "Name", "ID", "MiddleLeft", "Details", 168, True, True, False, "", True, False, True, 4, "b", 168, True)
            AddDatagridPropertiesRecord("dgvAlbumsWithSameSong", 4, "c", "TrackName", "Append", "Name", "", "MiddleLeft", "Details", 168, True, True, False, "", True, False, True, 4, "c", 168, True)
            AddDatagridPropertiesRecord("dgvAlbumsWithSameSong", 5, "", "Media", "Normal", "", "", "MiddleLeft", "Media", 85, True, True, True, "Media asc, Name, ArtistName, TrackName, ReleaseYear, RereleaseYear, ID", True, True, True, 5, "", 85, True)
            ' Track Number here sorts on SortTrackNo, a different name from the SortSortTrackNo
            ' used in dgvAlbumDiscTracks. Each grid keeps its sort text on its own row, so
            ' changing one grid's sort leaves the other as it was.
            AddDatagridPropertiesRecord("dgvAlbumsWithSameSong", 6, "", "TrackNoSubNo", "Normal", "", "", "MiddleLeft", "Track Number", 40, False, True, True, "SortTrackNo asc, Name, ArtistName, TrackName, ReleaseYear, RereleaseYear, ID", True, True, True, 6, "", 40, False)
            AddDatagridPropertiesRecord("dgvAlbumsWithSameSong", 7, "", "TrackFormattedLength", "Time", "", "", "MiddleCentre", "Length", 40, True, True, True, "TrackLength asc, Name, ArtistName, TrackName, ReleaseYear, RereleaseYear, ID", True, True, True, 7, "", 40, True)
            AddDatagridPropertiesRecord("dgvAlbumsWithSameSong", 8, "", "TrackBonusTrack", "Tick", "", "", "MiddleCentre", "Bonus", 35, False, True, True, "TrackBonusTrack asc, Name, ArtistName, TrackName, ReleaseYear, RereleaseYear, ID", True, True, True, 8, "", 35, False)
            AddDatagridPropertiesRecord("dgvAlbumsWithSameSong", 9, "", "TrackHidden", "Tick", "", "", "MiddleCentre", "Hidden", 35, False, True, True, "TrackHidden asc, Name, ArtistName, TrackName, ReleaseYear, RereleaseYear, ID", True, True, True, 9, "", 35, False)
            AddDatagridPropertiesRecord("dgvAlbumsWithSameSong", 10, "", "TrackInstrumental", "Tick", "", "", "MiddleCentre", "Instrumental", 35, True, True, True, "TrackInstrumental asc, Name, ArtistName, TrackName, ReleaseYear, RereleaseYear, ID", True, True, True, 10, "", 35, True)
            AddDatagridPropertiesRecord("dgvAlbumsWithSameSong", 11, "", "TrackLive", "Tick", "", "", "MiddleCentre", "Live", 35, True, True, True, "TrackLive asc, Name, ArtistName, TrackName, ReleaseYear, RereleaseYear, ID", True, True, True, 11, "", 35, True)
            AddDatagridPropertiesRecord("dgvAlbumsWithSameSong", 12, "", "TrackMono", "Tick", "", "", "MiddleCentre", "Mono", 35, True, True, True, "TrackMono asc, Name, ArtistName, TrackName, ReleaseYear, RereleaseYear, ID", True, True, True, 12, "", 35, True)
            AddDatagridPropertiesRecord("dgvAlbumsWithSameSong", 13, "", "TrackExtended", "Tick", "", "", "MiddleCentre", "Extended", 35, True, True, True, "TrackExtended asc,Name, ArtistName, TrackName, ReleaseYear, RereleaseYear, ID", True, True, True, 13, "", 35, True)
            AddDatagridPropertiesRecord("dgvAlbumsWithSameSong", 14, "", "TrackRemastered", "Tick", "", "", "MiddleCentre", "Re-mastered", 35, True, True, True, "TrackRemastered asc, Name, ArtistName, TrackName, ReleaseYear, RereleaseYear, ID", True, True, True, 14, "", 35, True)
            AddDatagridPropertiesRecord("dgvAlbumsWithSameSong", 15, "", "TrackRemix", "Tick", "", "", "MiddleCentre", "Remix", 35, True, True, True, "TrackRemix asc, Name, ArtistName, TrackName, ReleaseYear, RereleaseYear, ID", True, True, True, 15, "", 35, True)
            AddDatagridPropertiesRecord("dgvAlbumsWithSameSong", 16, "", "TrackSingle", "Tick", "", "", "MiddleCentre", "Single", 35, False, True, True, "TrackSingle asc, Name, ArtistName, TrackName, ReleaseYear, RereleaseYear, ID", True, True, True, 16, "", 35, False)
            AddDatagridPropertiesRecord("dgvAlbumsWithSameSong", 17, "", "TrackAcoustic", "Tick", "", "", "MiddleCentre", "Acoustic", 35, True, True, True, "TrackAcoustic asc, Name, ArtistName, TrackName, ReleaseYear, RereleaseYear, ID", True, True, True, 17, "", 35, True)
            AddDatagridPropertiesRecord("dgvAlbumsWithSameSong", 18, "", "TrackDemo", "Tick", "", "", "MiddleCentre", "Demo", 35, True, True, True, "TrackDemo asc, Name, ArtistName, TrackName, ReleaseYear, RereleaseYear, ID", True, True, True, 18, "", 35, True)
            AddDatagridPropertiesRecord("dgvAlbumsWithSameSong", 19, "", "TrackVideo", "Tick", "", "", "MiddleCentre", "Video", 35, False, True, True, "TrackVideo asc, Name, ArtistName, TrackName, ReleaseYear, RereleaseYear, ID", True, True, True, 19, "", 35, False)
            ' TrackID and SongID close the grid with width 0, False in the visible position and no
            ' sort text, in the same way as the ID row that opens it.
            AddDatagridPropertiesRecord("dgvAlbumsWithSameSong", 20, "", "TrackID", "Normal", "", "", "MiddleLeft", "ID", 0, False, True, False, "", False, False, False, 20, "", 0, False)
            AddDatagridPropertiesRecord("dgvAlbumsWithSameSong", 21, "", "SongID", "Normal", "", "", "MiddleCentre", "Song ID", 0, False, True, False, "", False, False, False, 21, "", 0, False)


            AddDatagridPropertiesRecord("dgvArtists", 0, "", "ID", "Normal", "", "", "MiddleLeft", "ID", 0, False, True, False, "", False, False, False, 0, "", 0, False)
            ' dgvArtists passes False in the sortable position and an empty sort text for its Name
            ' column. dgvSelectArtist below, by contrast, ships its SortName column with Sortname
            ' asc.
            AddDatagridPropertiesRecord("dgvArtists", 1, "", "Name", "Normal", "", "", "MiddleLeft", "Name", 150, True, True, False, "", False, False, False, 1, "", 150, True)


            ' dgvArtistsHeading has no ID row. Its columns start at ArtistRole, number 0, and both
            ' rows pass False in the PopulateColumn position, a value the restore pass rewrites
            ' from any saved row that matches.
            AddDatagridPropertiesRecord("dgvArtistsHeading", 0, "", "ArtistRole", "Normal", "", "", "MiddleLeft", "Role", 99, True, False, False, "", False, False, False, 0, "", 99, True)
            AddDatagridPropertiesRecord("dgvArtistsHeading", 1, "", "Name", "Normal", "", "", "MiddleLeft", "Name", 150, True, False, False, "", False, False, False, 1, "", 150, True)


            AddDatagridPropertiesRecord("dgvComposers", 0, "", "ID", "Normal", "", "", "MiddleLeft", "ID", 0, False, True, False, "", False, False, False, 0, "", 0, False)
            AddDatagridPropertiesRecord("dgvComposers", 1, "", "SortName", "Normal", "", "", "MiddleLeft", "Sort Name", 300, True, True, True, "Sortname asc", False, False, False, 1, "", 300, True)

            AddDatagridPropertiesRecord("dgvMusicFormat", 0, "", "ID", "Normal", "", "", "MiddleLeft", "ID", 0, False, True, False, "", False, False, False, 0, "", 0, False)
            AddDatagridPropertiesRecord("dgvMusicFormat", 1, "", "Name", "Normal", "", "", "MiddleLeft", "Name", 300, True, True, True, "Name asc", False, False, False, 1, "", 300, True)
            ' FileExtension is shipped with width 0 and False in the visible position, and its
            ' header text is the same as its column name.
            AddDatagridPropertiesRecord("dgvMusicFormat", 2, "", "FileExtension", "Normal", "", "", "MiddleLeft", "FileExtension", 0, False, True, False, "", False, False, False, 2, "", 0, False)

            AddDatagridPropertiesRecord("dgvMultiTrack", 0, "", "TrackID", "Normal", "", "", "MiddleLeft", "TrackID", 0, False, True, False, "", False, False, False, 0, "", 0, False)
            ' SongID differs from the TrackID row above in its number and in passing False in the
            ' PopulateColumn position as well as the visible one.
            AddDatagridPropertiesRecord("dgvMultiTrack", 1, "", "SongID", "Normal", "", "", "MiddleLeft", "SongID", 0, False, False, False, "", False, False, False, 1, "", 0, False)
            ' None of the dgvMultiTrack rows carries sort text, and each passes False in the
            ' sortable position.
            AddDatagridPropertiesRecord("dgvMultiTrack", 2, "", "TrackSubNumber", "Normal", "", "", "MiddleLeft", "Sub No", 40, True, True, False, "", False, False, False, 2, "", 40, True)
            AddDatagridPropertiesRecord("dgvMultiTrack", 3, "", "Name", "Normal", "", "", "MiddleLeft", "Name", 300, True, True, False, "", False, False, False, 3, "", 300, True)
            AddDatagridPropertiesRecord("dgvMultiTrack", 4, "", "TrackLength", "Normal", "", "", "MiddleCentre", "Length", 45, True, True, False, "", False, False, False, 4, "", 45, True)
            AddDatagridPropertiesRecord("dgvMultiTrack", 5, "", "TrackInstrumental", "Tick", "", "", "MiddleCentre", "Instr.", 35, True, True, False, "", False, False, False, 5, "", 35, True)

            'this datagrid existed in the MaintainTable screen, but has now been replaced
            AddDatagridPropertiesRecord("dgvReportParameters_Name", 0, "", "ID", "Normal", "", "", "MiddleLeft", "ID", 0, False, True, False, "", False, False, False, 0, "", 0, False)
            ' The _Name and _Name_Desc grids are built alike and differ only in sort direction,
            ' Name asc against Name desc. Because the grid name is half of the restore key, their
            ' saved settings stay apart.
            AddDatagridPropertiesRecord("dgvReportParameters_Name", 1, "", "Name", "Normal", "", "", "MiddleLeft", "Name", 300, True, True, True, "Name asc", False, False, False, 1, "", 300, True)

            'this datagrid existed in the Reports screen, but has now been replaced
            AddDatagridPropertiesRecord("dgvReportParameters_Name_Desc", 0, "", "ID", "Normal", "", "", "MiddleLeft", "ID", 0, False, True, False, "", False, False, False, 0, "", 0, False)
            AddDatagridPropertiesRecord("dgvReportParameters_Name_Desc", 1, "", "Name", "Normal", "", "", "MiddleLeft", "Name", 300, True, True, True, "Name desc", False, False, False, 1, "", 300, True)

            'this datagrid exists in the Reports screen
            AddDatagridPropertiesRecord("dgvReportParameters_SortName", 0, "", "ID", "Normal", "", "", "MiddleLeft", "ID", 0, False, True, False, "", False, False, False, 0, "", 0, False)
            AddDatagridPropertiesRecord("dgvReportParameters_SortName", 1, "", "SortName", "Normal", "", "", "MiddleLeft", "Sort Name", 300, True, True, True, "Sortname asc", False, False, False, 1, "", 300, True)

            AddDatagridPropertiesRecord("dgvSelectAlbum", 0, "", "ID", "Normal", "", "", "MiddleLeft", "Id", 0, False, True, False, "", False, False, False, 0, "", 0, False)
            AddDatagridPropertiesRecord("dgvSelectAlbum", 1, "", "PictureThumbnail", "Image", "Picture", "", "MiddleCentre", "Cover", 51, False, True, False, "", True, True, True, 1, "", 51, False)
            ' dgvSelectAlbum is given 26 rows. The second argument runs from 0 to 24 with 5 used
            ' twice, while the later number runs from 0 to 25 with no repeats.
            AddDatagridPropertiesRecord("dgvSelectAlbum", 2, "", "ReleaseYear", "Normal", "", "", "MiddleLeft", "Release Year", 50, True, True, True, "ReleaseYear asc, RereleaseYear, Name", True, True, True, 2, "", 50, True)
            AddDatagridPropertiesRecord("dgvSelectAlbum", 3, "", "ReReleaseYear", "Normal", "", "", "MiddleLeft", "Re-release Year", 50, True, True, True, "RereleaseYear asc, ReleaseYear, Name", True, True, True, 3, "", 50, True)
            AddDatagridPropertiesRecord("dgvSelectAlbum", 4, "", "Name", "Normal", "", "", "MiddleLeft", "Name", 228, True, True, True, "Name asc, ReleaseYear, RereleaseYear", True, False, True, 4, "", 228, True)
            ' Artist Name sorts on ArtistSortName first and then name, so this column orders by
            ' sort name while displaying ArtistName. The ArtistSortName row below carries the same
            ' sort text.
            AddDatagridPropertiesRecord("dgvSelectAlbum", 5, "", "ArtistName", "Artist", "", "", "MiddleLeft", "Artist Name", 230, True, True, True, "ArtistSortName asc,name asc, ReleaseYear, RereleaseYear", True, True, True, 5, "", 230, True)
            ' ArtistName and ArtistSortName both carry 5 as the second argument, but 5 and 6 as
            ' the later number. From here to the end of this grid, the two numbers in each row
            ' differ by one.
            AddDatagridPropertiesRecord("dgvSelectAlbum", 5, "", "ArtistSortName", "Artist", "", "", "MiddleLeft", "Artist Sort Name", 230, False, True, True, "ArtistSortName asc,name asc, ReleaseYear, RereleaseYear", True, True, True, 6, "", 230, False)
            AddDatagridPropertiesRecord("dgvSelectAlbum", 6, "", "Country", "Normal", "", "", "MiddleLeft", "Country Manufacture", 200, False, True, True, "Country asc, ReleaseYear, RereleaseYear, Name", True, True, True, 7, "", 200, False)
            AddDatagridPropertiesRecord("dgvSelectAlbum", 7, "", "Media", "Normal", "", "", "MiddleLeft", "Media", 90, True, True, True, "Media asc, ReleaseYear, RereleaseYear, Name", True, True, True, 8, "", 90, True)
            AddDatagridPropertiesRecord("dgvSelectAlbum", 8, "", "Packaging", "Normal", "", "", "MiddleLeft", "Packaging", 80, False, True, True, "Packaging asc, ReleaseYear, RereleaseYear, Name", True, True, True, 9, "", 80, False)
            AddDatagridPropertiesRecord("dgvSelectAlbum", 9, "", "Genre", "Normal", "", "", "MiddleLeft", "Genre", 80, False, True, True, "Genre asc, ReleaseYear, RereleaseYear, Name", True, True, True, 10, "", 80, False)
            AddDatagridPropertiesRecord("dgvSelectAlbum", 10, "", "LabelCatalogue", "Normal", "", "", "MiddleLeft", "Record Label", 100, False, True, True, "RecordLabel asc, ReleaseYear, RereleaseYear, Name", True, True, True, 11, "", 100, False)
            AddDatagridPropertiesRecord("dgvSelectAlbum", 11, "", "Barcode", "Normal", "", "", "MiddleLeft", "Barcode", 79, False, True, True, "Barcode asc, ReleaseYear, RereleaseYear, Name", True, True, True, 12, "", 79, False)

            AddDatagridPropertiesRecord("dgvSelectAlbum", 12, "", "Merchant", "Normal", "", "", "MiddleLeft", "Merchant", 80, False, True, True, "Merchant asc, PurchaseYear, PurchaseMonth, PurchaseDay, PurchasePrice, ReleaseYear, RereleaseYear, Name", True, True, True, 13, "", 80, False)
            AddDatagridPropertiesRecord("dgvSelectAlbum", 13, "", "PurchaseDate", "Normal", "", "", "MiddleLeft", "Purchase Date", 65, False, True, True, "PurchaseYear asc, PurchaseMonth asc, PurchaseDay asc, Merchant, PurchasePrice, ReleaseYear, RereleaseYear, Name", True, True, True, 14, "", 65, False)
            ' This grid names its price columns PurchasePrice and CurrentValue, where
            ' dgvAlbumDetails uses FormattedPurchasePrice and FormattedCurrentValue. The restore
            ' key therefore differs between the two grids even where the headers match.
            AddDatagridPropertiesRecord("dgvSelectAlbum", 14, "", "PurchasePrice", "Price", "", "", "MiddleCentre", "Purchase Price", 42, False, True, True, "PurchasePrice asc, Merchant, PurchaseYear, PurchaseMonth, PurchaseDay, ReleaseYear, RereleaseYear, Name", True, True, True, 15, "", 42, False)
            AddDatagridPropertiesRecord("dgvSelectAlbum", 15, "", "CurrentValue", "Price", "", "", "MiddleCentre", "Current Value", 42, False, True, True, "CurrentValue asc, PurchasePrice asc, Merchant, PurchaseYear, PurchaseMonth, PurchaseDay, ReleaseYear, RereleaseYear, Name", True, True, True, 16, "", 42, False)

            AddDatagridPropertiesRecord("dgvSelectAlbum", 16, "", "Live", "Tick", "", "", "MiddleCentre", "Live", 35, True, True, True, "Live asc, ReleaseYear, RereleaseYear, Name", True, True, True, 17, "", 35, True)
            AddDatagridPropertiesRecord("dgvSelectAlbum", 17, "", "Rating", "Rating", "", "", "MiddleLeft", "Rating", 80, False, True, True, "Rating asc, ReleaseYear, RereleaseYear, Name", True, True, True, 18, "", 80, False)
            AddDatagridPropertiesRecord("dgvSelectAlbum", 18, "", "Mono", "Tick", "", "", "MiddleCentre", "Mono", 35, True, True, True, "Mono asc, ReleaseYear, RereleaseYear, Name", True, True, True, 19, "", 35, True)
            AddDatagridPropertiesRecord("dgvSelectAlbum", 19, "", "Remastered", "Tick", "", "", "MiddleCentre", "Re-mastered", 35, False, True, True, "Remastered asc, ReleaseYear, RereleaseYear, Name", True, True, True, 20, "", 35, False)
            'v1.3.6.0
            'added these
            AddDatagridPropertiesRecord("dgvSelectAlbum", 20, "", "Soundtrack", "Tick", "", "", "MiddleCentre", "Soundtrack", 35, False, True, True, "Soundtrack asc,ReleaseYear, RereleaseYear, Name", True, True, True, 21, "", 35, False)
            AddDatagridPropertiesRecord("dgvSelectAlbum", 21, "", "Enhanced", "Tick", "", "", "MiddleCentre", "Enhanced", 35, False, True, True, "Enhanced asc, ReleaseYear, RereleaseYear, Name", True, True, True, 22, "", 35, False)
            AddDatagridPropertiesRecord("dgvSelectAlbum", 22, "", "Expanded", "Tick", "", "", "MiddleCentre", "Expanded", 35, False, True, True, "Expanded asc, ReleaseYear, RereleaseYear, Name", True, True, True, 23, "", 35, False)
            AddDatagridPropertiesRecord("dgvSelectAlbum", 23, "", "Bootleg", "Tick", "", "", "MiddleCentre", "Bootleg", 35, False, True, True, "Bootleg asc, ReleaseYear, RereleaseYear, Name", True, True, True, 24, "", 35, False)
            AddDatagridPropertiesRecord("dgvSelectAlbum", 24, "", "Compilation", "Tick", "", "", "MiddleCentre", "Compilation", 35, False, True, True, "Compilation asc, ReleaseYear, RereleaseYear, Name", True, True, True, 25, "", 35, False)


            AddDatagridPropertiesRecord("dgvSelectArtist", 0, "", "ID", "Normal", "", "", "MiddleLeft", "ID", 0, False, True, False, "", False, False, False, 0, "", 0, False)
            ' dgvSelectArtist ships SortName at width 300 with the sort text Sortname asc, like
            ' dgvComposers above. The two grid names keep the saved widths of the two grids apart.
            AddDatagridPropertiesRecord("dgvSelectArtist", 1, "", "SortName", "Normal", "", "", "MiddleLeft", "Sort Name", 300, True, True, True, "Sortname asc", False, False, False, 1, "", 300, True)

            ' Column 1 is added before column 0 here and in dgvSelectionGridName. The restore pass
            ' matches on names, so the insertion order does not affect it.
            AddDatagridPropertiesRecord("dgvSelectedArtists", 1, "", "Name", "Normal", "", "", "MiddleLeft", "Name", 185, True, True, False, "", False, False, False, 1, "", 185, True)
            AddDatagridPropertiesRecord("dgvSelectedArtists", 0, "", "ID", "Normal", "", "", "MiddleLeft", "ID", 0, False, True, False, "", False, False, False, 0, "", 0, False)

            AddDatagridPropertiesRecord("dgvSelectionGridName", 1, "", "Name", "Normal", "", "", "MiddleLeft", "Name", 300, True, True, True, "Name asc", False, False, False, 1, "", 300, True)
            AddDatagridPropertiesRecord("dgvSelectionGridName", 0, "", "ID", "Normal", "", "", "MiddleLeft", "ID", 0, False, True, False, "", False, False, False, 0, "", 0, False)

            AddDatagridPropertiesRecord("dgvSelectionGridSort_Name", 0, "", "ID", "Normal", "", "", "MiddleLeft", "ID", 0, False, True, False, "", False, False, False, 0, "", 0, False)
            AddDatagridPropertiesRecord("dgvSelectionGridSort_Name", 1, "", "Sort_Name", "Normal", "", "", "MiddleLeft", "Sort Name", 300, True, True, True, "Sort_name asc", False, False, False, 1, "", 300, True)


            AddDatagridPropertiesRecord("dgvMergeDataName", 0, "", "ID", "Normal", "", "", "MiddleLeft", "ID", 0, False, True, False, "", False, False, False, 0, "", 0, False)
            ' The merge grids give their one visible column a width of 368, wider than the 300
            ' used by the single-column selection grids.
            AddDatagridPropertiesRecord("dgvMergeDataName", 1, "", "Name", "Normal", "", "", "MiddleLeft", "Name", 368, True, True, True, "Name asc", True, False, False, 1, "", 368, True)

            AddDatagridPropertiesRecord("dgvMergeDataSort_Name", 0, "", "ID", "Normal", "", "", "MiddleLeft", "ID", 0, False, True, False, "", False, False, False, 0, "", 0, False)
            AddDatagridPropertiesRecord("dgvMergeDataSort_Name", 1, "", "Sort_Name", "Normal", "", "", "MiddleLeft", "Sort Name", 368, True, True, True, "Sort_name asc", True, False, False, 1, "", 368, True)

            'v1.3.9.0 - added this table
            AddDatagridPropertiesRecord("dgvMergeDataSong", 0, "", "ID", "Normal", "", "", "MiddleLeft", "ID", 0, False, True, False, "", False, False, False, 0, "", 0, False)
            ' dgvMergeDataSong and dgvSelectSong below list the same five columns with the same
            ' sort texts. Only the widths differ, 184 here against 278 and 250 there, and the grid
            ' name keeps each grid's saved widths apart.
            AddDatagridPropertiesRecord("dgvMergeDataSong", 1, "", "SortName", "Normal", "", "", "MiddleLeft", "Sort Name", 184, True, True, True, "Sortname asc,ComposerDisplayName asc", True, False, True, 1, "", 184, True)
            AddDatagridPropertiesRecord("dgvMergeDataSong", 2, "", "ComposerName", "Normal", "", "", "MiddleLeft", "Composer Name", 184, True, True, True, "ComposerName asc, Sortname asc", True, True, True, 2, "", 184, True)
            AddDatagridPropertiesRecord("dgvMergeDataSong", 3, "", "ComposerSortName", "Normal", "", "", "MiddleLeft", "Composer Sort Name", 184, False, True, True, "ComposerSortName asc, Sortname asc", True, True, True, 3, "", 184, False)
            AddDatagridPropertiesRecord("dgvMergeDataSong", 4, "", "ComposerDisplayName", "Normal", "", "", "MiddleLeft", "Composer Display Name", 184, False, True, True, "ComposerDisplayName asc, Sortname asc", True, True, True, 4, "", 184, False)

            AddDatagridPropertiesRecord("dgvSelectedComposers", 0, "", "ID", "Normal", "", "", "MiddleLeft", "ID", 0, False, True, False, "", False, False, False, 0, "", 0, False)
            ' dgvSelectedComposers and dgvSelectedComposersHeading follow the artist pair above:
            ' an ID row with SortName, and a Role row with SortName. The SortName columns are 150
            ' wide, and none of the four rows carries sort text.
            AddDatagridPropertiesRecord("dgvSelectedComposers", 1, "", "SortName", "Normal", "", "", "MiddleLeft", "Sort Name", 150, True, True, False, "", False, False, False, 1, "", 150, True)

            AddDatagridPropertiesRecord("dgvSelectedComposersHeading", 0, "", "ComposerRole", "Normal", "", "", "MiddleLeft", "Role", 99, True, True, False, "", False, False, False, 0, "", 99, True)
            AddDatagridPropertiesRecord("dgvSelectedComposersHeading", 1, "", "SortName", "Normal", "", "", "MiddleLeft", "Sort Name", 150, True, True, False, "", False, False, False, 1, "", 150, True)

            AddDatagridPropertiesRecord("dgvSelectSong", 0, "", "ID", "Normal", "", "", "MiddleLeft", "ID", 0, False, True, False, "", False, False, False, 0, "", 0, False)
            AddDatagridPropertiesRecord("dgvSelectSong", 1, "", "SortName", "Normal", "", "", "MiddleLeft", "Sort Name", 278, True, True, True, "Sortname asc,ComposerDisplayName asc", True, False, True, 1, "", 278, True)
            AddDatagridPropertiesRecord("dgvSelectSong", 2, "", "ComposerName", "Normal", "", "", "MiddleLeft", "Composer Name", 250, True, True, True, "ComposerName asc, Sortname asc", True, True, True, 2, "", 250, True)
            AddDatagridPropertiesRecord("dgvSelectSong", 3, "", "ComposerSortName", "Normal", "", "", "MiddleLeft", "Composer Sort Name", 250, False, True, True, "ComposerSortName asc, Sortname asc", True, True, True, 3, "", 250, False)
            AddDatagridPropertiesRecord("dgvSelectSong", 4, "", "ComposerDisplayName", "Normal", "", "", "MiddleLeft", "Composer Display Name", 250, False, True, True, "ComposerDisplayName asc, Sortname asc", True, True, True, 4, "", 250, False)

            AddDatagridPropertiesRecord("dgvTracks", 0, "", "ID", "Normal", "", "", "MiddleLeft", "ID", 0, False, True, False, "", False, False, False, 0, "", 0, False)
            ' Every dgvTracks row has an empty sort text and False in the sortable position. Its
            ' Name width of 410 is the largest width passed anywhere in this method.
            AddDatagridPropertiesRecord("dgvTracks", 1, "", "TrackNoSubNo", "Normal", "", "", "MiddleLeft", "Track Number", 40, True, True, False, "", True, False, True, 1, "", 40, True)
            AddDatagridPropertiesRecord("dgvTracks", 2, "", "Name", "MultiTrack", "TrackSubNo", "", "MiddleLeft", "Name", 410, True, True, False, "", True, False, True, 2, "", 410, True)
            AddDatagridPropertiesRecord("dgvTracks", 3, "", "FormattedLength", "Time", "", "", "MiddleCentre", "Length", 45, True, True, False, "", True, True, True, 3, "", 45, True)
            AddDatagridPropertiesRecord("dgvTracks", 4, "", "BonusTrack", "Tick", "", "", "MiddleCentre", "Bonus", 35, True, True, False, "", True, True, True, 4, "", 35, True)
            AddDatagridPropertiesRecord("dgvTracks", 5, "", "Hidden", "Tick", "", "", "MiddleCentre", "Hidden", 35, True, True, False, "", True, True, True, 5, "", 35, True)
            AddDatagridPropertiesRecord("dgvTracks", 6, "", "Instrumental", "Tick", "", "", "MiddleCentre", "Instrumental", 35, True, True, False, "", True, True, True, 6, "", 35, True)
            AddDatagridPropertiesRecord("dgvTracks", 7, "", "Live", "Tick", "", "", "MiddleCentre", "Live", 35, True, True, False, "", True, True, True, 7, "", 35, True)
            AddDatagridPropertiesRecord("dgvTracks", 8, "", "Mono", "Tick", "", "", "MiddleCentre", "Mono", 35, True, True, False, "", True, True, True, 8, "", 35, True)
            AddDatagridPropertiesRecord("dgvTracks", 9, "", "Extended", "Tick", "", "", "MiddleCentre", "Extended", 35, True, True, False, "", True, True, True, 9, "", 35, True)
            AddDatagridPropertiesRecord("dgvTracks", 10, "", "Remastered", "Tick", "", "", "MiddleCentre", "Re-mastered", 35, True, True, False, "", True, True, True, 10, "", 35, True)
            AddDatagridPropertiesRecord("dgvTracks", 11, "", "Remix", "Tick", "", "", "MiddleCentre", "Remix", 35, True, True, False, "", True, True, True, 11, "", 35, True)
            AddDatagridPropertiesRecord("dgvTracks", 12, "", "Single", "Tick", "", "", "MiddleCentre", "Single", 35, True, True, False, "", True, True, True, 12, "", 35, True)
            AddDatagridPropertiesRecord("dgvTracks", 13, "", "Acoustic", "Tick", "", "", "MiddleCentre", "Acoustic", 35, True, True, False, "", True, True, True, 13, "", 35, True)
            AddDatagridPropertiesRecord("dgvTracks", 14, "", "Demo", "Tick", "", "", "MiddleCentre", "Demo", 35, True, True, False, "", True, True, True, 14, "", 35, True)
            AddDatagridPropertiesRecord("dgvTracks", 15, "", "Video", "Tick", "", "", "MiddleCentre", "Video", 35, True, True, False, "", True, True, True, 15, "", 35, True)
            ' Sequence is shipped with width 0 and False in the visible position, as the ID row
            ' that opens the grid is.
            AddDatagridPropertiesRecord("dgvTracks", 16, "", "Sequence", "Normal", "", "", "MiddleLeft", "Sequence", 0, False, True, False, "", False, False, False, 16, "", 0, False)

            AddDatagridPropertiesRecord("dgvWishlist", 0, "", "ID", "Normal", "", "", "MiddleLeft", "Id", 0, False, True, False, "", False, False, False, 0, "", 0, False)
            ' ArtistRecordName is the visible artist column of dgvWishlist and sorts on itself,
            ' then ArtistSortName. The ArtistSortName row below, shipped hidden, gives the same
            ' data a sort of its own.
            AddDatagridPropertiesRecord("dgvWishlist", 1, "", "ArtistRecordName", "Artist", "", "ID", "MiddleLeft", "Artist Name", 220, True, True, True, "ArtistRecordName asc, ArtistSortName, ReleaseYear, AlbumName", True, True, True, 1, "", 220, True)
            AddDatagridPropertiesRecord("dgvWishlist", 2, "", "ReleaseYear", "Normal", "", "", "MiddleLeft", "Year", 50, True, True, True, "ReleaseYear asc, ArtistSortName, AlbumName", True, True, True, 2, "", 50, True)
            AddDatagridPropertiesRecord("dgvWishlist", 3, "", "AlbumName", "Normal", "", "", "MiddleLeft", "Name", 190, True, True, True, "AlbumName asc, ArtistSortName, ReleaseYear", True, False, True, 3, "", 190, True)
            ''added this as a sort field only, can then sort primarily by artist name and secondarily by sort name
            AddDatagridPropertiesRecord("dgvWishlist", 4, "", "ArtistSortName", "Artist", "", "ID", "MiddleLeft", "Artist Sort Name", 190, False, True, True, "ArtistSortName asc, ReleaseYear, AlbumName", True, True, True, 4, "", 190, False)
            AddDatagridPropertiesRecord("dgvWishlist", 5, "", "Compilation", "Tick", "", "", "MiddleCentre", "Compilation", 35, True, True, True, "Compilation asc,ArtistSortName, ReleaseYear, AlbumName", True, True, True, 5, "", 35, True)
            AddDatagridPropertiesRecord("dgvWishlist", 6, "", "Live", "Tick", "", "", "MiddleCentre", "Live", 35, True, True, True, "Live asc, ArtistSortName, ReleaseYear, AlbumName", True, True, True, 6, "", 35, True)
            AddDatagridPropertiesRecord("dgvWishlist", 7, "", "Format", "Normal", "", "", "MiddleLeft", "Format", 60, True, True, True, "Format asc, ArtistSortName, ReleaseYear, AlbumName", True, True, True, 7, "", 60, True)
            ' As in dgvDiscographyGrouping, the Notes sort text does not begin with its own
            ' column. It orders by ArtistSortName, ReleaseYear and AlbumName.
            AddDatagridPropertiesRecord("dgvWishlist", 8, "", "Notes", "RichText", "", "", "MiddleLeft", "Notes", 150, True, True, True, "ArtistSortName, ReleaseYear, AlbumName", True, True, True, 8, "", 150, True)

            'v1.3.2.0
            AddDatagridPropertiesRecord("dgvImportImagesArtists", 0, "", "ArtistID", "Normal", "", "", "MiddleLeft", "ID", 0, False, True, False, "", False, False, False, 0, "", 0, False)
            AddDatagridPropertiesRecord("dgvImportImagesArtists", 1, "", "ArtistName", "Normal", "", "", "MiddleLeft", "Name", 184, True, True, False, False, False, False, False, 1, "", 184, True)

            AddDatagridPropertiesRecord("dgvSelectCatalogueAlbum", 0, "", "ID", "Normal", "", "", "MiddleLeft", "Id", 0, False, True, False, "", False, False, False, 0, "", 0, False)
            ' dgvSelectCatalogueAlbum gives Name and ArtistName the same width, 269. Each sort
            ' text starts with its own column, then works through the other three.
            AddDatagridPropertiesRecord("dgvSelectCatalogueAlbum", 1, "", "Name", "Normal", "", "", "MiddleLeft", "Name", 269, True, True, True, "Name asc, ArtistName,ReleaseYear, Genre", True, False, False, 1, "", 269, True)
            AddDatagridPropertiesRecord("dgvSelectCatalogueAlbum", 2, "", "ArtistName", "Normal", "", "", "MiddleLeft", "Artist(s)", 269, True, True, True, "ArtistName asc, Name,ReleaseYear, Genre", True, True, True, 2, "", 269, True)
            AddDatagridPropertiesRecord("dgvSelectCatalogueAlbum", 3, "", "ReleaseYear", "Normal", "", "", "MiddleLeft", "Year", 50, True, True, True, "ReleaseYear asc, Name, ArtistName, Genre", True, True, True, 3, "", 50, True)
            AddDatagridPropertiesRecord("dgvSelectCatalogueAlbum", 4, "", "Genre", "Normal", "", "", "MiddleLeft", "Genre", 130, True, True, True, "Genre asc, Name, ArtistName, ReleaseYear", True, True, True, 4, "", 130, True)

            'added in v1.2.9.0
            AddDatagridPropertiesRecord("dgvMaintainCatalogueAlbum", 0, "", "TrackID", "Normal", "", "", "MiddleLeft", "ID", 0, False, True, False, "", False, False, False, 0, "", 0, False)
            ' No dgvMaintainCatalogueAlbum row carries sort text, and each passes False in the
            ' sortable position.
            AddDatagridPropertiesRecord("dgvMaintainCatalogueAlbum", 1, "", "TrackNo", "Normal", "", "", "MiddleLeft", "Track Number", 45, True, True, False, "", True, False, False, 1, "", 45, True)
            AddDatagridPropertiesRecord("dgvMaintainCatalogueAlbum", 2, "", "Name", "Normal", "", "", "MiddleLeft", "Name", 210, True, True, False, "", True, False, False, 2, "", 210, True)
            AddDatagridPropertiesRecord("dgvMaintainCatalogueAlbum", 3, "", "SongName", "Normal", "", "", "MiddleLeft", "Song Name", 210, True, True, False, "", True, False, False, 3, "", 210, True)
            AddDatagridPropertiesRecord("dgvMaintainCatalogueAlbum", 4, "", "Artist", "Normal", "", "", "MiddleLeft", "Artist(s)", 210, True, True, False, "", True, False, False, 4, "", 210, True)
            AddDatagridPropertiesRecord("dgvMaintainCatalogueAlbum", 5, "", "Composer", "Normal", "", "", "MiddleLeft", "Composer(s)", 210, True, True, False, "", True, False, False, 5, "", 210, True)
            AddDatagridPropertiesRecord("dgvMaintainCatalogueAlbum", 6, "", "Length", "Time", "", "", "MiddleCentre", "Length", 45, True, True, False, "", True, True, True, 6, "", 45, True)
            ' MediaDirectory and MediaFileName close the grid with width 0 and False in the
            ' visible position.
            AddDatagridPropertiesRecord("dgvMaintainCatalogueAlbum", 7, "", "MediaDirectory", "Normal", "", "", "MiddleLeft", "Media Directory", 0, False, True, False, "", False, False, False, 7, "", 0, False)
            AddDatagridPropertiesRecord("dgvMaintainCatalogueAlbum", 8, "", "MediaFileName", "Normal", "", "", "MiddleLeft", "Media FileName", 0, False, True, False, "", False, False, False, 8, "", 0, False)

            AddDatagridPropertiesRecord("dgvAlbumSummary", 0, "", "ID", "Normal", "", "", "MiddleLeft", "ID", 0, False, True, False, "", False, False, False, 0, "", 0, False)
            ' dgvAlbumSummary runs from 0 to 19. From Bonus onward every tick column is shipped
            ' with False in the visible position, so on an existing table it is the restore pass
            ' that carries a user's choice to show one of them.
            AddDatagridPropertiesRecord("dgvAlbumSummary", 1, "", "TrackNoSubNo", "Normal", "", "", "MiddleLeft", "Track No", 45, True, True, False, "", True, False, True, 1, "", 45, True)
            AddDatagridPropertiesRecord("dgvAlbumSummary", 2, "", "Name", "MultiTrack", "TrackSubNo", "", "MiddleLeft", "Name", 210, True, True, False, "", True, False, True, 2, "", 210, True)
            AddDatagridPropertiesRecord("dgvAlbumSummary", 3, "", "SongName", "Normal", "", "", "MiddleLeft", "Song Name", 210, True, True, False, "", True, True, True, 3, "", 210, True)
            AddDatagridPropertiesRecord("dgvAlbumSummary", 4, "", "ArtistName", "Normal", "", "", "MiddleLeft", "Artist(s)", 210, True, True, False, "", True, True, True, 4, "", 210, True)
            ' This row carries 226 and 210, where the rows around it repeat one width twice.
            AddDatagridPropertiesRecord("dgvAlbumSummary", 5, "", "ComposerName", "Normal", "", "", "MiddleLeft", "Composer(s)", 226, True, True, False, "", True, True, True, 5, "", 210, True)
            AddDatagridPropertiesRecord("dgvAlbumSummary", 6, "", "FormattedLength", "Time", "", "", "MiddleCentre", "Length", 45, True, True, False, "", True, True, True, 6, "", 45, True)

            'v1.3.0.0
            AddDatagridPropertiesRecord("dgvAlbumSummary", 7, "", "BonusTrack", "Tick", "", "", "MiddleCentre", "Bonus", 35, False, True, False, "", True, True, True, 7, "", 35, False)
            AddDatagridPropertiesRecord("dgvAlbumSummary", 8, "", "Hidden", "Tick", "", "", "MiddleCentre", "Hidden", 35, False, True, False, "", True, True, True, 8, "", 35, False)
            'v1.3.2.0
            AddDatagridPropertiesRecord("dgvAlbumSummary", 9, "", "Instrumental", "Tick", "", "", "MiddleCentre", "Instrumental", 35, False, True, False, "", True, True, True, 9, "", 35, False)
            'v1.3.6.0 - live, remix, mono, extended, remastered, single, acoustic, demo, music, video
            AddDatagridPropertiesRecord("dgvAlbumSummary", 10, "", "Live", "Tick", "", "", "MiddleCentre", "Live", 35, False, True, False, "", True, True, True, 10, "", 35, False)
            AddDatagridPropertiesRecord("dgvAlbumSummary", 11, "", "Mono", "Tick", "", "", "MiddleCentre", "Mono", 35, False, True, False, "", True, True, True, 11, "", 35, False)
            AddDatagridPropertiesRecord("dgvAlbumSummary", 12, "", "Extended", "Tick", "", "", "MiddleCentre", "Extended", 35, False, True, False, "", True, True, True, 12, "", 35, False)
            AddDatagridPropertiesRecord("dgvAlbumSummary", 13, "", "Remastered", "Tick", "", "", "MiddleCentre", "Remastered", 35, False, True, False, "", True, True, True, 13, "", 35, False)
            AddDatagridPropertiesRecord("dgvAlbumSummary", 14, "", "Remix", "Tick", "", "", "MiddleCentre", "Remix", 35, False, True, False, "", True, True, True, 14, "", 35, False)

            AddDatagridPropertiesRecord("dgvAlbumSummary", 15, "", "Single", "Tick", "", "", "MiddleCentre", "Single", 35, False, True, False, "", True, True, True, 15, "", 35, False)
            AddDatagridPropertiesRecord("dgvAlbumSummary", 16, "", "Acoustic", "Tick", "", "", "MiddleCentre", "Acoustic", 35, False, True, False, "", True, True, True, 16, "", 35, False)
            AddDatagridPropertiesRecord("dgvAlbumSummary", 17, "", "Demo", "Tick", "", "", "MiddleCentre", "Demo", 35, False, True, False, "", True, True, True, 17, "", 35, False)
            AddDatagridPropertiesRecord("dgvAlbumSummary", 18, "", "Video", "Tick", "", "", "MiddleCentre", "Video", 35, False, True, False, "", True, True, True, 18, "", 35, False)
            AddDatagridPropertiesRecord("dgvAlbumSummary", 19, "", "Music", "Tick", "", "", "MiddleCentre", "Music", 35, False, True, False, "", True, True, True, 19, "", 35, False)

            AddDatagridPropertiesRecord("dgvExportAlbum", 0, "", "ID", "Normal", "", "", "MiddleLeft", "Id", 0, False, True, False, "", False, False, False, 0, "", 0, False)
            ' dgvExportAlbum repeats the columns, widths and sort texts of dgvSelectAlbum,
            ' including the shared column number 5 on the two artist rows. Its own grid name keeps
            ' its saved settings separate from that grid.
            AddDatagridPropertiesRecord("dgvExportAlbum", 1, "", "PictureThumbnail", "Image", "Picture", "", "MiddleCentre", "Cover", 51, False, True, False, "", True, True, True, 1, "", 51, False)
            AddDatagridPropertiesRecord("dgvExportAlbum", 2, "", "ReleaseYear", "Normal", "", "", "MiddleLeft", "Release Year", 50, True, True, True, "ReleaseYear asc, RereleaseYear, Name", True, True, True, 2, "", 50, True)
            AddDatagridPropertiesRecord("dgvExportAlbum", 3, "", "ReReleaseYear", "Normal", "", "", "MiddleLeft", "Re-release Year", 50, True, True, True, "RereleaseYear asc, ReleaseYear, Name", True, True, True, 3, "", 50, True)
            AddDatagridPropertiesRecord("dgvExportAlbum", 4, "", "Name", "Normal", "", "", "MiddleLeft", "Name", 228, True, True, True, "Name asc, ReleaseYear, RereleaseYear", True, False, True, 4, "", 228, True)
            AddDatagridPropertiesRecord("dgvExportAlbum", 5, "", "ArtistName", "Artist", "", "", "MiddleLeft", "Artist Name", 230, True, True, True, "ArtistSortName asc,name asc, ReleaseYear, RereleaseYear", True, True, True, 5, "", 230, True)
            ' The two artist columns are paired as in dgvSelectAlbum. From here the two numbers in
            ' each row differ by one until the Live row, where both are 16 again.
            AddDatagridPropertiesRecord("dgvExportAlbum", 5, "", "ArtistSortName", "Artist", "", "", "MiddleLeft", "Artist Sort Name", 230, False, True, True, "ArtistSortName asc,name asc, ReleaseYear, RereleaseYear", True, True, True, 6, "", 230, False)
            AddDatagridPropertiesRecord("dgvExportAlbum", 6, "", "Country", "Normal", "", "", "MiddleLeft", "Country Manufacture", 200, False, True, True, "Country asc, ReleaseYear, RereleaseYear, Name", True, True, True, 7, "", 200, False)
            AddDatagridPropertiesRecord("dgvExportAlbum", 7, "", "Media", "Normal", "", "", "MiddleLeft", "Media", 90, True, True, True, "Media asc, ReleaseYear, RereleaseYear, Name", True, True, True, 8, "", 90, True)
            AddDatagridPropertiesRecord("dgvExportAlbum", 8, "", "Packaging", "Normal", "", "", "MiddleLeft", "Packaging", 80, False, True, True, "Packaging asc, ReleaseYear, RereleaseYear, Name", True, True, True, 9, "", 80, False)
            AddDatagridPropertiesRecord("dgvExportAlbum", 9, "", "Genre", "Normal", "", "", "MiddleLeft", "Genre", 80, False, True, True, "Genre asc, ReleaseYear, RereleaseYear, Name", True, True, True, 10, "", 80, False)
            AddDatagridPropertiesRecord("dgvExportAlbum", 10, "", "LabelCatalogue", "Normal", "", "", "MiddleLeft", "Record Label", 100, False, True, True, "RecordLabel asc, ReleaseYear, RereleaseYear, Name", True, True, True, 11, "", 100, False)
            AddDatagridPropertiesRecord("dgvExportAlbum", 11, "", "Barcode", "Normal", "", "", "MiddleLeft", "Barcode", 79, False, True, True, "Barcode asc, ReleaseYear, RereleaseYear, Name", True, True, True, 12, "", 79, False)

            AddDatagridPropertiesRecord("dgvExportAlbum", 12, "", "Merchant", "Normal", "", "", "MiddleLeft", "Merchant", 80, False, True, True, "Merchant asc, PurchaseYear, PurchaseMonth, PurchaseDay, PurchasePrice, ReleaseYear, RereleaseYear, Name", True, True, True, 13, "", 80, False)
            AddDatagridPropertiesRecord("dgvExportAlbum", 13, "", "PurchaseDate", "Normal", "", "", "MiddleLeft", "Purchase Date", 65, False, True, True, "PurchaseYear asc, PurchaseMonth asc, PurchaseDay asc, Merchant, PurchasePrice, ReleaseYear, RereleaseYear, Name", True, True, True, 14, "", 65, False)
            AddDatagridPropertiesRecord("dgvExportAlbum", 14, "", "PurchasePrice", "Price", "", "", "MiddleCentre", "Purchase Price", 42, False, True, True, "PurchasePrice asc, Merchant, PurchaseYear, PurchaseMonth, PurchaseDay, ReleaseYear, RereleaseYear, Name", True, True, True, 15, "", 42, False)
            AddDatagridPropertiesRecord("dgvExportAlbum", 15, "", "CurrentValue", "Price", "", "", "MiddleCentre", "Current Value", 42, False, True, True, "CurrentValue asc, PurchasePrice asc, Merchant, PurchaseYear, PurchaseMonth, PurchaseDay, ReleaseYear, RereleaseYear, Name", True, True, True, 16, "", 42, False)

            AddDatagridPropertiesRecord("dgvExportAlbum", 16, "", "Live", "Tick", "", "", "MiddleCentre", "Live", 35, True, True, True, "Live asc, ReleaseYear, RereleaseYear, Name", True, True, True, 16, "", 35, True)
            AddDatagridPropertiesRecord("dgvExportAlbum", 17, "", "Rating", "Rating", "", "", "MiddleLeft", "Rating", 80, False, True, True, "Rating asc, ReleaseYear, RereleaseYear, Name", True, True, True, 17, "", 80, False)
            AddDatagridPropertiesRecord("dgvExportAlbum", 18, "", "Mono", "Tick", "", "", "MiddleCentre", "Mono", 35, True, True, True, "Mono asc, ReleaseYear, RereleaseYear, Name", True, True, True, 18, "", 35, True)
            AddDatagridPropertiesRecord("dgvExportAlbum", 19, "", "Remastered", "Tick", "", "", "MiddleCentre", "Re-mastered", 35, False, True, True, "Remastered asc, ReleaseYear, RereleaseYear, Name", True, True, True, 19, "", 35, False)
            AddDatagridPropertiesRecord("dgvExportAlbum", 20, "", "Soundtrack", "Tick", "", "", "MiddleCentre", "Soundtrack", 35, False, True, True, "Soundtrack asc,ReleaseYear, RereleaseYear, Name", True, True, True, 20, "", 35, False)


            AddDatagridPropertiesRecord("dgvExportAlbum", 21, "", "Enhanced", "Tick", "", "", "MiddleCentre", "Enhanced", 35, False, True, True, "Enhanced asc, ReleaseYear, RereleaseYear, Name", True, True, True, 21, "", 35, False)

            AddDatagridPropertiesRecord("dgvExportAlbum", 22, "", "Expanded", "Tick", "", "", "MiddleCentre", "Expanded", 35, False, True, True, "Expanded asc, ReleaseYear, RereleaseYear, Name", True, True, True, 22, "", 35, False)
            AddDatagridPropertiesRecord("dgvExportAlbum", 23, "", "Bootleg", "Tick", "", "", "MiddleCentre", "Bootleg", 35, False, True, True, "Bootleg asc, ReleaseYear, RereleaseYear, Name", True, True, True, 23, "", 35, False)
            AddDatagridPropertiesRecord("dgvExportAlbum", 24, "", "Compilation", "Tick", "", "", "MiddleCentre", "Compilation", 35, False, True, True, "Compilation asc, ReleaseYear, RereleaseYear, Name", True, True, True, 24, "", 35, False)

            ' The insert recordset is closed and the table is reopened. The restore pass then
            ' filters over a fresh set holding every shipped row.
            CloseRecordSet(rsDataGridProperties)

            ' Runs only when an old table was read. On a first creation every shipped value is
            ' kept as written.
            If RecordsCaught Then

                'update dgvproperties records from rsdatagridproperties
                SelectAllRecords(rsDataGridProperties, TableName)
                NumberOfDataGrids = 0

                ' Walks every saved row. The upper bound is the record count less one, so 150
                ' saved rows give 0 to 149.
                For NumberOfDataGrids = 0 To UBound(datagridproperties, 1)

                    ' Each saved row is matched to a shipped row by grid name and column name, and
                    ' only where the shipped row allows customisation. Both names are
                    ' single-quoted inside the ADO Filter text, so each is passed through
                    ' FormatApostrophe first. Setting Filter replaces the previous filter rather
                    ' than adding to it, so every saved row is searched for across all shipped
                    ' rows.
                    rsDataGridProperties.Filter = "DataGridName = '" & FormatApostrophe(datagridproperties(NumberOfDataGrids, 4).ToString) & "' and ColumnName = '" & FormatApostrophe(datagridproperties(NumberOfDataGrids, 5)) & "' and AllowCustomisation = True"

                    'primary key
                    If rsDataGridProperties.RecordCount = 1 Then
                        ' Only column order, width, visibility and PopulateColumn are carried
                        ' over. Header text, alignment, sort text and every Default field keep the
                        ' shipped values. This is how shipped changes, such as the alignment of
                        ' name columns, still reach users who customised a grid.
                        rsDataGridProperties("ColumnNumber").Value = datagridproperties(NumberOfDataGrids, 0)
                        ' After the filter leaves exactly one record, that record is current, so
                        ' these assignments edit it. A filter that matched two shipped rows with
                        ' the same grid and column name would fail the count test, and neither row
                        ' would be updated. ColumnNumber is a small integer, so a saved value must
                        ' fit within 32,767.
                        rsDataGridProperties("ColumnWidth").Value = datagridproperties(NumberOfDataGrids, 1)
                        ' ColumnWidth is a 4-byte integer, so a saved "300" goes back as 300. The
                        ' default width written from the shipped row is not touched, which is how
                        ' the two can differ after this step.
                        rsDataGridProperties("Visible").Value = datagridproperties(NumberOfDataGrids, 2)
                        ' Visible and PopulateColumn take the saved "True" or "False". A shipped
                        ' row that no saved row matches, such as a column the old table never
                        ' held, keeps every value it was given when it was added above.
                        rsDataGridProperties("PopulateColumn").Value = datagridproperties(NumberOfDataGrids, 3)
                        ' Commits the one filtered record before the filter moves on to the next
                        ' saved row.
                        rsDataGridProperties.Update()
                    End If

                Next

                ' Closes the restore recordset once every saved row has been tried.
                CloseRecordSet(rsDataGridProperties)

            End If

        Catch ex As Exception
            ' Failures outside the inner Try end the step here. That covers building the field
            ' list, creating and filling the new table, and the restore pass. The inner Catch
            ' covers only the read and delete of the old table.
            CreateDatabaseErrorProcessing()
        End Try

    End Sub

#End Region

End Module
