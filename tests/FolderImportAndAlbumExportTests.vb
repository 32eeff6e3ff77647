''' <summary>
''' Music folders, images, album export and import: frmImportStatus's imports and the
''' album XML round trip, on catalogues made in a temp folder.
''' </summary>
Public Class FolderImportAndAlbumExportTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own temp folder. The
    ''' folder ends in "/" because catalogue and file paths below are formed as strDir &amp; name.
    ''' </summary>
    Private ReadOnly strDir As String = Path.Combine(Path.GetTempPath(), "folder-import-tests-" & Guid.NewGuid().ToString("N")) & "/"

    ''' <summary>
    ''' This is the ID of the "Compact Disc" media row in the open catalogue. AddAlbum puts every
    ''' album on it unless a test changes FK_MediaID afterwards.
    ''' </summary>
    Private intMedia As Integer

    ''' <summary>
    ''' The Music folder is made before the catalogue so that tests which copy imported files have a
    ''' target. Each test then starts on a new A.mdb.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(strDir & "Music")
        OpenCatalogue("A.mdb")
    End Sub

    ''' <summary>
    ''' Main(True, True) creates the catalogue at strDir &amp; strName and opens it, which also
    ''' fills the global recordsets used below. A second call, for example with B.mdb, leaves
    ''' A.mdb's files in the folder.
    ''' </summary>
    Private Sub OpenCatalogue(ByVal strName As String)
        strDataBaseDirectory = strDir
        strDatabaseName = strName
        Assert.True(modMain.Main(True, True))
        clsReferenceData.Import_SaveLogs = False
        intMedia = Row(rsMedia, "Name", "Compact Disc", "FK_MediaTypeID", 1)
    End Sub

    ''' <summary>Adds a row with every column filled, text "" and numbers 0 as the program's forms do, then the given values.</summary>
    Private Shared Function Row(ByVal rs As ADODB.Recordset, ByVal ParamArray arrValues() As Object) As Integer
        ' Every column except ID is filled before the given values are applied. ADO type codes
        ' from 200 upward (adVarChar, adLongVarChar, adVarWChar and their kin) get "", and every
        ' other type gets 0, so no column is left Null.
        rs.AddNew()
        For Each f As ADODB.Field In rs.Fields
            If UCase(f.Name) <> "ID" Then f.Value = If(f.Type >= 200, CObj(""), 0)
        Next
        ' The arguments come as name/value pairs, so ("Name", "Rock") sets Name to "Rock". An odd
        ' count makes arrValues(i + 1) run past the end and throw.
        For i As Integer = 0 To arrValues.Length - 1 Step 2
            rs.Fields(arrValues(i)).Value = arrValues(i + 1)
        Next
        rs.Update()
        ' The first field is read after Update, once the row has been written. Callers take this
        ' value as the new row's ID, and the recordset stays on that new row.
        Return rs.Fields(0).Value
    End Function

    ''' <summary>An album of one disc by one artist, a song per track.</summary>
    Private Function AddAlbum(ByVal strArtist As String, ByVal strAlbum As String, ByVal ParamArray arrTracks() As String) As Integer
        ' An artist is reused when one of that name already exists, so two albums by "Alpha" share
        ' one Artist row. The filter is reset to 0 (no filter) afterwards so later Row calls and
        ' the program see every artist.
        rsArtist.Filter = "Name = '" & strArtist & "'"
        Dim intArtist As Integer = If(rsArtist.RecordCount > 0, rsArtist.Fields("ID").Value, Row(rsArtist, "Name", strArtist, "SortName", strArtist))
        rsArtist.Filter = 0
        Dim intAlbum As Integer = Row(rsAlbum, "Name", strAlbum, "ReleaseYear", "2001", "FK_MediaID", intMedia)
        Row(rsAlbumArtist, "FK_ArtistID", intArtist, "FK_AlbumID", intAlbum, "Sequence", 1)
        Dim intDisc As Integer = Row(rsDisc, "Name", "Disc 1", "FK_AlbumID", intAlbum)
        ' Each track gets its own Song row and a TrackArtist row for the album's artist. For the
        ' third name, TrackNo is "3" while Sequence and SortTrackNo are the number 3.
        For i As Integer = 0 To arrTracks.Length - 1
            Dim intSong As Integer = Row(rsSong, "Name", arrTracks(i), "Sortname", arrTracks(i))
            Dim intTrack As Integer = Row(rsTrack, "Name", arrTracks(i), "FK_AlbumID", intAlbum, "FK_DiscID", intDisc, "FK_SongID", intSong, "TrackNo", CStr(i + 1), "Sequence", i + 1, "SortTrackNo", i + 1)
            Row(rsTrackArtist, "FK_TrackID", intTrack, "FK_ArtistID", intArtist, "Sequence", 1)
        Next
        Return intAlbum
    End Function

    Private Sub WriteFile(ByVal strFile As String, Optional ByVal intBytes As Integer = 10)
        Directory.CreateDirectory(Path.GetDirectoryName(strDir & strFile))
        ' A VB array is declared by its upper bound, so New Byte(intBytes - 1) holds exactly
        ' intBytes zero bytes: 10 by default, or 2000 for the large image test.
        File.WriteAllBytes(strDir & strFile, New Byte(intBytes - 1) {})
    End Sub

    ''' <summary>Sets what frmImportMusic / frmImportImages set, then opens frmImportStatus, whose Load runs the import.</summary>
    Private Sub RunImportStatus(ByVal strType As String, ByVal strDirectory As String)
        ' These globals are what the import dialogs leave for frmImportStatus. Show raises Load
        ' synchronously, so the whole import has finished by the time Show returns, and Using then
        ' disposes the form.
        strImportType = strType
        strImportDirectory = strDirectory
        strImportMusicFormat = ".mp3"
        arrImportImageKey = {"<All>"}
        Using frm As New frmImportStatus
            frm.Show()
        End Using
    End Sub

    ''' <summary>A progress dialog with a work list, as its Load fills one; ImportAlbums ticks items on it.</summary>
    Private Shared Function Progress() As frmProgress
        Dim frm As New frmProgress
        frm.txtWorkList.Text = "Catalogue"
        Return frm
    End Function

    ''' <summary>
    ''' Track names are unique within each test, so callers read fields from the first row the query
    ''' returns.
    ''' </summary>
    Private Shared Function Track(ByVal strName As String) As ADODB.Recordset
        Return SelectGenericSQL("SELECT * FROM Track WHERE Name = '" & strName & "'")
    End Function

    <Fact>
    Public Sub MusicFoldersUnderTheImportFolderArePairedWithTheirAlbumsAndAWrongFileCountChangesNothing()
        AddAlbum("Alpha", "First", "Morning", "Noon", "Dusk")
        AddAlbum("Beta", "Second", "Pebble", "Boulder")
        ' The files are written out of order so the assertions show that pairing follows file-name
        ' order, not creation order.
        For Each f As String In {"03 c.mp3", "01 a.mp3", "02 b.mp3"}
            WriteFile("import/Alpha/First/" & f)
        Next
        ' This folder sits directly under the import folder and holds three files, but album
        ' "Second" has only two tracks. It must therefore be left unpaired.
        For Each f As String In {"1.mp3", "2.mp3", "3.mp3"}
            WriteFile("import/Second/" & f)
        Next
        ' Without copying, tracks point at the files where they lie. The stored directory is the
        ' found folder followed by "\", which is why the expected path mixes "/" and "\".
        clsReferenceData.CopyImportedMusicToMusicFolder = False
        RunImportStatus("Import Music", strDir & "import\")
        Assert.Equal(strDir & "import/Alpha/First\", Track("Morning").Fields("MediaDirectory").Value)
        Assert.Equal("01 a.mp3", Track("Morning").Fields("MediaFileName").Value)
        Assert.Equal("03 c.mp3", Track("Dusk").Fields("MediaFileName").Value)
        ' Pebble keeps the "" that Row gave MediaDirectory, so the count mismatch wrote nothing
        ' for album Second.
        Assert.Equal("", Track("Pebble").Fields("MediaDirectory").Value)
    End Sub

    <Fact>
    Public Sub AnAlbumsFilesArePairedInNameOrderIgnoringCaseAndCopiedIntoAFolderNamedAfterTheirOwn()
        Dim intAlbum As Integer = AddAlbum("Alpha", "First", "One", "Two", "Three", "Four", "Five")
        ' Sorted ignoring case, the order is a1, B2, C3, d4, e5, which pairs them with One to
        ' Five. An ordinal sort would put B2 and C3 before a1 and shift every track.
        For Each f As String In {"e5.mp3", "B2.mp3", "d4.mp3", "a1.mp3", "C3.mp3"}
            WriteFile("import/Alpha/Take 1/" & f)
        Next
        clsReferenceData.CopyImportedMusicToMusicFolder = True
        clsReferenceData.MusicDirectory = strDir & "Music/"
        ' The album-level import pairs files with the album loaded into clsSelectedAlbum, so that
        ' album must be loaded before the import runs.
        PopulateAlbumClass(clsSelectedAlbum, intAlbum)
        RunImportStatus("Import Music For Album", strDir & "import/Alpha/Take 1\")
        Assert.Equal("B2.mp3", Track("Two").Fields("MediaFileName").Value)
        Assert.Equal("e5.mp3", Track("Five").Fields("MediaFileName").Value)
        ' The copy goes into MusicDirectory under the source folder's own name, "Take 1", not
        ' under the album's name "First".
        Assert.Equal(strDir & "Music/Take 1\", Track("Five").Fields("MediaDirectory").Value)
        Assert.True(File.Exists(strDir & "Music/Take 1/e5.mp3"))
    End Sub

    <Fact>
    Public Sub ImagesNamedAfterAlbumsAreRenamedMovedIntoTheArtistsAlbumArtAndLinked()
        Dim intFirst As Integer = AddAlbum("Alpha", "First", "Morning")
        AddAlbum("Beta", "Second", "Pebble")
        clsReferenceData.ImageDirectory = strDir & "Images/"
        clsReferenceData.AlbumArtSubDirecoty = "\AlbumArt\"
        clsReferenceData.PictureThumbnailFileNameSuffix = " - small"
        ' With three digits set, the trailing "001" is removed, so First001.jpg is linked as
        ' First.jpg. The " - small" suffix marks Second's gif as a thumbnail and not a full
        ' picture.
        clsReferenceData.ThumbnailPictureMaxSize = 1
        WriteFile("new/First001.jpg", 2000)
        WriteFile("new/Second - small.gif")
        WriteFile("new/Nowhere.jpg")
        intImportImageNoDigits = 3
        RunImportStatus("Import Images", strDir & "new\")
        Dim rs = SelectGenericSQL("SELECT * FROM Album ORDER BY ID")
        ' The album art folder is ImageDirectory, then the album artist's name, then
        ' AlbumArtSubDirecoty: here "Images/" + "Alpha" + "\AlbumArt\".
        Assert.Equal(strDir & "Images/Alpha\AlbumArt\", rs.Fields("PictureDirectory").Value)
        Assert.Equal("First.jpg", rs.Fields("PictureFileName").Value)
        rs.MoveNext()
        Assert.Equal("Second - small.gif", rs.Fields("PictureThumbnailFileName").Value)
        Assert.True(File.Exists(strDir & "Images/Beta/AlbumArt/Second - small.gif"))
        ' Linking also adds one Picture row for album First. Nowhere.jpg matches no album, so it
        ' stays where it was written.
        Assert.Equal(1, SelectGenericSQL("SELECT * FROM Picture WHERE SourceType = 'Album' AND SourceID = " & intFirst).RecordCount)
        Assert.True(File.Exists(strDir & "new/Nowhere.jpg"))
    End Sub

    <Fact>
    Public Sub TheExportListShowsEachAlbumsOwnValueBesideAnAlbumWithAnEmptyField()
        AddAlbum("Alpha", "First", "Morning")
        AddAlbum("Beta", "Second", "Pebble")
        ' First gets a value of 5 and Second gets Null. The second export row must then be empty
        ' and not repeat First's value.
        rsAlbum.Filter = "Name = 'First'" : rsAlbum.Fields("CurrentValue").Value = 5 : rsAlbum.Update()
        rsAlbum.Filter = "Name = 'Second'" : rsAlbum.Fields("CurrentValue").Value = DBNull.Value : rsAlbum.Update()
        rsAlbum.Filter = 0
        albumMajorUpdate()
        Using frm As New frmExportAlbum
            frm.Show()
            ' Prefixing "" turns a cell holding Nothing into "", so an empty cell compares equal
            ' to "".
            Dim arrValues = frm.dgvExportAlbum.Rows.Cast(Of Windows.Forms.DataGridViewRow).Select(Function(r) "" & CStr(r.Cells("CurrentValue").Value)).ToArray()
            Assert.StartsWith("£5", arrValues(0))
            Assert.Equal("", arrValues(1))
        End Using
    End Sub

    <Fact>
    Public Sub TheDownArrowInAFilterBoxMovesTheExportChoiceToTheNextAlbumAlone()
        AddAlbum("Alpha", "First", "Morning")
        AddAlbum("Beta", "Second", "Pebble")
        albumMajorUpdate()
        Using frm As New frmExportAlbum
            frm.Show()
            ' The key handler is private, so it is found by reflection with NonPublic and Instance
            ' and called as if the Down key were pressed in the artist filter box.
            GetType(frmExportAlbum).GetMethod("txtFilterArtist_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {frm.txtFilterArtistName, New Windows.Forms.KeyEventArgs(Windows.Forms.Keys.Down)})
            ' The check needs exactly one selected row, "Second", so the first album must be
            ' deselected as well as the next one selected.
            Assert.Equal({"Second"}, frm.dgvExportAlbum.SelectedRows.Cast(Of Windows.Forms.DataGridViewRow).Select(Function(r) CStr(r.Cells("Name").Value)))
        End Using
    End Sub

    <Fact>
    Public Sub ExportedAlbumsAreCataloguedIntoAnotherCatalogueWithArtistsSongsAndLookups()
        Dim intGenre As Integer = Row(rsGenre, "Name", "Rock")
        ' This local shadows the field. Only album First is moved onto this LP medium and given
        ' genre Rock.
        Dim intMedia As Integer = Row(rsMedia, "Name", "LP", "FK_MediaTypeID", 3)
        Dim intFirst As Integer = AddAlbum("Alpha", "First", "Morning", "Noon")
        Dim intSecond As Integer = AddAlbum("Beta", "Second", "Pebble")
        rsAlbum.Filter = "ID = " & intFirst
        rsAlbum.Fields("Fk_GenreID").Value = intGenre
        rsAlbum.Fields("FK_MediaID").Value = intMedia
        rsAlbum.Update()
        rsAlbum.Filter = 0
        clsReferenceData.ExportFileLocation = strDir & "albums.xml"
        ' ExportAlbums writes to ExportFileLocation. The XML outlives the switch of catalogue
        ' below because it sits in the shared temp folder.
        modImportExportCatalogue.ExportAlbums(Nothing, New ArrayList({intFirst, intSecond}), Progress())

        ' This creates a fresh B.mdb in the same folder, so IDs in B need not match A's. The
        ' import is therefore checked by names through joins.
        OpenCatalogue("B.mdb")
        modImportExportCatalogue.ImportAlbums(strDir & "albums.xml", Nothing, Progress())
        Dim rs = SelectGenericSQL("SELECT Track.Name, Song.Name AS SongName, Artist.Name AS ArtistName, Album.Name AS AlbumName FROM ((((Track INNER JOIN Song ON Track.FK_SongID = Song.ID) INNER JOIN TrackArtist ON TrackArtist.FK_TrackID = Track.ID) INNER JOIN Artist ON TrackArtist.FK_ArtistID = Artist.ID) INNER JOIN Album ON Track.FK_AlbumID = Album.ID) ORDER BY Track.ID")
        ' First's two tracks plus Second's one give three rows. Ordering by Track.ID then follows
        ' the order in which the import created them.
        Assert.Equal(3, rs.RecordCount)
        For Each arrExpected In {({"Morning", "Alpha", "First"}), ({"Noon", "Alpha", "First"}), ({"Pebble", "Beta", "Second"})}
            Assert.Equal(arrExpected, {rs.Fields("SongName").Value, rs.Fields("ArtistName").Value, rs.Fields("AlbumName").Value})
            rs.MoveNext()
        Next
        rs = SelectGenericSQL("SELECT Genre.Name AS GenreName, MediaType.Name AS TypeName FROM ((Album INNER JOIN Genre ON Album.Fk_GenreID = Genre.ID) INNER JOIN Media ON Album.FK_MediaID = Media.ID) INNER JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID")
        Assert.Equal("Rock", rs.Fields("GenreName").Value)
        Assert.Equal("Vinyl", rs.Fields("TypeName").Value)
    End Sub

    <Fact>
    Public Sub ANewArtistsPictureIsImportedBesideAnArtistReusedByName()
        Dim intFirst As Integer = AddAlbum("Alpha", "First", "Morning")
        Dim intSecond As Integer = AddAlbum("Beta", "Second", "Pebble")
        ' Only Beta has a picture in A.mdb. In B, Alpha already exists with its own picture
        ' alpha.jpg.
        Row(rsPicture, "SourceType", "Artist", "SourceID", SelectGenericSQL("SELECT ID FROM Artist WHERE Name = 'Beta'").Fields("ID").Value, "Sequence", 1, "PictureFileName", "beta.jpg")
        clsReferenceData.ExportFileLocation = strDir & "albums.xml"
        modImportExportCatalogue.ExportAlbums(Nothing, New ArrayList({intFirst, intSecond}), Progress())

        OpenCatalogue("B.mdb")
        AddAlbum("Alpha", "Known", "Tune")
        Row(rsPicture, "SourceType", "Artist", "SourceID", SelectGenericSQL("SELECT ID FROM Artist WHERE Name = 'Alpha'").Fields("ID").Value, "Sequence", 1, "PictureFileName", "alpha.jpg")
        modImportExportCatalogue.ImportAlbums(strDir & "albums.xml", Nothing, Progress())
        Dim rs = SelectGenericSQL("SELECT Picture.PictureFileName FROM Picture INNER JOIN Artist ON Picture.SourceID = Artist.ID WHERE Picture.SourceType = 'Artist' AND Artist.Name = 'Beta'")
        ' Beta is new to B, so it must arrive with exactly its one exported picture, beta.jpg.
        Assert.Equal(1, rs.RecordCount)
        Assert.Equal("beta.jpg", rs.Fields("PictureFileName").Value)
    End Sub

    <Fact>
    Public Sub AnImportedArtistOfAKnownNameIsReusedAndASongsComposersFollowIt()
        Dim intAlbum As Integer = AddAlbum("Alpha", "First", "Morning")
        Dim intComposer As Integer = Row(rsComposer, "Name", "Writer")
        ' rsSong is still on the row Row added last, the song "Morning", so its ID links the
        ' composer to that song.
        Row(rsSongComposer, "FK_SongID", rsSong.Fields("ID").Value, "FK_ComposerID", intComposer, "Sequence", 1)
        clsReferenceData.ExportFileLocation = strDir & "albums.xml"
        modImportExportCatalogue.ExportAlbums(Nothing, New ArrayList({intAlbum}), Progress())

        OpenCatalogue("B.mdb")
        AddAlbum("Zeta", "Other", "Song")
        AddAlbum("Alpha", "Known", "Tune")
        modImportExportCatalogue.ImportAlbums(strDir & "albums.xml", Nothing, Progress())
        ' B already has Zeta and Alpha, so importing Alpha again must reuse the existing row and
        ' leave two artists. Album First then lists that reused Alpha.
        Assert.Equal(2, SelectGenericSQL("SELECT * FROM Artist").RecordCount)
        Dim rs = SelectGenericSQL("SELECT Artist.Name FROM (Album INNER JOIN AlbumArtist ON AlbumArtist.FK_AlbumID = Album.ID) INNER JOIN Artist ON AlbumArtist.FK_ArtistID = Artist.ID WHERE Album.Name = 'First'")
        Assert.Equal("Alpha", rs.Fields("Name").Value)
        rs = SelectGenericSQL("SELECT Composer.Name FROM (Song INNER JOIN SongComposer ON SongComposer.FK_SongID = Song.ID) INNER JOIN Composer ON SongComposer.FK_ComposerID = Composer.ID WHERE Song.Name = 'Morning'")
        Assert.Equal("Writer", rs.Fields("Name").Value)
    End Sub

End Class
