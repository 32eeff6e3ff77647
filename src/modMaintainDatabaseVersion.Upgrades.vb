' Creates a new catalogue database and brings an existing one up to newer schema versions.
' CreateDatabase makes the empty file through ADOX, and CreateDatabaseObjects then builds every
' table and query and writes a starting version row of 1.2.0.0. Each UpgradeToVersion_ routine
' applies one version's changes through the Catalog it is given, using SelectGenericSQL to fill
' new columns in existing rows. UpdateVersion raises the stored version in rsVersion only when the
' target is higher. The routines share module-level recordsets and strSQl, so each opens its
' recordsets before use and closes them before returning; creation failures end the application,
' while upgrade failures go to ErrorProcess.
Imports ADODB
Imports System.IO
Imports ADOX

Partial Module modMaintainDatabaseVersion

    Private Sub UpdateVersion(major As Integer, minor As Integer, majorRevision As Integer, minorRevision As Integer)

        Try
            ' Each clause holds the higher parts equal and tests the next part for less-than. VB's
            ' Or/And do not short-circuit, so every field is read on each call.
            If rsVersion.Fields("Major").Value < major Or (rsVersion.Fields("Major").Value = major And rsVersion.Fields("Minor").Value < minor) Or (rsVersion.Fields("Major").Value = major And rsVersion.Fields("Minor").Value = minor And rsVersion.Fields("MajorRevision").Value < majorRevision) Or (rsVersion.Fields("Major").Value = major And rsVersion.Fields("Minor").Value = minor And rsVersion.Fields("MajorRevision").Value = majorRevision And rsVersion.Fields("MinorRevision").Value < minorRevision) Then
                rsVersion.Fields("Major").Value = major
                rsVersion.Fields("Minor").Value = minor
                rsVersion.Fields("MajorRevision").Value = majorRevision
                rsVersion.Fields("MinorRevision").Value = minorRevision
                rsVersion.Update()
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' The directory is created before Catalog.Create, which builds the empty database file at
    ''' DatabaseLocation. Provider and location are trimmed before being joined into the connection
    ''' string. Any failure goes to CreateDatabaseErrorProcessing, which terminates the program.
    ''' </summary>
    Public Sub CreateDatabase(DataProvider As String, DatabaseDirectory As String, DatabaseLocation As String)


        Try
            Dim NewCat As New Catalog
            CreateDir(DatabaseDirectory)
            NewCat.Create("Provider=" & Trim(DataProvider) & ";Data Source=" & Trim(DatabaseLocation))
        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try

    End Sub
    ''' <summary>
    ''' Any error while closing or deleting is swallowed, so the message is always shown and the
    ''' program always ends.
    ''' </summary>
    Private Sub CreateDatabaseErrorProcessing()
        Try
            CloseAllRecordSet()
            CloseDatabase()
            ' Removes the file named by the module-level strDataSource, not a path passed to
            ' CreateDatabase.
            File.Delete(strDataSource)
        Catch ex As Exception

        End Try

        ' After the message, End stops the whole application at once, with no return to the
        ' caller.
        DisplayMessagebox("Unable To Create Catalogue", "Unable to create catalogue" & vbCrLf & "Please check that you have sufficient privalages and disk space" & vbCrLf & My.Application.Info.Title & " will now close", MsgBoxStyle.Critical)
        End
    End Sub


    Private Sub UpgradeToVersion_1_6_1_0(catQuataBexDatabase As Catalog)

        Try
            ' add currentvalue field to album table
            catQuataBexDatabase.Tables("Album").Columns.Append("CurrentValue", ADOX.DataTypeEnum.adDouble, 8)
            strSQl = "UPDATE Album SET CurrentValue = -1"
            SelectGenericSQL(strSQl)

            ' re-add discography group table
            AddDiscographyGroup(catQuataBexDatabase)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try


    End Sub

    ''' <summary>
    ''' The new FK_DiscographyGroupID column is set to 0 on every existing discography row before
    ''' AddDiscographyGroup runs.
    ''' </summary>
    Private Sub UpgradeToVersion_1_5_10_0(catQuataBexDatabase As Catalog)

        Try
            ' add FK_DiscographyGroupID field to discography table
            catQuataBexDatabase.Tables("Discography").Columns.Append("FK_DiscographyGroupID", ADOX.DataTypeEnum.adInteger, 4)
            strSQl = "UPDATE Discography SET FK_DiscographyGroupID = 0"
            SelectGenericSQL(strSQl)

            ' re-add discography group table
            AddDiscographyGroup(catQuataBexDatabase)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try


    End Sub

    Private Sub UpgradeToVersion_1_5_6_0(catQuataBexDatabase As Catalog)

        Try
            ' adLongVarWChar with size 536870910 makes a long text column. Each new column is
            ' followed by an UPDATE that sets it to '' so existing discs hold an empty string
            ' instead of Null.
            catQuataBexDatabase.Tables("Disc").Columns.Append("PictureDirectory", ADOX.DataTypeEnum.adLongVarWChar, 536870910)
            strSQl = "UPDATE Disc SET PictureDirectory = ''"
            SelectGenericSQL(strSQl)
            catQuataBexDatabase.Tables("Disc").Columns.Append("PictureFilename", ADOX.DataTypeEnum.adLongVarWChar, 536870910)
            strSQl = "UPDATE Disc SET PictureFilename = ''"
            SelectGenericSQL(strSQl)


        Catch ex As Exception
            ErrorProcess(ex)
        End Try


    End Sub
    ''' <summary>
    ''' Repairs track numbers instead of changing the schema. Each track with MultiTrackSequence
    ''' &gt; 0 takes the TrackNo of the row with the same album, disc and Sequence whose
    ''' MultiTrackSequence is 0. Example: a row with album 5, disc 1, sequence 3, MultiTrackSequence
    ''' 2 and TrackNo 7 gets TrackNo 4 if the single base row for album 5, disc 1, sequence 3 has
    ''' TrackNo 4.
    ''' </summary>
    Private Sub UpgradeToVersion_1_2_2_0(catQuataBexDatabase As Catalog)


        Try
            ' fix bad data consolidate duplicate tracks in different multitrack sequences ' fix bad data needs to be run for correct versions
            SelectAllRecords(rsTrack, "Track")
            strSQl = "SELECT * FROM Track WHERE MultiTrackSequence > 0"
            rsTemp = SelectGenericSQL(strSQl)

            ' filter track in temp recordset , if not same track no update
            ' filter track in track recordset, same track != 1 no update

            Do While Not rsTemp.EOF
                ' The IDs and Sequence are concatenated without quotes, so the filter relies on
                ' these fields being numeric. The filter is replaced on every pass of the loop.
                rsTrack.Filter = "FK_AlbumID = " & rsTemp.Fields("FK_AlbumID").Value & " and FK_DiscID = " & rsTemp.Fields("FK_DiscID").Value & " and Sequence = " & rsTemp.Fields("Sequence").Value & " and MultiTrackSequence = 0"
                ' A change is made only when exactly one base row matches. With none or several,
                ' the multitrack row keeps its TrackNo.
                If rsTrack.RecordCount = 1 Then
                    If Not rsTemp.Fields("TrackNo").Value = rsTrack.Fields("TrackNo").Value Then
                        rsTemp.Fields("TrackNo").Value = rsTrack.Fields("TrackNo").Value
                        rsTemp.Update()
                    End If
                End If
                rsTemp.MoveNext()
            Loop

            CloseRecordSet(rsTrack)
            CloseRecordSet(rsTemp)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Adds two columns. Existing wishlist rows get FK_DiscographyID 0 and existing artists get an
    ''' empty Website.
    ''' </summary>
    Private Sub UpgradeToVersion_1_2_2_5(catQuataBexDatabase As Catalog)

        Try
            ' amend discography link to wishlist table
            catQuataBexDatabase.Tables("Wishlist").Columns.Append("FK_DiscographyID", ADOX.DataTypeEnum.adInteger, 4)
            strSQl = "UPDATE Wishlist SET FK_DiscographyID = 0"
            SelectGenericSQL(strSQl)


            ' amend artist table to add website
            catQuataBexDatabase.Tables("Artist").Columns.Append("Website", ADOX.DataTypeEnum.adLongVarWChar, 536870910)
            strSQl = "UPDATE Artist SET Website = ''"
            SelectGenericSQL(strSQl)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try


    End Sub
    ''' <summary>
    ''' Each DeleteQuery sits in its own Try with an empty Catch, so a query that is already gone
    ''' does not stop the remaining deletions or the media changes.
    ''' </summary>
    Private Sub UpgradeToVersion_1_2_2_6(catQuataBexDatabase As Catalog)

        Try
            ' amend media table to add media type link, remove image key, delete other queries

            ' delete querytables no longer needed if they exist, as they are can be removed during a delete object
            ' delete and recreate
            Try
                DeleteQuery(catQuataBexDatabase, "TrackWithLookupData_Artist_Seq1")

            Catch ex As Exception

            End Try
            Try
                DeleteQuery(catQuataBexDatabase, "TrackWithLookupData_Artist_Seq2")

            Catch ex As Exception

            End Try
            Try
                DeleteQuery(catQuataBexDatabase, "TrackWithLookupData_Artist_Seq3")

            Catch ex As Exception

            End Try
            Try
                DeleteQuery(catQuataBexDatabase, "SelectionList_Discography_Format")

            Catch ex As Exception

            End Try
            Try
                DeleteQuery(catQuataBexDatabase, "Treeview_MaintainDisc_Intermediate")

            Catch ex As Exception

            End Try
            Try
                DeleteQuery(catQuataBexDatabase, "Treeview_Wishlist_Artist")

            Catch ex As Exception

            End Try
            ' upgrade media type table and media table
            ' upgrade media table to use new media type link field
            catQuataBexDatabase.Tables("Media").Columns.Append("FK_MediaTypeID", ADOX.DataTypeEnum.adInteger, 4)
            ' Every media row starts at -1, and only rows matched in the loop below receive a real
            ' MediaType ID.
            strSQl = "UPDATE Media SET FK_MediaTypeID = -1"
            SelectGenericSQL(strSQl)

            ' create media type link from current type
            SelectAllRecords(rsMedia, "Media")
            SelectAllRecords(rsMediaType, "MediaType")

            Do While Not rsMedia.EOF

                ' The old ImageKey text is matched against MediaType.Name, passing through
                ' FormatApostrophe first because the value is placed inside single quotes in the
                ' filter.
                rsMediaType.Filter = "Name = '" & FormatApostrophe(rsMedia.Fields("ImageKey").Value) & "'"
                ' A row is linked only on exactly one name match. Rows with no match or several
                ' matches keep -1.
                If rsMediaType.RecordCount = 1 Then
                    rsMedia.Fields("FK_MediaTypeID").Value = rsMediaType.Fields("ID").Value
                    rsMedia.Update()
                End If
                rsMedia.MoveNext()
            Loop

            ' Both recordsets are closed before ImageKey is dropped. ImageKey has to survive until
            ' the loop above has read it.
            CloseRecordSet(rsMedia)
            CloseRecordSet(rsMediaType)

            ' remove old column 
            catQuataBexDatabase.Tables("Media").Columns.Delete("ImageKey")
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub UpgradeToVersion_1_2_3_0(catQuataBexDatabase As Catalog)

        Try
            ' add iTunes album and track table
            AddItunesAlbumTable(catQuataBexDatabase)
            AddItunesTrackTable(catQuataBexDatabase)

            '  add media type record for itunes if not already exists
            SelectAllRecords(rsMediaType, "MediaType")

            ' rsMediaType is open on the whole MediaType table while AddMediaTypeRecord runs, and
            ' is closed right after.
            AddMediaTypeRecord("iTunes", "", "255, 228, 202")
            CloseRecordSet(rsMediaType)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Existing itunes tracks get NoTracks as a new column with no UPDATE, so it is not filled
    ''' here. MediaType gains AllowEdit.
    ''' </summary>
    Private Sub UpgradeToVersion_1_3_0_0(catQuataBexDatabase As Catalog)

        Try
            ' add no tracks to itunes track table
            catQuataBexDatabase.Tables("ItunesTrack").Columns.Append("NoTracks", ADOX.DataTypeEnum.adInteger, 4)

            ' add allowEdit field to media type table
            catQuataBexDatabase.Tables("MediaType").Columns.Append("AllowEdit", ADOX.DataTypeEnum.adBoolean, 1)

            ' allow edit on all but the standard media types
            strSQl = "UPDATE MediaType SET MediaType.AllowEdit = True WHERE MediaType.Name <> 'CD' AND  MediaType.Name <> 'CD-R' AND MediaType.Name <> 'Vinyl' AND MediaType.Name <> 'iTunes' AND  MediaType.Name <> 'MP3' AND MediaType.Name <> 'Cassette Tape'"
            ' Only rows whose name is none of the six listed names are set to True. The listed
            ' types keep whatever the new column holds by default.
            SelectGenericSQL(strSQl)


            ' re-create query to run against new media type object
            Try
                DeleteQuery(catQuataBexDatabase, "Report_ArtistMediaSummary")

            Catch ex As Exception

            End Try
            Try
                DeleteQuery(catQuataBexDatabase, "Report_MerchantMediaSummary")

            Catch ex As Exception

            End Try

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Both new ItunesTrack columns are filled with '' in a single UPDATE before the MP3 media type
    ''' and the MP3 and export work tables are added.
    ''' </summary>
    Private Sub UpgradeToVersion_1_3_2_0(catQuataBexDatabase As Catalog)

        Try
            ' add media details to itunes track table
            catQuataBexDatabase.Tables("ItunesTrack").Columns.Append("MediaDirectory", ADOX.DataTypeEnum.adLongVarWChar, 536870910)
            catQuataBexDatabase.Tables("ItunesTrack").Columns.Append("MediaFilename", ADOX.DataTypeEnum.adLongVarWChar, 536870910)

            ' initialise media details
            strSQl = "UPDATE ItunesTrack SET MediaDirectory= '', MediaFileName = ''"
            SelectGenericSQL(strSQl)


            ' add MP3 Media Type Row 
            SelectAllRecords(rsMediaType, "MediaType")

            ' As with the iTunes record, rsMediaType is opened on the MediaType table before the
            ' new type is added, then closed.
            AddNewMediaTypeRecord("MP3", "", "255, 228, 202", False)

            CloseRecordSet(rsMediaType)


            ' add MP3Album table
            AddMP3AlbumTable(catQuataBexDatabase)

            ' add mp3Track table
            AddMP3TrackTable(catQuataBexDatabase)

            ' add MP3DIrectory lookup table
            AddMP3DirectoriesTable(catQuataBexDatabase)

            ' add ExportAlbumWorkTable
            AddExportAlbumWorkTable(catQuataBexDatabase)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Runs a Jet ALTER COLUMN through SelectGenericSQL to make Picture.Caption a VARCHAR of 100.
    ''' </summary>
    Private Sub UpgradeToVersion_1_4_2_0(catQuataBexDatabase As Catalog)

        Try
            ' increase picture caption size
            strSQl = "ALTER TABLE Picture ALTER COLUMN Caption VARCHAR(" & CStr(100) & ")"
            SelectGenericSQL(strSQl)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try


    End Sub

    Private Sub UpgradeToVersion_1_4_4_0(catQuataBexDatabase As Catalog)

        Try


            ' The query deletion and the purge share one inner Try. If DeleteQuery throws, the
            ' DELETE of discography rows with blank names is skipped and nothing is reported.
            Try
                ' delete query;
                DeleteQuery(catQuataBexDatabase, "Report_PurchasesByMerchant")

                ' purge empty discography rows
                strSQl = "DELETE * FROM Discography WHERE len(trim(Name)) = 0"
                SelectGenericSQL(strSQl)
            Catch ex As Exception

            End Try


        Catch ex As Exception
            ErrorProcess(ex)
        End Try


    End Sub

    ''' <summary>
    ''' ID becomes the primary key through SQL first. The ADOX column's Seed property is then set to
    ''' 1500, the value the provider starts from for the next generated ID. Refreshing the Columns
    ''' collection reloads the column definitions after the change.
    ''' </summary>
    Private Sub UpgradeToVersion_1_4_10_0(catQuataBexDatabase As Catalog)

        Try

            ' make discography id autonumber and primary key
            strSQl = "ALTER TABLE Discography ADD PRIMARY KEY (ID)"
            SelectGenericSQL(strSQl)

            Dim cDiscographyID As ADOX.Column
            cDiscographyID = catQuataBexDatabase.Tables("Discography").Columns("ID")
            cDiscographyID.Properties("Seed").Value = 1500
            catQuataBexDatabase.Tables("Discography").Columns.Refresh()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Recordsets and the connection are closed before the backup, if a backup path is set, is
    ''' copied over strDataSource with overwrite on. The message depends on blnDatabaseCreate, and
    ''' End then stops the application.
    ''' </summary>
    Public Sub UpdateDatabaseErrorProcessing()
        CloseAllRecordSet()
        CloseDatabase()
        If Len(Trim(strDatabaseBackupLocation)) > 0 Then File.Copy(strDatabaseBackupLocation, strDataSource, True)
        If blnDatabaseCreate Then
            DisplayMessagebox("Catalogue Error", "Unable to create the catalogue" & vbCrLf & "Please check that you have sufficient privalages and disk space" & vbCrLf & My.Application.Info.Title & " will now close", MsgBoxStyle.Critical)

        Else

            DisplayMessagebox("Catalogue Error", "Unable to upgrade the catalogue" & vbCrLf & "Please check that you have sufficient privalages and disk space" & vbCrLf & My.Application.Info.Title & " will now close", MsgBoxStyle.Critical)
        End If

        End

    End Sub
    Public Sub CreateDatabaseObjects(catQuataBexDatabase As Catalog)

        Dim intMajor, intMinor, intMajorRevision, intMinorRevision As Integer


        Try
            intMajor = 1
            intMinor = 2
            intMajorRevision = 0
            intMinorRevision = 0
            ' create tables
            AddTables(catQuataBexDatabase)
            AddQueries(catQuataBexDatabase)

            ' create recordsets

            SelectAllRecords(rsVersion, "Version")
            AddVersionRecord(intMajor, intMinor, intMajorRevision, intMinorRevision)


        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub

    ''' <summary>
    ''' Creates the user-data tables in a fixed sequence, starting with Version, then the internal
    ''' tables last. An exception that reaches this Catch ends the program without trying the
    ''' remaining tables.
    ''' </summary>
    Private Sub AddTables(catQuataBexDatabase As Catalog)
        Try
            AddVersionTable(catQuataBexDatabase)
            AddAlbumTable(catQuataBexDatabase)
            AddAlbumArtistTable(catQuataBexDatabase)
            AddArtistTable(catQuataBexDatabase)
            AddArtistRoleTable(catQuataBexDatabase)
            AddArtistTypeTable(catQuataBexDatabase)
            AddColourSchemeTable(catQuataBexDatabase)
            AddComposerTable(catQuataBexDatabase)
            AddComposerRoleTable(catQuataBexDatabase)
            AddCountryTable(catQuataBexDatabase)
            AddDiscTable(catQuataBexDatabase)
            AddDiscographyTable(catQuataBexDatabase)
            AddDiscographyArtistTable(catQuataBexDatabase)
            AddFormatTable(catQuataBexDatabase)
            AddGenreTable(catQuataBexDatabase)
            AddMediaTable(catQuataBexDatabase)
            AddMediaTypeTable(catQuataBexDatabase)
            AddMerchantTable(catQuataBexDatabase)
            AddPackagingTable(catQuataBexDatabase)
            AddPictureTable(catQuataBexDatabase)
            AddRecordLabelTable(catQuataBexDatabase)
            AddSongTable(catQuataBexDatabase)
            AddSongComposerTable(catQuataBexDatabase)
            AddTrackTable(catQuataBexDatabase)
            AddTrackArtistTable(catQuataBexDatabase)
            AddWishlistTable(catQuataBexDatabase)
            AddWishlistArtistTable(catQuataBexDatabase)
            AddInternalTables(catQuataBexDatabase)
        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try


    End Sub
    ''' <summary>
    ''' Builds the second group of tables as the final step of AddTables, with the same
    ''' stop-and-close handling on any exception that reaches the Catch.
    ''' </summary>
    Private Sub AddInternalTables(catQuataBexDatabase As Catalog)
        Try
            AddContextMenuTable(catQuataBexDatabase)
            AddDataGridPropertiesTable(catQuataBexDatabase)
            AddItunesRoleTable(catQuataBexDatabase)
            AddMenuTable(catQuataBexDatabase)
            AddMusicFormatTable(catQuataBexDatabase)
            AddOptionsGroupTable(catQuataBexDatabase)
            AddOptionsSubGroupTable(catQuataBexDatabase)
            AddOptionsItemsTable(catQuataBexDatabase)
            AddReferenceTable(catQuataBexDatabase)
            AddReportFieldsTable(catQuataBexDatabase)
            AddReportPageSettingsTable(catQuataBexDatabase)
            AddReportParametersTable(catQuataBexDatabase)
            AddSortnameFormattingTable(catQuataBexDatabase)
            AddStatisticsGroupTable(catQuataBexDatabase)
            AddStatisticsItemsTable(catQuataBexDatabase)
            AddStatisticsReportDataTable(catQuataBexDatabase)
        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try


    End Sub

End Module
