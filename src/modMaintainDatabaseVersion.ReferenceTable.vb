' Creates and seeds reference tables in an ADOX catalog. Each routine sizes the shared TableFields
' array, drops any existing table of the same name, describes its columns through
' AddRowToTableFieldsArray, and passes the array to CreateTable. Options_Items and Reference are
' then filled through a recordset opened by SelectAllRecords and released by CloseRecordSet.
' Options_Items rows point at Reference rows through FK_ReferenceId, so the IDs used in the two
' routines must stay aligned. Reference is the only table whose existing Details values are copied
' out before it is dropped and written back over the new defaults.
Partial Module modMaintainDatabaseVersion

    ''' <summary>
    ''' Rebuilds Options_Items and writes one row per TextBox, CheckBox, RadioButton or ComboBox.
    ''' Each row's FK_ReferenceId names the Reference row whose Details holds that control's
    ''' default, so every ID used here must also be created in AddReferenceTable.
    ''' </summary>
    Private Sub AddOptionsItemsTable(ByVal catQuataBexDatabase As ADOX.Catalog)
        'PURPOSE: Create Options_Items Table
        Try
            ' The bound 17 gives 18 slots, one for each AddRowToTableFieldsArray call below.
            ' Adding or removing a column means changing this bound to match.
            ReDim TableFields(17)
            Dim I As Integer = 0
            Dim TableName As String = "Options_Items"

            ' Any exception from DeleteTable, such as when the table does not exist yet, is
            ' swallowed so that creation still runs on a new catalog.
            Try 'insert the following line if another table update is added as a subsequent version 
                DeleteTable(catQuataBexDatabase, TableName)
            Catch ex As Exception
            End Try

            AddRowToTableFieldsArray(I, "Id", ADOX.DataTypeEnum.adInteger, 4, True, True, False)
            AddRowToTableFieldsArray(I, "Sequence", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
            ' ColumnNumber is stored as a double because the rows below use both 1 and 1.5, which
            ' an integer column could not hold.
            AddRowToTableFieldsArray(I, "ColumnNumber", ADOX.DataTypeEnum.adDouble, 4, False, False, False)
            AddRowToTableFieldsArray(I, "ControlType", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(I, "ControlName", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(I, "Text", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(I, "AdditionalItem", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
            ' SQL holds complete query text for ComboBox rows, so it uses the long text type
            ' rather than a 50-character field.
            AddRowToTableFieldsArray(I, "SQL", ADOX.DataTypeEnum.adLongVarWChar, 536870910, False, False, False)
            AddRowToTableFieldsArray(I, "TrimContents", ADOX.DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(I, "BrowseDirectoryBox", ADOX.DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(I, "BrowseDirectoryBoxDescription", ADOX.DataTypeEnum.adVarWChar, 255, False, False, False)
            AddRowToTableFieldsArray(I, "PostSaveProcess", ADOX.DataTypeEnum.adVarWChar, 255, False, False, False)
            AddRowToTableFieldsArray(I, "FK_ReferenceId", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(I, "FK_OptionsGroupID", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(I, "FK_OptionsSubGroupID", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(I, "ValidationType", ADOX.DataTypeEnum.adVarWChar, 255, False, False, False)
            AddRowToTableFieldsArray(I, "MinValue", ADOX.DataTypeEnum.adVarWChar, 255, False, False, False)
            AddRowToTableFieldsArray(I, "MaxValue", ADOX.DataTypeEnum.adVarWChar, 255, False, False, False)

            'create table
            CreateTable(catQuataBexDatabase, TableFields, TableName)

            'populate table
            SelectAllRecords(rsOptionsItems, TableName)

            'general tab
            AddOptionsItemRecord(1, 1, "TextBox", "txtPictureDirectory", "Image Folder", "-1", "-1", True, True, "Select a location for the new image folder", "RenameImageDirectories~MainScreenDisplay", 10, 20, 20, "Alpahnumeric", "-1", "-1")
            ' The seventeen arguments line up with the seventeen columns after Id. Here
            ' FK_ReferenceId 17 points at Reference row 17, whose default Details is " - small".
            ' The string "-1" fills every text slot that has no value.
            AddOptionsItemRecord(2, 1, "TextBox", "txtPictureThumbnailSuffix", "Thumbnail Image Suffix", "-1", "-1", False, False, "-1", "PictureThumbnailSuffix", 17, 10, 10, "Alpahnumeric", "-1", "-1")
            AddOptionsItemRecord(3, 1, "TextBox", "txtThumbnailPictureMaxSize", "Thumbnail Max Size (KB)", "-1", "-1", True, False, "-1", "LoadImageSettings", 28, 10, 10, "Numeric", "-1", "-1")
            AddOptionsItemRecord(1, 1, "CheckBox", "chkStartupMaximised", "Startup Maximised", "-1", "-1", True, False, "-1", "-1", 16, 1, 1, "Alpahnumeric", "-1", "-1")

            ' For this ComboBox the SQL argument supplies the list: menu rows under 'mnuTreeview',
            ' excluding rows whose ParentMenuName is 'MnuTreeview', sorted by text. The choice is
            ' stored in Reference row 1, which defaults to "Artist / Media / Album".
            AddOptionsItemRecord(1, 1, "ComboBox", "cmbDefaultTreeview", "Default Treeview", "-1", "SELECT Menu.Name, menu.text as DisplayText, Menu.ParentMenuName FROM Menu WHERE Menu.RootMenuName = 'mnuTreeview' and menu.ParentMenuName <> 'MnuTreeview' ORDER BY  menu.Text", True, False, "-1", "PopulateTreeviewMenu", 1, 1, 4, "Alpahnumeric", "-1", "-1")
            AddOptionsItemRecord(2, 1, "CheckBox", "chkShowIcons", "Show Icons", "-1", "-1", True, False, "-1", "PopulateTreeview", 11, 1, 4, "Alpahnumeric", "-1", "-1")

            AddOptionsItemRecord(1, 1, "TextBox", "txtBonusText", "Bonus Text", "-1", "-1", True, False, "-1", "LoadTrackSettings", 26, 30, 0, "Alpahnumeric", "-1", "-1")
            AddOptionsItemRecord(1, 1, "CheckBox", "chkMultiTrack", "Multi Track", "-1", "-1", True, False, "-1", "MainScreenDisplay", 9, 5, 2, "Alpahnumeric", "-1", "-1")
            ' The four view RadioButtons share FK_ReferenceId 2 and the same group pair. Reference
            ' row 2 defaults to "optDetails", which is the ControlName of one of them, so the
            ' stored value names the selected button. PostSaveProcess holds two names joined by
            ' "~".
            AddOptionsItemRecord(2, 1, "RadioButton", "optSmallThumbnails", "Small Thumbnails", "-1", "-1", True, False, "-1", "RebuildViewMenu~MainScreenDisplay", 2, 5, 2, "Alpahnumeric", "-1", "-1")
            AddOptionsItemRecord(3, 1, "RadioButton", "optLargeThumbnails", "Large Thumbnails", "-1", "-1", True, False, "-1", "RebuildViewMenu~MainScreenDisplay", 2, 5, 2, "Alpahnumeric", "-1", "-1")
            ' Sequence values 2 and 3 also appear under column 1, so Sequence alone does not order
            ' these four buttons; the column value is needed as well.
            AddOptionsItemRecord(2, 1.5, "RadioButton", "optMediumThumbnails", "Medium Thumbnails", "-1", "-1", True, False, "-1", "RebuildViewMenu~MainScreenDisplay", 2, 5, 2, "Alpahnumeric", "-1", "-1")
            AddOptionsItemRecord(3, 1.5, "RadioButton", "optDetails", "Details", "-1", "-1", True, False, "-1", "RebuildViewMenu~MainScreenDisplay", 2, 5, 2, "Alpahnumeric", "-1", "-1")

            ' The three toolbar CheckBoxes share group 5 and subgroup 6 but point at separate
            ' Reference rows 18, 19 and 14, each of which defaults to True.
            AddOptionsItemRecord(1, 1, "CheckBox", "chkMainToolbar", "Main", "-1", "-1", True, False, "-1", "DisplayToolbars", 18, 5, 6, "Alpahnumeric", "-1", "-1")
            AddOptionsItemRecord(1, 1.5, "CheckBox", "chkTreeviewToolbar", "Filter", "-1", "-1", True, False, "-1", "DisplayToolbars", 19, 5, 6, "Alpahnumeric", "-1", "-1")
            AddOptionsItemRecord(2, 1.5, "CheckBox", "chkAlphabeticTreeviewFilter", "Alphabetic Filter", "-1", "-1", True, False, "-1", "DisplayToolbars", 14, 5, 6, "Alpahnumeric", "-1", "-1")

            ' Paged and Scrollable both write Reference row 15, which defaults to "optPaged".
            AddOptionsItemRecord(1, 1, "RadioButton", "optPaged", "Paged", "-1", "-1", True, False, "-1", "SetThumbnailPanelsScrollbarStatus~MainScreenDisplay", 15, 5, 3, "Alpahnumeric", "-1", "-1")
            AddOptionsItemRecord(1, 1.5, "RadioButton", "optScrollable", "Scrollable", "-1", "-1", True, False, "-1", "SetThumbnailPanelsScrollbarStatus~MainScreenDisplay", 15, 5, 3, "Alpahnumeric", "-1", "-1")

            ' "System Colours" is the only AdditionalItem in this method that is not "-1". The
            ' query lists scheme names ordered by DefaultScheme and then Name, and Reference row
            ' 12 defaults to "Blue (Default)".
            AddOptionsItemRecord(1, 1, "ComboBox", "cmbColourScheme", "Selected Colour Scheme", "System Colours", "SELECT ColourScheme.Name AS DisplayText FROM ColourScheme ORDER BY ColourScheme.DefaultScheme, ColourScheme.Name", True, False, "-1", "ReloadColourScheme", 12, 1, 5, "Alpahnumeric", "-1", "-1")

            ' The folder TextBoxes are the only rows that pass True for BrowseDirectoryBox and
            ' supply a description. All other rows pass False with "-1".
            AddOptionsItemRecord(1, 1, "TextBox", "txtMusicFolder", "Music Folder", "-1", "-1", True, True, "Select a location for the new music folder", "RenameMusicDirectories", 32, 20, 21, "Alpahnumeric", "-1", "-1")
            AddOptionsItemRecord(1, 1, "TextBox", "txtMusicImportFolder", "Import Music Folder", "-1", "-1", True, True, "Select a location for the folder to import music from", "LoadImportMusicSettings", 29, 10, 11, "Alpahnumeric", "-1", "-1")
            AddOptionsItemRecord(1, 1, "TextBox", "txtImageImportFolder", "Import Image Folder", "-1", "-1", True, True, "Select a location for the folder to import images from", "LoadImportImageSettings", 24, 10, 10, "Alpahnumeric", "-1", "-1")
            ' Shares group 10 and subgroup 11 with the import music folder. It points at Reference
            ' row 35, which defaults to False.
            AddOptionsItemRecord(2, 1, "CheckBox", "chkCopyImportedMusicToMusicFolder", "Copy To Music Folder", "-1", "-1", True, False, "-1", "LoadImportMusicSettings", 35, 10, 11, "Alpahnumeric", "-1", "-1")
            AddOptionsItemRecord(1, 1, "CheckBox", "chkSaveLogs", "Save Logs", "-1", "-1", True, False, "-1", "LoadImportLogSettings", 52, 10, 12, "Alpahnumeric", "-1", "-1")

            AddOptionsItemRecord(2, 1, "CheckBox", "chkMusicPlayer", "Music Player", "-1", "-1", True, False, "-1", "DisplayToolbars", 30, 5, 6, "Alpahnumeric", "-1", "-1")

            ' The three Composer buttons all write Reference row 40, which defaults to
            ' "optComposerDisplayName".
            AddOptionsItemRecord(1, 1, "RadioButton", "optComposerName", "Composer Name", "-1", "-1", True, False, "-1", "MainScreenDisplay", 40, 5, 7, "Alpahnumeric", "-1", "-1")
            AddOptionsItemRecord(2, 1, "RadioButton", "optComposerSortName", "Composer Sort Name", "-1", "-1", True, False, "-1", "MainScreenDisplay", 40, 5, 7, "Alpahnumeric", "-1", "-1")
            AddOptionsItemRecord(1, 1.5, "RadioButton", "optComposerDisplayName", "Composer Display Name", "-1", "-1", True, False, "-1", "MainScreenDisplay", 40, 5, 7, "Alpahnumeric", "-1", "-1")

            ' The four update buttons pass False for TrimContents and "-1" for PostSaveProcess.
            ' They write Reference row 45, which defaults to "optWeekly".
            AddOptionsItemRecord(1, 1, "RadioButton", "optNever", "Never", "-1", "-1", False, False, "-1", "-1", 45, 1, 22, "Alpahnumeric", "-1", "-1")
            AddOptionsItemRecord(2, 1, "RadioButton", "optDaily", "Daily", "-1", "-1", False, False, "-1", "-1", 45, 1, 22, "Alpahnumeric", "-1", "-1")
            AddOptionsItemRecord(3, 1, "RadioButton", "optWeekly", "Weekly", "-1", "-1", False, False, "-1", "-1", 45, 1, 22, "Alpahnumeric", "-1", "-1")
            AddOptionsItemRecord(4, 1, "RadioButton", "optMonthly", "Monthly", "-1", "-1", False, False, "-1", "-1", 45, 1, 22, "Alpahnumeric", "-1", "-1")

            AddOptionsItemRecord(1, 1, "CheckBox", "chkCompressDatabaseBackups", "Compress Catalogue", "-1", "-1", False, False, "-1", "LoadDatabaseSettings", 47, 1, 23, "Alpahnumeric", "-1", "-1")
            AddOptionsItemRecord(1, 1, "CheckBox", "chkAddTrackWhenAddSong", "Automatically Add Track", "-1", "-1", True, False, "-1", "LoadSongSettings", 23, 40, 31, "Alpahnumeric", "-1", "-1")
            ' Although the name has an opt prefix, this row is typed CheckBox. It points at
            ' Reference row 48, whose default is False.
            AddOptionsItemRecord(2, 1, "CheckBox", "optRetainLyrics", "Retain Instrumental", "-1", "-1", True, False, "-1", "LoadSongSettings", 48, 40, 31, "Alpahnumeric", "-1", "-1")

            ' Numeric rows give MinValue and MaxValue as text, while unbounded rows pass "-1".
            ' Opacity allows 0 to 255, and its Reference row 27 defaults to "200", which is inside
            ' that range.
            AddOptionsItemRecord(1, 1, "TextBox", "txtReportOpacity", "Opacity", "-1", "-1", True, False, "-1", "LoadReportSettings", 27, 50, 41, "Numeric", "0", "255")
            ' Width allows 5000 to 9250 against the row 49 default of 6360. Height allows 5000 to
            ' 13000 against the row 50 default of 6530. Tracks allow 0 to 50 against the row 51
            ' default of 22.
            AddOptionsItemRecord(2, 1, "TextBox", "txtCdWalletWidth", "CD Wallet Width (pixels)", "-1", "-1", True, False, "-1", "LoadReportSettings", 49, 50, 41, "Numeric", "5000", "9250")
            AddOptionsItemRecord(3, 1, "TextBox", "txtCdWalletHeight", "CD Wallet Height (pixels)", "-1", "-1", True, False, "-1", "LoadReportSettings", 50, 50, 41, "Numeric", "5000", "13000")
            AddOptionsItemRecord(4, 1, "TextBox", "txtCdMaxTracksPerCover", "Max Tracks Per Cover", "-1", "-1", True, False, "-1", "LoadReportSettings", 51, 50, 41, "Numeric", "0", "50")

            ' Closes the recordset opened by SelectAllRecords. This runs only when every insert
            ' succeeds, because the Catch below does not close it.
            CloseRecordSet(rsOptionsItems)
        Catch ex As Exception
            ' Failures here go to ErrorProcess with the exception. Packaging and RecordLabel
            ' instead call CreateDatabaseErrorProcessing with no argument.
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds Packaging as a two-column table and adds no rows.
    ''' </summary>
    Private Sub AddPackagingTable(ByVal catQuataBexDatabase As ADOX.Catalog)
        'PURPOSE: Create Packaging Table
        Try
            ' The bound 1 gives two slots, one for ID and one for Name.
            ReDim TableFields(1)
            Dim I As Integer = 0
            Dim TableName As String = "Packaging"

            Try 'insert the following line if another table update is added as a subsequent version 
                DeleteTable(catQuataBexDatabase, TableName)
            Catch ex As Exception
            End Try

            AddRowToTableFieldsArray(I, "ID", ADOX.DataTypeEnum.adInteger, 4, True, True, False)
            AddRowToTableFieldsArray(I, "Name", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)

            CreateTable(catQuataBexDatabase, TableFields, TableName)
        Catch ex As Exception
            ' Failures are reported through CreateDatabaseErrorProcessing, which receives no
            ' exception details.
            CreateDatabaseErrorProcessing()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds Picture with nine columns and adds no rows.
    ''' </summary>
    Private Sub AddPictureTable(ByVal catQuataBexDatabase As ADOX.Catalog)
        'PURPOSE: Create Picture Table
        Try
            ' The bound 8 gives nine slots, one per column below.
            ReDim TableFields(8)
            Dim I As Integer = 0
            Dim TableName As String = "Picture"

            Try 'insert the following line if another table update is added as a subsequent version 
                DeleteTable(catQuataBexDatabase, TableName)
            Catch ex As Exception
            End Try

            AddRowToTableFieldsArray(I, "ID", ADOX.DataTypeEnum.adInteger, 4, True, True, False)
            ' SourceID is the only column in this table that passes True as the last flag, the
            ' same setting RecordLabel gives its Name column.
            AddRowToTableFieldsArray(I, "SourceID", ADOX.DataTypeEnum.adInteger, 4, False, False, True)
            AddRowToTableFieldsArray(I, "SourceType", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(I, "Sequence", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
            ' The directory and the file name are kept in separate long text columns.
            AddRowToTableFieldsArray(I, "PictureDirectory", ADOX.DataTypeEnum.adLongVarWChar, 536870910, False, False, False)
            AddRowToTableFieldsArray(I, "PictureFileName", ADOX.DataTypeEnum.adLongVarWChar, 536870910, False, False, False)
            AddRowToTableFieldsArray(I, "Caption", ADOX.DataTypeEnum.adVarWChar, 255, False, False, False)
            AddRowToTableFieldsArray(I, "Notes", ADOX.DataTypeEnum.adLongVarWChar, 536870910, False, False, False)
            AddRowToTableFieldsArray(I, "Default", ADOX.DataTypeEnum.adBoolean, 1, False, False, False)

            CreateTable(catQuataBexDatabase, TableFields, TableName)
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds RecordLabel with ID and Name and adds no rows.
    ''' </summary>
    Private Sub AddRecordLabelTable(ByVal catQuataBexDatabase As ADOX.Catalog)
        'PURPOSE: Create Record Label Table
        Try
            ReDim TableFields(1)
            Dim I As Integer = 0
            Dim TableName As String = "RecordLabel"

            Try 'insert the following line if another table update is added as a subsequent version 
                DeleteTable(catQuataBexDatabase, TableName)
            Catch ex As Exception
            End Try

            AddRowToTableFieldsArray(I, "ID", ADOX.DataTypeEnum.adInteger, 4, True, True, False)
            AddRowToTableFieldsArray(I, "Name", ADOX.DataTypeEnum.adVarWChar, 50, False, False, True)

            CreateTable(catQuataBexDatabase, TableFields, TableName)
        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds Reference while keeping existing values. If the table exists, each ID and Details
    ''' pair is copied out and the table is dropped. The table is then recreated and the default
    ''' rows are written. Finally the saved Details values are written back over rows with matching
    ''' IDs.
    ''' </summary>
    Private Sub AddReferenceTable(ByVal catQuataBexDatabase As ADOX.Catalog)
        'PURPOSE: Create Reference Table
        Try
            ReDim TableFields(5)
            Dim I As Integer = 0
            Dim TableName As String = "Reference"
            ' Each row of this array holds one saved record: column 0 is the ID and column 1 is
            ' the Details text, both stored as strings.
            Dim Reference(0, 0) As String
            Dim ReferenceCount As Short = 0
            ' Becomes True only after the table lookup succeeds. On a new catalog it stays False,
            ' and the restore step at the end is skipped.
            Dim RefTableUpdate As Boolean = False

            'store existing Reference information, if it exists and remove table
            Try
                ' Indexing Tables with a missing name throws, and the empty Catch absorbs that.
                ' This is how a first build is told apart from a rebuild of an existing table.
                If catQuataBexDatabase.Tables(TableName).Columns.Count > 0 Then
                    'store existing information
                    RefTableUpdate = True
                    SelectAllRecords(rsTemp, TableName)
                    ' An upper bound of RecordCount - 1 gives one slot per row; for example, three
                    ' rows give indexes 0 to 2.
                    ReDim Reference(rsTemp.RecordCount - 1, 1)
                    Do Until rsTemp.EOF = True
                        Reference(ReferenceCount, 0) = rsTemp.Fields("ID").Value
                        Reference(ReferenceCount, 1) = rsTemp.Fields("Details").Value
                        ReferenceCount += 1
                        rsTemp.MoveNext()
                    Loop
                    CloseRecordSet(rsTemp)
                    rsTemp = Nothing

                    ' The table is dropped only after every row has been copied and the recordset
                    ' closed.
                    DeleteTable(catQuataBexDatabase, TableName)
                End If
            Catch
            End Try

            'Create Table
            AddRowToTableFieldsArray(I, "ID", ADOX.DataTypeEnum.adInteger, 4, True, False, False)
            AddRowToTableFieldsArray(I, "Type", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(I, "Code", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(I, "SubCode", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(I, "Details", ADOX.DataTypeEnum.adLongVarWChar, 536870910, False, False, False)
            AddRowToTableFieldsArray(I, "Notes", ADOX.DataTypeEnum.adVarWChar, 255, False, False, False)

            CreateTable(catQuataBexDatabase, TableFields, TableName)

            'populate table
            SelectAllRecords(rsReference, TableName)

            Dim MyMusicFolder As String

            'set My Music folder location
            Try 'My mp3 folder may not exist
                ' If the special folder lookup throws, "C:\" is used instead, so rows 37 and 41
                ' still receive a path.
                MyMusicFolder = My.Computer.FileSystem.SpecialDirectories.MyMusic
            Catch ex As Exception
                MyMusicFolder = "C:\"
            End Try

            ' IDs are given explicitly and are not contiguous: 7, 8 and 13 are never created.
            ' Saved values under those IDs therefore find no match in the restore step and are
            ' lost.
            AddReferenceRecord(1, "Treeview", "DefaultTreeview", "", "Artist / Media / Album", "")
            AddReferenceRecord(2, "View", "SelectedView", "", "optDetails", "")
            ' Details arguments mix strings, numbers and Booleans, and all of them go into the
            ' long text Details column.
            AddReferenceRecord(3, "Picture", "MaxNumberPictures", "Wide", 5, "")
            AddReferenceRecord(4, "Picture", "MaxNumberPictures", "High", 5, "")
            AddReferenceRecord(5, "Picture", "SelectedNumberPictures", "Wide", 3, "")
            AddReferenceRecord(6, "Picture", "SelectedNumberPictures", "High", 3, "")

            AddReferenceRecord(9, "View", "Display", "MultiTrack", True, "")
            AddReferenceRecord(10, "Picture", "Directory", "", (strDefaultDir & "\Images\"), "")
            AddReferenceRecord(11, "Treeview", "ShowIcons", "", True, "")
            AddReferenceRecord(12, "ColourScheme", "Selected", "", "Blue (Default)", "")
            AddReferenceRecord(14, "View", "Toolbar", "ToolbarAlphabeticFilter", True, "")
            AddReferenceRecord(15, "View", "Thumbnails", "", "optPaged", "")
            AddReferenceRecord(16, "Preferences", "Startup", "Maximised", True, "")
            AddReferenceRecord(17, "Picture", "Thumbnail", "Suffix", " - small", "")
            AddReferenceRecord(18, "View", "Toolbar", "ToolbarMain", True, "")
            AddReferenceRecord(19, "View", "Toolbar", "ToolbarFilter", True, "")
            AddReferenceRecord(20, "View", "Toolbar", "ToolbarLocked", False, "")
            AddReferenceRecord(21, "Picture", "AlbumArtSubDirectory", "", "\AlbumArt\", "")
            AddReferenceRecord(22, "Picture", "ArtistSubDirectory", "", "\Artist\", "")
            AddReferenceRecord(23, "Song", "AddTrack", "", True, "")
            AddReferenceRecord(24, "ImportImage", "DirectoryToImport", "", (strDefaultDir & "\Images\"), "")
            AddReferenceRecord(25, "ImportImage", "NumberOfDigitsToRemove", "", "3", "")
            AddReferenceRecord(26, "Track", "BonusText", "", "Bonus Tracks", "")
            AddReferenceRecord(27, "Report", "Opacity", "", "200", "")
            AddReferenceRecord(28, "Picture", "ThumbnailPictureMaxSize", "", "40", "")
            AddReferenceRecord(29, "ImportMusic", "DirectoryToImport", "", (strDefaultDir & "\Media\"), "")
            AddReferenceRecord(30, "View", "Toolbar", "ToolbarMusicPlayer", True, "")
            AddReferenceRecord(31, "MusicPlayer", "DisplayLengthPlayed", "", True, "")
            AddReferenceRecord(32, "Music", "Directory", "", (strDefaultDir & "\Music\"), "")
            AddReferenceRecord(33, "MusicPlayer", "Volume", "", 5, "")
            AddReferenceRecord(34, "MusicPlayer", "Volume", "Muted", False, "")
            AddReferenceRecord(35, "ImportMusic", "CopyImportedMusicToMusicFolder", "", False, "")
            AddReferenceRecord(36, "MergeComposer", "DeleteComposer", "", True, "")
            ' Built from the music folder plus a fixed relative path to the library file.
            AddReferenceRecord(37, "Itunes", "ItunesMusicLibraryXML", "Location", (MyMusicFolder & "\iTunes\iTunes Music Library.xml"), "")
            AddReferenceRecord(38, "Itunes", "ItunesMusicLibraryXML", "AppendOnly", True, "")
            AddReferenceRecord(39, "Itunes", "ItunesMusicLibraryXML", "LastTrackIDLoaded", "0", "")
            AddReferenceRecord(40, "View", "Composer", "DisplayFormat", "optComposerDisplayName", "")
            AddReferenceRecord(41, "MP3", "MusicFolder", "", MyMusicFolder, "")
            AddReferenceRecord(42, "MP3", "MusicFolder", "AppendOnly", True, "")
            ' Built from the application title, so a different title gives a different default
            ' file name.
            AddReferenceRecord(43, "Export", "FileLocation", "", (strDefaultDir & "\Export\" & My.Application.Info.Title & " Export.xml"), "")
            AddReferenceRecord(44, "Catalogue", "ExportedAlbums", "Directory", (strDefaultDir & "\Export\"), "")
            AddReferenceRecord(45, "Update", "AutoUpdate", "Setting", "optWeekly", "")
            ' Day, month and year are joined by slashes with no zero padding, day first, so
            ' single-digit parts take one character.
            AddReferenceRecord(46, "Update", "AutoUpdate", "LastCheck", Now.Day & "/" & Now.Month & "/" & Now.Year, "")
            AddReferenceRecord(47, "Database", "Backup", "Compress", False, "")
            AddReferenceRecord(48, "Song", "RetainLyrics", "", False, "")
            AddReferenceRecord(49, "Report", "AlbumCover", "Width", 6360, "")
            AddReferenceRecord(50, "Report", "AlbumCover", "Height", 6530, "")
            AddReferenceRecord(51, "Report", "AlbumCover", "MaxTracksPerCover", 22, "")
            AddReferenceRecord(52, "Logs", "SaveLogs", "", True, "")
            ' The defaults are written and the recordset is closed before the restore step reopens
            ' the table.
            CloseRecordSet(rsReference)

            'put Reference details back into database
            If RefTableUpdate = True Then
                ' Reopened so that the new default rows can be filtered by ID.
                SelectAllRecords(rsReference, TableName)
                ReferenceCount = 0
                For ReferenceCount = 0 To UBound(Reference)
                    ' Filtering on each saved ID leaves zero or one row, and Details is
                    ' overwritten only on exactly one match. For example, a saved ID 27 holding
                    ' "180" replaces the new default "200". Type, Code, SubCode and Notes keep
                    ' their new defaults.
                    rsReference.Filter = "ID = " & Reference(ReferenceCount, 0)
                    If rsReference.RecordCount = 1 Then
                        rsReference.Fields("Details").Value = Reference(ReferenceCount, 1)
                        rsReference.Update()
                    End If
                Next
                CloseRecordSet(rsReference)
            End If
        Catch ex As Exception
            ' Any failure while creating, seeding or restoring goes to ErrorProcess. Rows written
            ' before the failure stay in the table.
            Call ErrorProcess(ex)
        End Try
    End Sub

End Module
