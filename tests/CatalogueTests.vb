' The catalogue jobs (new, open, compact, backup) through the routines below their dialogs, and
' the recordset rules and Jet SQL forms they rest on, on catalogues the program's create path makes.
Public Class CatalogueTests

    Private Const Name As String = "Test.mdb"
    Private Shared ReadOnly Folder As String = NewFolder()

    Private Shared Function NewFolder() As String
        ' The directory ends with a separator, as the program keeps it (strDataBaseDirectory & name).
        Dim dir = Path.Combine(Path.GetTempPath(), "QuataBexCatalogue" & Guid.NewGuid.ToString("N")) & "/"
        Assert.True(Open(dir, True))
        Return dir
    End Function

    ' What CreateDatabase / LoadDatabase do once the dialog has given the path.
    Private Shared Function Open(dir As String, Optional create As Boolean = False) As Boolean
        CloseAllRecordSet()
        CloseDatabase()
        strDataBaseDirectory = dir
        strDatabaseName = Name
        Return modMain.Main(True, create)
    End Function

    Private Shared Function Rows(sql As String) As DataTable
        Return ConvertRecordSetToDataTable(SelectGenericSQL(sql))
    End Function

    <Fact>
    Public Sub NewCatalogueIsBuiltSeededAndAtTheProgramsVersion()
        Dim dir = Path.Combine(Path.GetTempPath(), "QuataBexCatalogue" & Guid.NewGuid.ToString("N")) & "/"
        Assert.True(Open(dir, True))
        Assert.Equal(dir & Name, strDataSource)
        ' UpdateVersion wrote the one row of the keyless Version table.
        Dim v = Rows("SELECT * FROM Version")
        Assert.Equal(1, v.Rows.Count)
        Assert.Equal("1.6.1.0", String.Join(".", v.Rows(0).ItemArray))
        ' The main window's menus, context menus, grids and options come from these seeded tables.
        Assert.Equal(41, Rows("SELECT * FROM Menu").Rows.Count)
        Assert.Equal(582, Rows("SELECT * FROM ContextMenu").Rows.Count)
        Assert.Equal(240, Rows("SELECT * FROM DataGridProperties").Rows.Count)
        Assert.Equal(38, Rows("SELECT * FROM Options_Items").Rows.Count)
        Assert.Equal(1, rsVersion.State)
    End Sub

    <Fact>
    Public Sub EverySavedQueryOfANewCatalogueRuns()
        Assert.True(Open(Folder))
        Dim views = Rows("SELECT name FROM sqlite_master WHERE type = 'view'")
        ' Upgrade steps 1.3.0.0 and 1.4.4.0 delete three report queries; the query rebuild adds them back.
        Assert.Equal(77, views.Rows.Count)
        For Each r As DataRow In views.Rows
            Assert.Equal(1, SelectGenericSQL("SELECT * FROM [" & r(0) & "]").State)
        Next
    End Sub

    <Fact>
    Public Sub SavedSettingsOpenTheCatalogueAtTheNextStart()
        CloseAllRecordSet()
        CloseDatabase()
        strDataBaseDirectory = "" : strDatabaseName = "" : strDataSource = ""
        Global.QuataBex.My.MySettings.Default.DatabaseDirectory = Folder
        Global.QuataBex.My.MySettings.Default.DatabaseName = Name
        Assert.True(modMain.Main(False, False))
        Assert.Equal(Folder & Name, strDataSource)
        Assert.Equal(1, mCN.State)
    End Sub

    <Fact>
    Public Sub CompactWithBackupLeavesACatalogueThatOpens()
        Assert.True(Open(Folder))
        ' CompactCatalogueProcess below its Yes/No question.
        CloseAllRecordSet()
        CloseDatabase()
        CompactJetDatabase(strDataBaseDirectory, strDatabaseName, True)
        Assert.Contains(Directory.GetFiles(Folder & "Backups"), Function(f) f.EndsWith(" " & Name))
        Assert.True(modMain.Main(True, False))
        Assert.Equal(41, Rows("SELECT * FROM Menu").Rows.Count)
    End Sub

    <Fact>
    Public Sub CompressedBackupIsAZipOfTheCatalogue()
        Assert.True(Open(Folder))
        clsReferenceData.DatabaseBackupCompress = True
        Try
            modCatalogueUtilities.BackupCatalogueProcess(New frmProgress)
        Finally
            clsReferenceData.DatabaseBackupCompress = False
        End Try
        Dim zip = Directory.GetFiles(Folder & "Backups", "*.zip").Single
        ' A zip (local file header "PK" 3 4) holding the catalogue by its name.
        Dim bytes = System.Text.Encoding.ASCII.GetString(File.ReadAllBytes(zip))
        Assert.StartsWith("PK" & ChrW(3) & ChrW(4), bytes)
        Assert.Contains(Name, bytes)
        Assert.Equal(1, mCN.State)
    End Sub

    <Fact>
    Public Sub KeylessTableRowsAreWrittenEditedAndDeletedOneByOne()
        Assert.True(Open(Folder))
        Dim rs As ADODB.Recordset = Nothing
        SelectAllRecords(rs, "TrackArtist")
        ' AddNew without Update, then an edit committed by moving, as the import and maintain code do.
        For i = 1 To 3
            rs.AddNew()
            rs!FK_TrackID = 900 : rs!FK_ArtistID = i : rs!Sequence = i : rs!FK_ArtistRoleID = 0
        Next
        rs.Filter = "fk_trackid = 900 and sequence >= 2"
        rs.Fields("Sequence").Value = 7
        rs.MoveNext()
        rs.Delete(ADODB.AffectEnum.adAffectCurrent)
        rs.MoveNext()
        Assert.True(rs.EOF)
        Dim t = Rows("SELECT * FROM TrackArtist WHERE FK_TrackID = 900 ORDER BY Sequence")
        Assert.Equal({1, 7}, t.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("Sequence"))).ToArray)
    End Sub

    <Fact>
    Public Sub NewIdIsReadAfterUpdateAndAFilterIsASnapshot()
        Assert.True(Open(Folder))
        Dim rs As ADODB.Recordset = Nothing
        SelectAllRecords(rs, "Genre")
        rs.AddNew()
        rs.Fields("Name").Value = "Jazz"
        rs.Update()
        Dim id = rs.Fields("id").Value
        Assert.True(id > 0)
        rs.Filter = "Name = 'Jazz' and ID = " & id
        rs.Fields("name").Value = "Blues"
        rs.MoveFirst()
        Assert.Equal(1, rs.RecordCount)
        rs.Filter = "Name = 'Jazz'"
        Assert.Equal(0, rs.RecordCount)
        Assert.Equal("Blues", Rows("SELECT * FROM Genre WHERE ID = " & id).Rows(0)("Name"))
    End Sub

    <Fact>
    Public Sub JetConcatenationTreatsNullAsEmptyInTheSongList()
        Assert.True(Open(Folder))
        SelectGenericSQL("INSERT INTO Composer (Name, Sortname, DisplayName) VALUES ('Lennon', 'Lennon', 'Lennon')")
        SelectGenericSQL("INSERT INTO Song (Name, Sortname) VALUES ('Help', 'Help')")
        SelectGenericSQL("INSERT INTO Song (Name, Sortname) VALUES ('Quiet', 'Quiet')")
        Dim song = Rows("SELECT * FROM Song WHERE Name = 'Help'").Rows(0)("ID")
        Dim composer = Rows("SELECT * FROM Composer WHERE Name = 'Lennon'").Rows(0)("ID")
        SelectGenericSQL("INSERT INTO SongComposer (FK_SongID, FK_ComposerID, FK_ComposerRoleID, Sequence) VALUES (" & song & ", " & composer & ", 0, 1)")
        Dim list = Rows("SELECT * FROM SelectionList_Song WHERE Name IN ('Help', 'Quiet') ORDER BY Name")
        ' One composer: Name2 and Name3 are Null and join as "" (SQLite's || would give Null).
        Assert.Equal("Lennon", list.Rows(0)("ComposerName"))
        Assert.Equal("", list.Rows(1)("ComposerName"))
    End Sub

    <Fact>
    Public Sub UpgradeStepStatementsRunInTheirJetForms()
        Assert.True(Open(Folder))
        SelectGenericSQL("INSERT INTO Discography (Name) VALUES (' ')")
        SelectGenericSQL("INSERT INTO MediaType (Name) VALUES ('Minidisc')")
        ' As UpgradeToVersion_1_4_4_0 and UpgradeToVersion_1_3_0_0 write them.
        Assert.Equal(0, SelectGenericSQL("DELETE * FROM Discography WHERE len(trim(Name)) = 0").State)
        SelectGenericSQL("UPDATE MediaType SET MediaType.AllowEdit = True WHERE MediaType.Name <> 'CD' AND  MediaType.Name <> 'CD-R' AND MediaType.Name <> 'Vinyl' AND MediaType.Name <> 'iTunes' AND  MediaType.Name <> 'MP3' AND MediaType.Name <> 'Cassette Tape'")
        Assert.Equal(0, Rows("SELECT * FROM Discography").Rows.Count)
        Dim rs As ADODB.Recordset = Nothing
        SelectAllRecords(rs, "MediaType")
        rs.Filter = "AllowEdit = True"
        Assert.Equal(1, rs.RecordCount)
        Assert.Equal("Minidisc", rs!Name.Value)
    End Sub

    <Fact>
    Public Sub FabricatedRecordsetCopiesRowsAndConvertsBooleansAndNulls()
        Assert.True(Open(Folder))
        SelectGenericSQL("INSERT INTO ArtistType (Name, [Default]) VALUES ('Band', True)")
        Dim rs = SelectGenericSQL("SELECT * FROM ArtistType")
        Dim rsNew As New ADODB.Recordset
        CreateRecordset(rs, rsNew)
        rsNew.Open()
        AddRowToRecordset(rs, rsNew)
        Dim dt = ConvertRecordSetToDataTable(rsNew)
        Assert.Equal("a", dt.Rows(0)("Default"))
        Assert.Equal("Band", dt.Rows(0)("Name"))
        ' A Null number is copied as 0.
        Assert.Equal(0, dt.Rows(0)("FK_SortnameFormattingID"))
        ' CloseRecordSet swaps in a new recordset only when Close succeeds.
        Dim before = rsNew
        CloseRecordSet(rsNew)
        Assert.NotSame(before, rsNew)
        before = rsNew
        CloseRecordSet(rsNew)
        Assert.Same(before, rsNew)
    End Sub

End Class
