' Builds the database schema through ADOX, one routine per table, plus one routine that creates
' the saved queries. Each table routine works on the module-level TableFields array: it resizes
' the array to exactly that table's column count, tries to delete any table of the same name, then
' fills one array slot per column through AddRowToTableFieldsArray and passes the array to
' CreateTable. Because every table routine reuses the same array, each one must finish before the
' next resizes it, so the routines cannot run side by side. The lookup tables ArtistRole,
' ComposerRole and ColourScheme are also seeded with starting rows through a module-level
' recordset that is opened after creation and closed afterwards.
Partial Module modMaintainDatabaseVersion

#Region "Global Variables"

#End Region
#Region "Add Queries"
    ''' <summary>
    ''' Creates every saved query by calling one builder per query against the same catalog, in the
    ''' fixed order shown and grouped by how the queries are used. All the calls sit inside one Try,
    ''' so an exception from any builder skips every builder after it and control goes straight to
    ''' CreateDatabaseErrorProcessing. Anything the earlier builders appended before the failure is
    ''' not rolled back here.
    ''' </summary>
    Private Sub AddQueries(catQuataBexDatabase As ADOX.Catalog)
        Try
            '************************************************************
            'TREEVIEW QUERIES
            AddTreeviewAdditionalComposerTrackQuery(catQuataBexDatabase)
            ' The treeview builders are independent calls with no values passed between them.
            ' Their order only decides which queries already exist when a later builder runs.
            AddTreeviewAlbumTrackQuery(catQuataBexDatabase)
            AddTreeviewArtistTypeArtistQuery(catQuataBexDatabase)
            AddTreeviewArtistAlbumQuery(catQuataBexDatabase)
            AddTreeviewArtistMediaAlbumQuery(catQuataBexDatabase)
            AddTreeviewArtistSongQuery(catQuataBexDatabase)
            AddTreeviewArtistSongNoLyricsQuery(catQuataBexDatabase)
            AddTreeviewComposerSongQuery(catQuataBexDatabase)
            AddTreeviewComposerSongNoLyricsQuery(catQuataBexDatabase)
            AddTreeviewCountryArtistQuery(catQuataBexDatabase)
            AddTreeviewDiscographyArtistQuery(catQuataBexDatabase)
            AddTreeviewGenreAlbumQuery(catQuataBexDatabase)
            AddTreeviewMaintainDiscQuery(catQuataBexDatabase)
            AddTreeviewMediaAlbumQuery(catQuataBexDatabase)
            AddTreeviewMerchantAlbumQuery(catQuataBexDatabase)
            AddTreeviewMerchantYearAlbumQuery(catQuataBexDatabase)
            AddTreeviewPackagingAlbumQuery(catQuataBexDatabase)
            AddTreeviewPurchaseYearAlbumQuery(catQuataBexDatabase)
            AddTreeviewRatingAlbumQuery(catQuataBexDatabase)
            AddTreeviewRecordLabelAlbumQuery(catQuataBexDatabase)
            AddTreeviewReleaseYearAlbumQuery(catQuataBexDatabase)
            AddTreeviewSongAlbumQuery(catQuataBexDatabase)

            'LOOKUP QUERIES
            AddAlbumWithLookupDataSeq1Query(catQuataBexDatabase)
            ' The three numbered sequence builders run before AddAlbumWithLookupDataQuery, and the
            ' media type summary runs before the album summary. Moving a call changes which of
            ' these queries exist when the next builder runs.
            AddAlbumWithLookupDataSeq2Query(catQuataBexDatabase)
            AddAlbumWithLookupDataSeq3Query(catQuataBexDatabase)
            AddAlbumWithLookupDataQuery(catQuataBexDatabase)
            AddMediaTypeAlbumSummaryQuery(catQuataBexDatabase)
            AddAlbumSummaryQuery(catQuataBexDatabase)

            AddDiscographyWithLookupDataQuery(catQuataBexDatabase)

            'EXPORT QUERIES
            AddExportArtistQuery(catQuataBexDatabase)
            ' Each export builder creates one query per entity, and they run in alphabetical order
            ' of entity.
            AddExportArtistRoleQuery(catQuataBexDatabase)
            AddExportArtistTypeQuery(catQuataBexDatabase)
            AddExportComposerQuery(catQuataBexDatabase)
            AddExportComposerRoleQuery(catQuataBexDatabase)
            AddExportCountryQuery(catQuataBexDatabase)
            AddExportGenreQuery(catQuataBexDatabase)
            AddExportMediaQuery(catQuataBexDatabase)
            AddExportMediaTypeQuery(catQuataBexDatabase)
            AddExportMerchantQuery(catQuataBexDatabase)
            AddExportPackagingQuery(catQuataBexDatabase)
            AddExportRecordLabelQuery(catQuataBexDatabase)
            AddExportSongQuery(catQuataBexDatabase)

            AddTrackWithLookupDataQuery(catQuataBexDatabase)

            AddTrackWithMediaDataQuery(catQuataBexDatabase)

            ' The numbered song composer builders run in ascending order, ahead of the song
            ' validation and song lookup builders.
            AddSongComposerSeq01Query(catQuataBexDatabase)
            AddSongComposerSeq02Query(catQuataBexDatabase)
            AddSongComposerSeq03Query(catQuataBexDatabase)

            AddSongSaveValidationQuery(catQuataBexDatabase)

            AddSongWithLookupDataQuery(catQuataBexDatabase)

            AddWishlistArtistDetailsQuery(catQuataBexDatabase)
            AddWishlistWithLookupDataQuery(catQuataBexDatabase)

            'REPORT QUERIES
            AddReportAlbumByArtistDetailedDetailed(catQuataBexDatabase)
            AddReportAlbumCover(catQuataBexDatabase)
            AddReportArtistByArtistType(catQuataBexDatabase)
            AddReportArtistMediaSummary(catQuataBexDatabase)
            AddReportMerchantMediaSummary(catQuataBexDatabase)
            AddReportPurchasesByMerchant(catQuataBexDatabase)
            AddReportCatalogueValueQuery(catQuataBexDatabase)

            'UPGRADE QUERIES
            AddRedundantDataQuery(catQuataBexDatabase)

            'SELECTION LISTS QUERIES
            AddSelectionListAlbumQuery(catQuataBexDatabase)
            ' The selection list builders are mostly alphabetical. DiscographyGroup comes after
            ' Genre rather than before it.
            AddSelectionListArtistQuery(catQuataBexDatabase)
            AddSelectionListArtistRoleQuery(catQuataBexDatabase)
            AddSelectionListArtistTypeQuery(catQuataBexDatabase)
            AddSelectionListColourSchemeQuery(catQuataBexDatabase)
            AddSelectionListComposerQuery(catQuataBexDatabase)
            AddSelectionListComposerRoleQuery(catQuataBexDatabase)
            AddSelectionListCountryQuery(catQuataBexDatabase)
            AddSelectionListGenreQuery(catQuataBexDatabase)
            AddSelectionListDiscographyGroupQuery(catQuataBexDatabase)
            AddSelectionListFormatQuery(catQuataBexDatabase)
            AddSelectionListMediaQuery(catQuataBexDatabase)
            AddSelectionListMediaTypeQuery(catQuataBexDatabase)
            AddSelectionListMerchantQuery(catQuataBexDatabase)
            AddSelectionListPackagingQuery(catQuataBexDatabase)
            AddSelectionListRecordLabelQuery(catQuataBexDatabase)
            AddSelectionListSongQuery(catQuataBexDatabase)

            ' This call sits outside the grouped sections, so it is the last step. An exception in
            ' any earlier call means it never runs.
            AddMainFormAlbumsWithSameSongQuery(catQuataBexDatabase)
        Catch ex As Exception
            ' The exception is caught but not passed to the handler, so the handler gets no detail
            ' of which builder failed. AddColourSchemeTable differs: it hands its exception to
            ' ErrorProcess.
            CreateDatabaseErrorProcessing()

        End Try

    End Sub
#End Region
#Region "Add Tables - Settings"

    ''' <summary>
    ''' Writes one column definition into TableFields at ArrayIndex, then advances the caller's
    ''' counter. Because ArrayIndex is passed ByRef, repeated calls with the same variable fill
    ''' slots 0, 1, 2 and so on without the caller tracking positions. For example, iRowIndex starts
    ''' at 0, the ID call writes slot 0 and leaves it at 1, and the Name call writes slot 1. The
    ''' counter is not checked against the array bound, so one call too many raises an
    ''' index-out-of-range exception.
    ''' </summary>
    Private Sub AddRowToTableFieldsArray(ByRef ArrayIndex As Integer, ColumnName As String, ColumnType As ADOX.DataTypeEnum, _
                                         FieldSize As Integer, PrimaryKey As Boolean, AutoIncrement As Boolean, Index As Boolean)
        'Assign Values to the record fields
        TableFields(ArrayIndex).ColumnName = ColumnName
        TableFields(ArrayIndex).ColumnType = ColumnType
        TableFields(ArrayIndex).FieldSize = FieldSize
        TableFields(ArrayIndex).PrimaryKey = PrimaryKey
        TableFields(ArrayIndex).AutoIncrement = AutoIncrement
        TableFields(ArrayIndex).Index = Index

        'Increment the array index by one.
        ArrayIndex = ArrayIndex + 1

    End Sub
    ''' <summary>
    ''' Rebuilds the Album table with 28 columns: an auto-numbered key, foreign keys to six lookup
    ''' tables, text, memo, double and boolean columns, and a rating. No seed rows are added, so the
    ''' table is empty afterwards.
    ''' </summary>
    Private Sub AddAlbumTable(catQuataBexDatabase As ADOX.Catalog)
        Try
            Dim iRowIndex As Integer = 0
            Dim TableName As String = "Album"
            ' ReDim takes the upper bound, not the length, so 27 gives slots 0 to 27, which is 28
            ' slots for the 28 columns below. Adding or removing a column means changing this
            ' bound by the same amount. Too few slots throws, and too many leaves unfilled
            ' trailing slots in the array handed to CreateTable.
            ReDim TableFields(27)
            'Delete Table
            Try
                ' The empty Catch lets creation go ahead when the table does not exist yet, for
                ' example on a new database. It also hides any other failure from DeleteTable, and
                ' CreateTable then runs regardless.
                DeleteTable(catQuataBexDatabase, TableName)
            Catch
            End Try
            'Create Table structure
            'Write <Field> details to the TableFields() array.
            AddRowToTableFieldsArray(iRowIndex, "ID", ADOX.DataTypeEnum.adInteger, 4, True, True, False)
            AddRowToTableFieldsArray(iRowIndex, "Name", ADOX.DataTypeEnum.adVarWChar, 100, False, False, False)
            ' None of the six foreign key columns sets the Index flag, and this array carries no
            ' relationship information. Linking to the lookup tables is therefore not expressed in
            ' these definitions.
            AddRowToTableFieldsArray(iRowIndex, "FK_CountryID", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "Fk_GenreID", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "FK_MediaID", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "Fk_MerchantID", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "FK_PackagingID", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "FK_RecordLabelID", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
            ' Both year columns are stored as 4-character text, not numbers. A value such as
            ' "1975" fits, but sorting or comparing them works as string comparison.
            AddRowToTableFieldsArray(iRowIndex, "ReleaseYear", ADOX.DataTypeEnum.adVarWChar, 4, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "RereleaseYear", ADOX.DataTypeEnum.adVarWChar, 4, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "CatalogueNumber", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "Barcode", ADOX.DataTypeEnum.adVarWChar, 16, False, False, False)
            ' The memo columns use 536870910 as their size, the same figure for each. The four
            ' picture path and name columns use the same memo type, so they have no practical
            ' length limit, unlike the Name column at 100 characters.
            AddRowToTableFieldsArray(iRowIndex, "Notes", ADOX.DataTypeEnum.adLongVarWChar, 536870910, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "PictureThumbnailDirectory", ADOX.DataTypeEnum.adLongVarWChar, 536870910, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "PictureThumbnailFileName", ADOX.DataTypeEnum.adLongVarWChar, 536870910, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "PictureDirectory", ADOX.DataTypeEnum.adLongVarWChar, 536870910, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "PictureFileName", ADOX.DataTypeEnum.adLongVarWChar, 536870910, False, False, False)
            ' PurchasePrice is a double, while PurchaseDate is held as free text of up to 50
            ' characters, so no date validation happens at the column level.
            AddRowToTableFieldsArray(iRowIndex, "PurchasePrice", ADOX.DataTypeEnum.adDouble, 8, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "PurchaseDate", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
            ' The eight flag columns are all boolean with a size of 2.
            AddRowToTableFieldsArray(iRowIndex, "Live", ADOX.DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "Expanded", ADOX.DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "Remastered", ADOX.DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "Bootleg", ADOX.DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "Mono", ADOX.DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "Compilation", ADOX.DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "Enhanced", ADOX.DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "Soundtrack", ADOX.DataTypeEnum.adBoolean, 2, False, False, False)
            ' This row fills slot 27, the last one, leaving iRowIndex at 28, which equals the
            ' number of slots created by the ReDim above.
            AddRowToTableFieldsArray(iRowIndex, "Rating", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
            'Create table
            CreateTable(catQuataBexDatabase, TableFields, TableName)

        Catch ex As Exception
            ' Called with the module name, which is the same routine the unqualified calls
            ' elsewhere in this module reach.
            modMaintainDatabaseVersion.CreateDatabaseErrorProcessing()
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds AlbumArtist, a link table with four integer columns and no primary key. Nothing
    ''' here stops the same artist and album pair from appearing more than once. FK_ArtistRoleID
    ''' records the artist's role on that album.
    ''' </summary>
    Private Sub AddAlbumArtistTable(catQuataBexDatabase As ADOX.Catalog)
        Try
            Dim iRowIndex As Integer = 0
            Dim TableName As String = "AlbumArtist"
            ReDim TableFields(3)
            'Delete Table
            Try
                DeleteTable(catQuataBexDatabase, TableName)
            Catch
            End Try
            'Create Table structure
            'Write <Field> details to the TableFields() array.
            AddRowToTableFieldsArray(iRowIndex, "FK_ArtistID", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "FK_AlbumID", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
            ' Sequence is the only indexed column in this table. The two foreign key columns are
            ' not indexed.
            AddRowToTableFieldsArray(iRowIndex, "Sequence", ADOX.DataTypeEnum.adInteger, 4, False, False, True)
            AddRowToTableFieldsArray(iRowIndex, "FK_ArtistRoleID", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
            'Create table
            CreateTable(catQuataBexDatabase, TableFields, TableName)
        Catch ex As Exception
            modMaintainDatabaseVersion.CreateDatabaseErrorProcessing()
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the Artist table with nine columns: an auto key, indexed name, sort name, type and
    ''' country foreign keys, notes, picture location, and a flag.
    ''' </summary>
    Private Sub AddArtistTable(catQuataBexDatabase As ADOX.Catalog)
        Try
            Dim iRowIndex As Integer = 0
            Dim TableName As String = "Artist"
            ReDim TableFields(8)
            'Delete Table
            Try
                DeleteTable(catQuataBexDatabase, TableName)
            Catch
            End Try
            'Create Table structure
            'Write <Field> details to the TableFields() array.
            AddRowToTableFieldsArray(iRowIndex, "ID", ADOX.DataTypeEnum.adInteger, 4, True, True, False)
            ' Name carries the Index flag, but SortName does not, even though both are
            ' 100-character text.
            AddRowToTableFieldsArray(iRowIndex, "Name", ADOX.DataTypeEnum.adVarWChar, 100, False, False, True)
            AddRowToTableFieldsArray(iRowIndex, "SortName", ADOX.DataTypeEnum.adVarWChar, 100, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "FK_TypeID", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "Notes", ADOX.DataTypeEnum.adLongVarWChar, 536870910, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "PictureDirectory", ADOX.DataTypeEnum.adLongVarWChar, 536870910, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "PictureFileName", ADOX.DataTypeEnum.adLongVarWChar, 536870910, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "FK_CountryID", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
            ' This boolean is given a size of 1, while the Album and ArtistType booleans use 2.
            ' All of them pass the same data type, adBoolean.
            AddRowToTableFieldsArray(iRowIndex, "PictureDirectoriesCreated", ADOX.DataTypeEnum.adBoolean, 1, False, False, False)
            'Create table
            CreateTable(catQuataBexDatabase, TableFields, TableName)
        Catch ex As Exception
            modMaintainDatabaseVersion.CreateDatabaseErrorProcessing()
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds ArtistRole with an auto key and two fixed-length text columns. It then opens the
    ''' new table into rsArtistRole through SelectAllRecords and adds one starting row, with a
    ''' single space as Name and a comma as AlternateName. The recordset must be closed afterwards,
    ''' as it is, because the same module-level rsArtistRole variable is reused. If CreateTable
    ''' throws, the seeding is skipped and the table is left without that row.
    ''' </summary>
    Private Sub AddArtistRoleTable(catQuataBexDatabase As ADOX.Catalog)
        Try
            Dim iRowIndex As Integer = 0
            Dim TableName As String = "ArtistRole"
            ReDim TableFields(2)
            'Delete Table
            Try
                DeleteTable(catQuataBexDatabase, TableName)
            Catch
            End Try
            'Create Table structure
            'Write <Field> details to the TableFields() array.
            AddRowToTableFieldsArray(iRowIndex, "ID", ADOX.DataTypeEnum.adInteger, 4, True, True, False)
            ' adWChar is fixed-length text, unlike the variable-length adVarWChar used by the
            ' other tables. Values stored here may therefore come back padded to 50 characters.
            AddRowToTableFieldsArray(iRowIndex, "Name", ADOX.DataTypeEnum.adWChar, 50, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "AlternateName", ADOX.DataTypeEnum.adWChar, 50, False, False, False)
            'Create table
            CreateTable(catQuataBexDatabase, TableFields, TableName)
            'Add Records
            SelectAllRecords(rsArtistRole, TableName)
            'Insert a new record
            AddArtistRoleRecord(" ", ",")
            'Close the table
            CloseRecordSet(rsArtistRole)
        Catch ex As Exception
            modMaintainDatabaseVersion.CreateDatabaseErrorProcessing()
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds ArtistType with an auto key, a name, a boolean named Default, and a foreign key to
    ''' sort name formatting. No rows are seeded here.
    ''' </summary>
    Private Sub AddArtistTypeTable(catQuataBexDatabase As ADOX.Catalog)
        Try
            Dim iRowIndex As Integer = 0
            Dim TableName As String = "ArtistType"
            ReDim TableFields(3)
            'Delete Table
            Try
                DeleteTable(catQuataBexDatabase, TableName)
            Catch
            End Try
            'Create Table structure
            'Write <Field> details to the TableFields() array.
            AddRowToTableFieldsArray(iRowIndex, "ID", ADOX.DataTypeEnum.adInteger, 4, True, True, False)
            AddRowToTableFieldsArray(iRowIndex, "Name", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
            ' The column is literally named Default, which is a reserved word in Access SQL, so
            ' queries against it have to bracket the name.
            AddRowToTableFieldsArray(iRowIndex, "Default", ADOX.DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "FK_SortnameFormattingID", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
            'Create table
            CreateTable(catQuataBexDatabase, TableFields, TableName)
        Catch ex As Exception
            modMaintainDatabaseVersion.CreateDatabaseErrorProcessing()
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds ColourScheme with an ID, a name, a DefaultScheme flag, and 35 colour columns. It
    ''' then seeds two schemes through rsColourScheme and closes the recordset. Unlike the other
    ''' table routines, failures here go to ErrorProcess with the exception, not to
    ''' CreateDatabaseErrorProcessing.
    ''' </summary>
    Private Sub AddColourSchemeTable(catQuataBexDatabase As ADOX.Catalog)
        Try
            Dim iRowIndex As Integer = 0
            Dim TableName As String = "ColourScheme"
            ' The bound of 37 gives 38 slots: ID, Name and DefaultScheme plus 35 colour columns.
            ReDim TableFields(37)
            'Delete Table
            Try
                DeleteTable(catQuataBexDatabase, TableName)
            Catch
            End Try
            'Create Table structure
            'Write <Field> details to the TableFields() array.
            AddRowToTableFieldsArray(iRowIndex, "ID", ADOX.DataTypeEnum.adInteger, 4, True, True, False)
            AddRowToTableFieldsArray(iRowIndex, "Name", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "DefaultScheme", ADOX.DataTypeEnum.adBoolean, 2, False, False, False)
            ' Colours are stored as text in the form "R, G, B". The widest value, "255, 255, 255",
            ' is 13 characters, which fits the 15-character limit.
            AddRowToTableFieldsArray(iRowIndex, "clrFormBackground", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrHighlight", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrSplitter", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrRow", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrAlternateRow", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrText", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrFrameText", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrControlBorder", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrControlBack", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            ' From here on the columns carry the prefix clrJBToolstrip_. They run in the order the
            ' seed strings below are supplied.
            AddRowToTableFieldsArray(iRowIndex, "clrJBToolstrip_checkBack", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrJBToolstrip_contextMenuBack", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrJBToolstrip_gripLight", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrJBToolstrip_gripDark", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrJBToolstrip_imageMargin", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrJBToolstrip_menuBorder", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrJBToolstrip_menuItemSelectedBackground", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrJBToolstrip_menuItemSelectedBorder", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrJBToolstrip_separatorLight", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrJBToolstrip_separatorDark", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrJBToolstrip_TextEnabled", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrJBToolstrip_TextDisabled", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrJBToolstrip_arrowLight", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrJBToolstrip_arrowDark", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrJBToolstrip_contextCheckBorder", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrJBToolstrip_contextCheckTick", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrJBToolstrip_ContextMenuItemSelectedBorderDark", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrJBToolstrip_ContextMenuItemSelectedBorderLight", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrJBToolstrip_ContextMenuItemSelectedBackgroundLight", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrJBToolstrip_ContextMenuItemSelectedBackgroundDark", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrJBToolstrip_ContextMenuItemSelectedBackgroundMedium", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrJBToolstrip_ToolbarItemCheckedBorderDark", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrJBToolstrip_ToolbarItemCheckedBorderLight", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrJBToolstrip_ToolbarItemCheckedBackgroundMedium", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrJBToolstrip_ToolbarItemCheckedBackgroundDark", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "clrJBToolstrip_ToolbarItemCheckedBackgroundLight", ADOX.DataTypeEnum.adVarWChar, 15, False, False, False)
            'Create table
            CreateTable(catQuataBexDatabase, TableFields, TableName)
            'Add Records
            SelectAllRecords(rsColourScheme, TableName)
            ' The seed row takes the scheme name, the default flag, and 35 colour strings, one for
            ' each clr column. Only this Blue row passes True for the default flag, so after
            ' seeding exactly one scheme is flagged as the default.
            AddColourSchemeRecord("Blue (Default)", True, "227, 239, 255", "191, 219, 255", "191, 219, 255", "255, 255, 255", "233, 238, 238", "0, 0, 0", "85, 91, 94", "205, 215, 220", "255, 255, 255", "255, 227, 149", "250, 250, 250", "255, 255, 255", "111, 157, 217", "233, 238, 238", "134, 134, 134", "245, 245, 245", "255, 213, 103", "245, 245, 245", "197, 197, 197", "21, 66, 139", "167, 167, 167", "106, 126, 197", "64, 70, 90", "242, 149, 54", "66, 75, 138", "255, 255, 251", "217, 203, 150", "255, 235, 166", "255, 213, 103", "255, 228, 145", "249, 192, 103", "217, 203, 150", "254, 238, 170", "252, 180, 100", "252, 161, 54")
            ' The Grey row matches Blue in every colour except the 1st, 2nd, 3rd and 5th strings.
            ' The 4th, "255, 255, 255", and all of the clrJBToolstrip_ values are identical in
            ' both rows.
            AddColourSchemeRecord("Grey", False, "234, 236, 236", "214, 211, 211", "227, 230, 230", "255, 255, 255", "244, 244, 244", "0, 0, 0", "85, 91, 94", "205, 215, 220", "255, 255, 255", "255, 227, 149", "250, 250, 250", "255, 255, 255", "111, 157, 217", "233, 238, 238", "134, 134, 134", "245, 245, 245", "255, 213, 103", "245, 245, 245", "197, 197, 197", "21, 66, 139", "167, 167, 167", "106, 126, 197", "64, 70, 90", "242, 149, 54", "66, 75, 138", "255, 255, 251", "217, 203, 150", "255, 235, 166", "255, 213, 103", "255, 228, 145", "249, 192, 103", "217, 203, 150", "254, 238, 170", "252, 180, 100", "252, 161, 54")
            'Close Record
            CloseRecordSet(rsColourScheme)
        Catch ex As Exception
            ' The exception object is passed on here, so the handler receives the failure details.
            ' The other table routines call CreateDatabaseErrorProcessing with no arguments.
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the Composer table with four columns: an auto key and three 50-character text
    ''' columns. No seed rows are added.
    ''' </summary>
    Private Sub AddComposerTable(catQuataBexDatabase As ADOX.Catalog)
        Try
            Dim iRowIndex As Integer = 0
            Dim TableName As String = "Composer"
            ReDim TableFields(3)
            'Delete Table
            Try
                DeleteTable(catQuataBexDatabase, TableName)
            Catch
            End Try
            'Create Table structure
            'Write <Field> details to the TableFields() array.
            AddRowToTableFieldsArray(iRowIndex, "ID", ADOX.DataTypeEnum.adInteger, 4, True, True, False)
            AddRowToTableFieldsArray(iRowIndex, "Name", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
            ' Sortname is the indexed column, unlike Artist, where Name carries the index.
            AddRowToTableFieldsArray(iRowIndex, "Sortname", ADOX.DataTypeEnum.adVarWChar, 50, False, False, True)
            AddRowToTableFieldsArray(iRowIndex, "DisplayName", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
            'Create table
            CreateTable(catQuataBexDatabase, TableFields, TableName)
        Catch ex As Exception
            modMaintainDatabaseVersion.CreateDatabaseErrorProcessing()
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds ComposerRole with the same layout and the same single seed row as ArtistRole: a
    ''' space as Name and a comma as AlternateName. It uses rsComposerRole, which is opened here and
    ''' closed before the routine ends.
    ''' </summary>
    Private Sub AddComposerRoleTable(catQuataBexDatabase As ADOX.Catalog)
        Try
            Dim iRowIndex As Integer = 0
            Dim TableName As String = "ComposerRole"
            ReDim TableFields(2)
            'Delete Table
            Try
                DeleteTable(catQuataBexDatabase, TableName)
            Catch
            End Try
            'Create Table structure
            'Write <Field> details to the TableFields() array.
            AddRowToTableFieldsArray(iRowIndex, "ID", ADOX.DataTypeEnum.adInteger, 4, True, True, False)
            ' These are fixed-length text columns, like ArtistRole, so stored values may be padded
            ' to 50 characters.
            AddRowToTableFieldsArray(iRowIndex, "Name", ADOX.DataTypeEnum.adWChar, 50, False, False, False)
            AddRowToTableFieldsArray(iRowIndex, "AlternateName", ADOX.DataTypeEnum.adWChar, 50, False, False, False)
            'Create table
            CreateTable(catQuataBexDatabase, TableFields, TableName)
            'Add Records
            SelectAllRecords(rsComposerRole, TableName)
            'Insert a new record
            AddComposerRoleRecord(" ", ",")
            'Close the table
            CloseRecordSet(rsComposerRole)
        Catch ex As Exception
            ' A failure anywhere above, including in the seeding steps, ends up here. If
            ' CreateTable or SelectAllRecords throws, CloseRecordSet for rsComposerRole is not
            ' reached.
            modMaintainDatabaseVersion.CreateDatabaseErrorProcessing()
        End Try
    End Sub
#End Region
End Module
