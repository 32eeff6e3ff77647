' Rebuilds the Menu, Merchant, MP3 and options tables of an ADOX catalogue, with one private
' routine per table that drops any existing table, describes its columns in the shared TableFields
' array and calls CreateTable. The Menu, Options_Group and Options_SubGroup routines then seed
' fixed rows: each opens a module-level recordset with SelectAllRecords, adds rows through a
' per-table record helper and closes it with CloseRecordSet. Because TableFields is shared and VB
' array bounds are inclusive, each routine must ReDim it to one less than its column count before
' adding columns. Failures go to CreateDatabaseErrorProcessing for Menu and Merchant and to
' ErrorProcess for the other tables.
Partial Module modMaintainDatabaseVersion

#Region "Add Tables"

#Region "Add Menu Table"
  ''' <summary>
  ''' Builds the Menu table and fills it with the entries for frmMain's Data, Tools and Treeview
  ''' menus.
  ''' </summary>
  Private Sub AddMenuTable(ByVal catQuataBexDatabase As ADOX.Catalog)
    Try
      ' ReDim(9) gives slots 0 to 9, which is ten, one for each of the ten column calls below.
      ' Adding a column means raising this bound as well.
      ReDim TableFields(9)
      ' The same iColumn variable is passed to every column call in this routine, starting from 0.
      Dim iColumn As Integer = 0
      Dim strTableName As String = "Menu"
      ' Dropping the table first lets the routine run against a catalogue that already has it. The
      ' empty Catch lets a first build go on when there is nothing to drop, and whatever
      ' DeleteTable throws is ignored here.
      Try
        DeleteTable(catQuataBexDatabase, strTableName)
      Catch ex As Exception
        'Table doesn't exist so no need to delete
      End Try
      ' The column order set here is the order the ten values take in each AddMenuRecord call
      ' below.
      AddRowToTableFieldsArray(iColumn, "FormName", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
      AddRowToTableFieldsArray(iColumn, "ParentMenuName", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
      AddRowToTableFieldsArray(iColumn, "RootMenuName", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
      AddRowToTableFieldsArray(iColumn, "Name", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
      ' Sequence is the only numeric column. The other nine are 50-character text.
      AddRowToTableFieldsArray(iColumn, "Sequence", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
      AddRowToTableFieldsArray(iColumn, "Text", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
      AddRowToTableFieldsArray(iColumn, "FormattedText", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
      AddRowToTableFieldsArray(iColumn, "Tag", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
      AddRowToTableFieldsArray(iColumn, "Image", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
      AddRowToTableFieldsArray(iColumn, "Detail", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
      ' The table must exist before SelectAllRecords opens rsMenu on it.
      CreateTable(catQuataBexDatabase, TableFields, strTableName)

      'Add Records
      SelectAllRecords(rsMenu, strTableName)
      ' Each call passes ten values, one per column. For example, the first row is form frmMain,
      ' parent and root mnuData, name mnuDataArtistRole, sequence 0, text "Artist Role",
      ' access-key text "&Artist Role", tag Artist_Role, no image and detail
      ' frmMaintainGenericSingleField. The Data rows that share frmMaintainGenericSingleField are
      ' told apart only by their Tag. The gaps between Sequence values (0, 2, 5, 7…) leave room to
      ' slot a new item between two existing ones without renumbering.
      AddMenuRecord("frmMain", "mnuData", "mnuData", "mnuDataArtistRole", 0, "Artist Role", "&Artist Role", "Artist_Role", "", "frmMaintainGenericSingleField")
      AddMenuRecord("frmMain", "mnuData", "mnuData", "mnuDataArtistType", 2, "Artist Type", "Artist &Type", "Artist_Type", "", "frmMaintainArtistType")
      AddMenuRecord("frmMain", "mnuData", "mnuData", "mnuDataComposer", 5, "Composer", "&Composer", "Composer", "", "frmMaintainComposer")
      AddMenuRecord("frmMain", "mnuData", "mnuData", "mnuDataComposerRole", 7, "Composer Role", "Composer &Role", "Composer_Role", "", "frmMaintainGenericSingleField")
      AddMenuRecord("frmMain", "mnuData", "mnuData", "mnuDataCountry", 10, "Country", "C&ountry", "Country", "", "frmMaintainGenericSingleField")
      AddMenuRecord("frmMain", "mnuData", "mnuData", "mnuDataDiscographyGroup", 11, "Discography Group", "&Discography Group", "Discography_Group", "", "frmMaintainGenericSingleField")
      AddMenuRecord("frmMain", "mnuData", "mnuData", "mnuDataFormat", 12, "Format", "&Format", "Format", "", "frmMaintainGenericSingleField")
      AddMenuRecord("frmMain", "mnuData", "mnuData", "mnuDataMedia", 15, "Media", "&Media", "Media", "", "frmMaintainMedia")
      AddMenuRecord("frmMain", "mnuData", "mnuData", "mnuDataMediaType", 16, "Media Type", "Media &Type", "Media_Type", "", "frmMaintainMediaType")
      AddMenuRecord("frmMain", "mnuData", "mnuData", "mnuDataGenre", 17, "Genre", "&Genre", "Genre", "", "frmMaintainGenericSingleField")
      AddMenuRecord("frmMain", "mnuData", "mnuData", "mnuDataMerchant", 20, "Merchant", "M&erchant", "Merchant", "", "frmMaintainGenericSingleField")
      AddMenuRecord("frmMain", "mnuData", "mnuData", "mnuDataPackaging", 25, "Packaging", "&Packaging", "Packaging", "", "frmMaintainGenericSingleField")
      AddMenuRecord("frmMain", "mnuData", "mnuData", "mnuDataRecordLabel", 30, "Record Label", "&Record Label", "Record_Label", "", "frmMaintainGenericSingleField")

      ' Tools has a single entry, at sequence 0.
      AddMenuRecord("frmMain", "mnuTools", "mnuTools", "mnuToolsColourScheme", 0, "Colour Scheme", "Colour &Scheme", "Colour_Scheme", "", "frmMaintainColourScheme")

      ' Top-level Treeview entries have both parent and root set to mnuTreeview. Their Tag and
      ' Detail are empty and only Image is set, and Miscellaneous has an empty Image too.
      AddMenuRecord("frmMain", "mnuTreeview", "mnuTreeview", "mnuTreeviewArtist", 0, "Artist", "Art&ist", "", "ArtistMaintain", "")
      AddMenuRecord("frmMain", "mnuTreeview", "mnuTreeview", "mnuTreeviewAlbum", 5, "Album", "&Album", "", "AlbumMaintain", "")
      AddMenuRecord("frmMain", "mnuTreeview", "mnuTreeview", "mnuTreeviewTrack", 10, "Track", "&Track", "", "TrackMaintain", "")
      AddMenuRecord("frmMain", "mnuTreeview", "mnuTreeview", "mnuTreeviewSong", 15, "Song", "&Song", "", "SongMaintain", "")
      AddMenuRecord("frmMain", "mnuTreeview", "mnuTreeview", "mnuTreeviewMiscellaneous", 20, "Miscellaneous", "&Miscellaneous", "", "", "")

      ' Child entries name a top-level entry as parent, here mnuTreeviewAlbum from the Album row
      ' above, while root stays mnuTreeview. Their Detail holds a short code instead of a form
      ' name.
      AddMenuRecord("frmMain", "mnuTreeviewAlbum", "mnuTreeview", "mnuTreeviewAlbumAlbumTrack", 0, "Album / Track", "Album / &Track", "AlbumName", "", "AT")
      AddMenuRecord("frmMain", "mnuTreeviewAlbum", "mnuTreeview", "mnuTreeviewAlbumGenreAlbum", 5, "Genre / Album", "&Genre / Album", "GenreName", "", "GA")
      AddMenuRecord("frmMain", "mnuTreeviewAlbum", "mnuTreeview", "mnuTreeviewAlbumMediaAlbum", 10, "Media / Album", "&Media / Album", "MediaName", "", "MA")
      AddMenuRecord("frmMain", "mnuTreeviewAlbum", "mnuTreeview", "mnuTreeviewAlbumMerchantAlbum", 15, "Merchant / Album", "M&erchant / Album", "MerchantName", "", "MERA")
      AddMenuRecord("frmMain", "mnuTreeviewAlbum", "mnuTreeview", "mnuTreeviewAlbumMerchantYearAlbum", 20, "Merchant / Year / Album", "Merchant / &Year / Album", "MerchantName", "", "MERYA")
      AddMenuRecord("frmMain", "mnuTreeviewAlbum", "mnuTreeview", "mnuTreeviewAlbumPackagingAlbum", 25, "Packaging / Album", "&Packaging / Album", "PackagingName", "", "PA")
      AddMenuRecord("frmMain", "mnuTreeviewAlbum", "mnuTreeview", "mnuTreeviewAlbumPurchaseYearAlbum", 28, "Purchase Year / Album", "Purchase &Year / Album", "AlbumName", "", "PYA")
      AddMenuRecord("frmMain", "mnuTreeviewAlbum", "mnuTreeview", "mnuTreeviewAlbumRatingAlbum", 30, "Rating / Album", "&Rating / Album", "RatingName", "", "RA")
      AddMenuRecord("frmMain", "mnuTreeviewAlbum", "mnuTreeview", "mnuTreeviewAlbumRecordLabelAlbum", 35, "Record Label / Album", "Record &Label / Album", "RecordLabelName", "", "RLA")
      ' Release Year / Album is the only child row with an Image value ("Year").
      AddMenuRecord("frmMain", "mnuTreeviewAlbum", "mnuTreeview", "mnuTreeviewReleaseYearAlbum", 40, "Release Year / Album", "Release &Year / Album", "ReleaseYear", "Year", "RYA")

      AddMenuRecord("frmMain", "mnuTreeviewArtist", "mnuTreeview", "mnuTreeviewArtistArtistAlbum", 0, "Artist / Album", "Artist / &Album", "ArtistSortName", "", "AA")
      AddMenuRecord("frmMain", "mnuTreeviewArtist", "mnuTreeview", "mnuTreeviewArtistArtistMediaAlbum", 5, "Artist / Media / Album", "Artist / &Media / Album", "ArtistSortName", "", "AMA")
      AddMenuRecord("frmMain", "mnuTreeviewArtist", "mnuTreeview", "mnuTreeviewArtistArtistSong", 10, "Artist / Song", "Artist / &Song", "ArtistSortName", "", "AS")
      AddMenuRecord("frmMain", "mnuTreeviewArtist", "mnuTreeview", "mnuTreeviewArtistArtistSongWithNoLyrics", 15, "Artist / Song With No Lyrics", "Artist / Song With No &Lyrics", "ArtistSortName", "", "ASNL")
      AddMenuRecord("frmMain", "mnuTreeviewArtist", "mnuTreeview", "mnuTreeviewArtistArtistTypeArtist", 20, "Artist Type / Artist", "Artist &Type / Artist", "ArtistTypeName", "", "ATA")
      AddMenuRecord("frmMain", "mnuTreeviewArtist", "mnuTreeview", "mnuTreeviewArtistCountryArtist", 25, "Country / Artist", "&Country / Artist", "CountryName", "", "CA")

      ' Track has one child. Artist, Album, Song and Miscellaneous each have several, and each
      ' group's Sequence restarts at 0.
      AddMenuRecord("frmMain", "mnuTreeviewTrack", "mnuTreeview", "mnuTreeviewTrackAdditionalComposerTrack", 0, "Additional Composer / Track", "&Additional Composer / Track", "ComposerSortName", "", "ACT")

      AddMenuRecord("frmMain", "mnuTreeviewSong", "mnuTreeview", "mnuTreeviewSongComposerSong", 0, "Composer / Song", "&Composer / Song", "ComposerSortName", "", "CS")
      AddMenuRecord("frmMain", "mnuTreeviewSong", "mnuTreeview", "mnuTreeviewSongComposerSongNoLyrics", 5, "Composer / Song No Lyrics", "Composer / Song No &Lyrics", "ComposerSortName", "", "CSNL")
      AddMenuRecord("frmMain", "mnuTreeviewSong", "mnuTreeview", "mnuTreeviewSongSongAlbum", 10, "Song / Album", "&Song / Album", "SongSortName", "", "SA")

      AddMenuRecord("frmMain", "mnuTreeviewMiscellaneous", "mnuTreeview", "mnuTreeviewMiscellaneousDiscography", 0, "Discography", "&Discography", "ArtistSortName", "", "DA")
      AddMenuRecord("frmMain", "mnuTreeviewMiscellaneous", "mnuTreeview", "mnuTreeviewMiscellaneousWishlist", 5, "Wishlist", "&Wishlist", "ArtistSortName", "", "WA")

      ' Closes rsMenu once every seed row has been added.
      CloseRecordSet(rsMenu)
    Catch ex As Exception
      ' An exception from any step above, including the record inserts, lands here, which skips
      ' CloseRecordSet.
      CreateDatabaseErrorProcessing()
    End Try
  End Sub
#End Region

#Region "AddMerchantTable"
  ''' <summary>
  ''' Creates an empty two-column Merchant table. No rows are seeded.
  ''' </summary>
  Private Sub AddMerchantTable(ByVal catQuataBexDatabase As ADOX.Catalog)
    Try
      ' Upper bound 1 gives two slots, for Id and Name.
      ReDim TableFields(1)
      Dim iColumn As Integer = 0
      Dim strTableName As String = "Merchant"
      Try
        DeleteTable(catQuataBexDatabase, strTableName)
      Catch ex As Exception
        'Table doesn't exist so no need to delete
      End Try
      ' Id uses the flags True, True, False, the same as the Id columns of the MP3 tables. The
      ' options tables pass True, False, False for Id instead.
      AddRowToTableFieldsArray(iColumn, "Id", ADOX.DataTypeEnum.adInteger, 4, True, True, False)
      AddRowToTableFieldsArray(iColumn, "Name", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
      CreateTable(catQuataBexDatabase, TableFields, strTableName)
    Catch ex As Exception
      CreateDatabaseErrorProcessing()
    End Try
  End Sub
#End Region

#Region "AddMP3TrackTable"
  ''' <summary>
  ''' Creates an empty fourteen-column MP3Track table.
  ''' </summary>
  Private Sub AddMP3TrackTable(ByVal catQuataBexDatabase As ADOX.Catalog)
    Try
      ' Upper bound 13 gives fourteen slots, matching the fourteen column calls.
      ReDim TableFields(13)
      Dim iColumn As Integer = 0
      Dim strTableName As String = "MP3Track"
      Try
        DeleteTable(catQuataBexDatabase, strTableName)
      Catch ex As Exception
        'Table doesn't exist so no need to delete
      End Try
      AddRowToTableFieldsArray(iColumn, "TrackID", ADOX.DataTypeEnum.adInteger, 4, True, True, False)
      ' Name is the only MP3Track column whose third flag is True. MP3Album.Name and
      ' MP3Directories.Directory set it the same way.
      AddRowToTableFieldsArray(iColumn, "Name", ADOX.DataTypeEnum.adVarWChar, 255, False, False, True)
      AddRowToTableFieldsArray(iColumn, "SongName", ADOX.DataTypeEnum.adVarWChar, 255, False, False, False)
      AddRowToTableFieldsArray(iColumn, "Artist", ADOX.DataTypeEnum.adVarWChar, 255, False, False, False)
      AddRowToTableFieldsArray(iColumn, "Composer", ADOX.DataTypeEnum.adVarWChar, 255, False, False, False)
      AddRowToTableFieldsArray(iColumn, "Album", ADOX.DataTypeEnum.adVarWChar, 100, False, False, False)
      AddRowToTableFieldsArray(iColumn, "Genre", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
      ' Length, TotalTime, TrackNo, NoTracks and Year are all stored as 50-character text, not as
      ' numbers.
      AddRowToTableFieldsArray(iColumn, "Length", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
      AddRowToTableFieldsArray(iColumn, "TotalTime", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
      AddRowToTableFieldsArray(iColumn, "TrackNo", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
      AddRowToTableFieldsArray(iColumn, "NoTracks", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
      AddRowToTableFieldsArray(iColumn, "Year", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
      ' The two path columns use adLongVarWChar, with the same large size given to
      ' MP3Directories.Directory.
      AddRowToTableFieldsArray(iColumn, "MediaDirectory", ADOX.DataTypeEnum.adLongVarWChar, 536870910, False, False, False)
      AddRowToTableFieldsArray(iColumn, "MediaFileName", ADOX.DataTypeEnum.adLongVarWChar, 536870910, False, False, False)
      CreateTable(catQuataBexDatabase, TableFields, strTableName)

    Catch ex As Exception
      ' This table and the ones below report failures through ErrorProcess with the exception, not
      ' through CreateDatabaseErrorProcessing.
      ErrorProcess(ex)
    End Try


  End Sub
#End Region

#Region "AddMP3AlbumTable"
  ''' <summary>
  ''' Creates an empty seven-column MP3Album table.
  ''' </summary>
  Private Sub AddMP3AlbumTable(ByVal catQuataBexDatabase As ADOX.Catalog)
    Try
      ' Upper bound 6 gives seven slots, for ID through EndTrackNo.
      ReDim TableFields(6)
      Dim iColumn As Integer = 0
      Dim strTableName As String = "MP3Album"
      Try
        DeleteTable(catQuataBexDatabase, strTableName)
      Catch ex As Exception
        'Table doesn't exist so no need to delete
      End Try
      AddRowToTableFieldsArray(iColumn, "ID", ADOX.DataTypeEnum.adInteger, 4, True, True, False)
      AddRowToTableFieldsArray(iColumn, "Name", ADOX.DataTypeEnum.adVarWChar, 100, False, False, True)
      AddRowToTableFieldsArray(iColumn, "ArtistName", ADOX.DataTypeEnum.adVarWChar, 255, False, False, False)
      ' ReleaseYear is text limited to four characters.
      AddRowToTableFieldsArray(iColumn, "ReleaseYear", ADOX.DataTypeEnum.adVarWChar, 4, False, False, False)
      AddRowToTableFieldsArray(iColumn, "Genre", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
      ' StartTrackNo and EndTrackNo are integers, unlike MP3Track's TrackNo, which is text.
      AddRowToTableFieldsArray(iColumn, "StartTrackNo", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
      AddRowToTableFieldsArray(iColumn, "EndTrackNo", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
      CreateTable(catQuataBexDatabase, TableFields, strTableName)

    Catch ex As Exception
      ErrorProcess(ex)
    End Try
  End Sub
#End Region

#Region "AddMP3DirectoriesTable"
  ''' <summary>
  ''' Creates an empty three-column MP3Directories table.
  ''' </summary>
  Private Sub AddMP3DirectoriesTable(ByVal catQuataBexDatabase As ADOX.Catalog)
    Try
      ' Upper bound 2 gives three slots, for ID, Directory and DateLastScanned.
      ReDim TableFields(2)
      Dim iColumn As Integer = 0
      Dim strTableName As String = "MP3Directories"
      Try
        DeleteTable(catQuataBexDatabase, strTableName)
      Catch ex As Exception
        'Table doesn't exist so no need to delete
      End Try
      AddRowToTableFieldsArray(iColumn, "ID", ADOX.DataTypeEnum.adInteger, 4, True, True, False)
      ' Directory is long text, so paths are not limited to the 255 characters of the other text
      ' columns.
      AddRowToTableFieldsArray(iColumn, "Directory", ADOX.DataTypeEnum.adLongVarWChar, 536870910, False, False, True)
      ' adDate occupies 8 bytes.
      AddRowToTableFieldsArray(iColumn, "DateLastScanned", ADOX.DataTypeEnum.adDate, 8, False, False, False)
      CreateTable(catQuataBexDatabase, TableFields, strTableName)

    Catch ex As Exception
      ErrorProcess(ex)
    End Try
  End Sub
#End Region

#Region "Options Tables"

#Region "AddOptionsGroupTable"
  ''' <summary>
  ''' Creates Options_Group and seeds seven groups. Their Ids are what the last argument of each
  ''' Options_SubGroup row refers to.
  ''' </summary>
  Private Sub AddOptionsGroupTable(ByVal catQuataBexDatabase As ADOX.Catalog)
    Try
      ' Upper bound 2 gives three slots, for Id, Name and Sequence.
      ReDim TableFields(2)
      Dim iColumn As Integer = 0
      Dim strTableName As String = "Options_Group"
      Try
        DeleteTable(catQuataBexDatabase, strTableName)
      Catch ex As Exception
        'Table doesn't exist so no need to delete
      End Try
      ' Id's second flag is False here, and every seeded row supplies its own Id value.
      AddRowToTableFieldsArray(iColumn, "Id", ADOX.DataTypeEnum.adInteger, 4, True, False, False)
      AddRowToTableFieldsArray(iColumn, "Name", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
      AddRowToTableFieldsArray(iColumn, "Sequence", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
      CreateTable(catQuataBexDatabase, TableFields, strTableName)

      SelectAllRecords(rsOptionsGroup, strTableName)
      ' Each group's Id equals its Sequence, so groups sort in Id order (1, 5, 10, 20, 30, 40,
      ' 50).
      AddOptionsGroupRecord(1, "Preferences", 1)
      AddOptionsGroupRecord(5, "View", 5)
      AddOptionsGroupRecord(10, "Import", 10)
      AddOptionsGroupRecord(20, "Folders", 20)
      AddOptionsGroupRecord(30, "Track", 30)
      AddOptionsGroupRecord(40, "Song", 40)
      AddOptionsGroupRecord(50, "Report", 50)
      ' Closes rsOptionsGroup after the seven inserts.
      CloseRecordSet(rsOptionsGroup)
    Catch ex As Exception
      ErrorProcess(ex)
    End Try
  End Sub
#End Region

#Region "AddOptionsSubGroupTable"
  ''' <summary>
  ''' Creates Options_SubGroup and seeds sixteen sub-groups, each linked to a group through
  ''' FK_Parent_GroupID.
  ''' </summary>
  Private Sub AddOptionsSubGroupTable(ByVal catQuataBexDatabase As ADOX.Catalog)
    Try
      ' Upper bound 5 gives six slots, matching the six column calls and the six values per record
      ' call.
      ReDim TableFields(5)
      Dim iColumn As Integer = 0
      Dim strTableName As String = "Options_SubGroup"
      Try
        DeleteTable(catQuataBexDatabase, strTableName)
      Catch ex As Exception
        'Table doesn't exist so no need to delete
      End Try
      AddRowToTableFieldsArray(iColumn, "Id", ADOX.DataTypeEnum.adInteger, 4, True, False, False)
      AddRowToTableFieldsArray(iColumn, "Name", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
      AddRowToTableFieldsArray(iColumn, "Sequence", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
      AddRowToTableFieldsArray(iColumn, "ColumnNumber", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
      AddRowToTableFieldsArray(iColumn, "NumberOfColumns", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
      ' FK_Parent_GroupID holds an Options_Group Id. No relation is declared here, so the link
      ' depends only on the seeded values matching.
      AddRowToTableFieldsArray(iColumn, "FK_Parent_GroupID", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
      CreateTable(catQuataBexDatabase, TableFields, strTableName)

      ' Options_Group is built in its own routine. The FK values below are the Ids seeded there.
      SelectAllRecords(rsOptionsSubGroup, strTableName)
      ' Values are Id, Name, Sequence, ColumnNumber, NumberOfColumns and parent group. Every
      ' seeded row uses 1 for both column values, and Sequence orders rows within one parent, not
      ' across the table.
      AddOptionsSubGroupRecord(1, "Startup", 0, 1, 1, 1)
      AddOptionsSubGroupRecord(4, "Treeview", 3, 1, 1, 1)
      AddOptionsSubGroupRecord(5, "Colour Scheme", 4, 1, 1, 1)
      AddOptionsSubGroupRecord(22, "Auotmatically Check for Updates", 5, 1, 1, 1)
      AddOptionsSubGroupRecord(23, "Backup Catalogue", 6, 1, 1, 1)
      ' Sub-group Ids do not follow Sequence. For example, in group 5 the order is View (2),
      ' Thumbnails (3), Composers (7), Toolbars (6).
      AddOptionsSubGroupRecord(2, "View", 0, 1, 1, 5)
      AddOptionsSubGroupRecord(3, "Thumbnails", 1, 1, 1, 5)
      AddOptionsSubGroupRecord(7, "Composers", 2, 1, 1, 5)
      AddOptionsSubGroupRecord(6, "Toolbars", 3, 1, 1, 5)
      AddOptionsSubGroupRecord(10, "Image", 0, 1, 1, 10)
      AddOptionsSubGroupRecord(11, "Music", 1, 1, 1, 10)
      AddOptionsSubGroupRecord(12, "Logs", 2, 1, 1, 10)
      ' The names Image and Music appear under both group 10 and group 20, and are told apart by
      ' Id and parent.
      AddOptionsSubGroupRecord(20, "Image", 0, 1, 1, 20)
      AddOptionsSubGroupRecord(21, "Music", 1, 1, 1, 20)
      ' No row points at group 30, so the Track group gets no sub-groups. Groups 40 and 50 each
      ' get one, at sequence 1.
      AddOptionsSubGroupRecord(31, "Add / Maintain Song", 1, 1, 1, 40)
      AddOptionsSubGroupRecord(41, "Album Cover", 1, 1, 1, 50)
      ' Closes rsOptionsSubGroup after the sixteen inserts.
      CloseRecordSet(rsOptionsSubGroup)
    Catch ex As Exception
      ErrorProcess(ex)
    End Try
  End Sub
#End Region
#End Region

#End Region

End Module
