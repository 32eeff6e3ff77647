''' <summary>
''' iTunes library and MP3 folder loading, tag reading, on a catalogue made in a temp folder.
''' </summary>
Public Class ImportExportTests

    ''' <summary>
    ''' Each test gets its own temp folder because xUnit makes a new instance of this class for
    ''' every test. The trailing "/" lets file names be appended directly, as in strDir &amp;
    ''' strFile.
    ''' </summary>
    Private ReadOnly strDir As String = Path.Combine(Path.GetTempPath(), "ie-tests-" & Guid.NewGuid().ToString("N")) & "/"

    Public Sub New()
        ' The directory and database name must be set before modMain.Main, so that the catalogue
        ' is created in this folder rather than in one left over from another test.
        Directory.CreateDirectory(strDir)
        strDataBaseDirectory = strDir
        strDatabaseName = "Test.mdb"
        Assert.True(modMain.Main(True, True))
    End Sub

    ''' <summary>An MP3 file of silence with an ID3v2.3 tag (padded) and/or an ID3v1.1 tag.</summary>
    '''<remarks>Version 4 frame sizes and every tag size are syncsafe (7 bits a byte); version 3 frame sizes use 8.</remarks>
    Private Function WriteMP3(ByVal strFile As String, ByVal arrFrames As String(,), ByVal strV1 As String, Optional ByVal bytVersion As Byte = 3, Optional ByVal intPadding As Integer = 100) As String
        ' The file is built in memory in this order: an optional ID3v2 header, then the frames,
        ' then padding, then 1000 zero bytes standing in for audio, then an optional 128-byte
        ' ID3v1 block at the very end.
        Dim ms As New MemoryStream
        If arrFrames IsNot Nothing Then
            Dim body As New MemoryStream
            For i As Integer = 0 To arrFrames.GetUpperBound(0)
                ' Each frame body is an encoding byte of 0 followed by the text as ASCII, so the
                ' frame size includes that extra byte. For example, "Morning" gives 8 bytes.
                Dim data() As Byte = Text.Encoding.ASCII.GetBytes(ChrW(0) & arrFrames(i, 1))
                ' Only the first four bytes of the frame ID are written, so every ID must be at
                ' least four characters long.
                body.Write(Text.Encoding.ASCII.GetBytes(arrFrames(i, 0)), 0, 4)
                ' For version 4 the size uses 7 bits a byte. For example, a 201-byte body gives
                ' 0,0,1,73. Read as 8-bit bytes, those same bytes mean 329, which runs past the
                ' frame.
                body.Write(SizeBytes(data.Length, If(bytVersion = 4, 7, 8)), 0, 4)
                ' These are the two frame flag bytes, both left clear.
                body.Write({0, 0}, 0, 2)
                body.Write(data, 0, data.Length)
            Next
            ' New Byte(intPadding) holds intPadding+1 bytes, but only intPadding of them are
            ' written. With a padding of 0, nothing is added, so the last frame ends exactly at
            ' the tag's end.
            body.Write(New Byte(intPadding) {}, 0, intPadding)
            ' This is the 10-byte header: "ID3" as ASCII codes, the major version, a revision of 0
            ' and a flags byte of 0. The four size bytes follow.
            ms.Write({73, 68, 51, bytVersion, 0, 0}, 0, 6)
            ' The tag size counts the frames and padding but not the 10-byte header, and it is
            ' always syncsafe. For long.mp3 the size is 20140, written as 0,1,29,44. Read with 8
            ' bits a byte, that becomes 73004, far past the file's roughly 21150 bytes.
            ms.Write(SizeBytes(CInt(body.Length), 7), 0, 4)
            body.WriteTo(ms)
        End If
        ms.Write(New Byte(999) {}, 0, 1000)
        ' Exactly 128 characters are taken from strV1, so the string must be at least that long.
        ' V1 produces exactly 128 when the year has four characters.
        If strV1 IsNot Nothing Then ms.Write(Text.Encoding.ASCII.GetBytes(strV1), 0, 128)
        Dim strPath As String = strDir & strFile
        Directory.CreateDirectory(Path.GetDirectoryName(strPath))
        File.WriteAllBytes(strPath, ms.ToArray())
        Return strPath
    End Function

    Private Shared Function SizeBytes(ByVal intSize As Integer, ByVal intBits As Integer) As Byte()
        Dim intMask As Integer = (1 << intBits) - 1
        ' The size is returned big-endian, one intBits-wide group per byte. In VB, * binds tighter
        ' than >>, which binds tighter than And. For example, 20000 with 7 bits gives 0,1,28,32,
        ' since 16384 + 28*128 + 32 = 20000.
        Return {CByte(intSize >> 3 * intBits And intMask), CByte(intSize >> 2 * intBits And intMask), CByte(intSize >> intBits And intMask), CByte(intSize And intMask)}
    End Function

    Private Shared Function V1(ByVal strTitle As String, ByVal strArtist As String, ByVal strAlbum As String, ByVal strYear As String, ByVal bytTrack As Byte, ByVal bytGenre As Byte) As String
        ' The layout is "TAG", then title, artist and album at 30 each, then the year, then 28
        ' comment zeros plus the zero byte that marks ID3v1.1, then the track and genre bytes.
        ' Fields longer than 30 characters are not cut, so they would shift everything after them.
        Return "TAG" & strTitle.PadRight(30, ChrW(0)) & strArtist.PadRight(30, ChrW(0)) & strAlbum.PadRight(30, ChrW(0)) & strYear & New String(ChrW(0), 29) & ChrW(bytTrack) & ChrW(bytGenre)
    End Function

    <Fact>
    Public Sub MP3FolderIsReadIntoMP3TrackAndMP3AlbumAndAppendReadsOnlyNewFiles()
        WriteMP3("Alpha/First/01.mp3", {{"TIT2", "Morning"}, {"TPE1", "Alpha"}, {"TALB", "First"}, {"TRCK", "1/2"}, {"TLEN", "3000"}}, Nothing)
        WriteMP3("Alpha/First/02.mp3", {{"TIT2", "Noon"}, {"TPE1", "Alpha"}, {"TALB", "First"}, {"TRCK", "2/2"}}, Nothing)
        ' This file has only an ID3v1 tag. Genre 13 is Pop in the standard ID3v1 list, which the
        ' later assertion on Genre expects.
        WriteMP3("Beta/Old/01.mp3", Nothing, V1("Old One", "Beta", "Old", "1999", 1, 13))
        clsReferenceData.MP3MusicFolder = strDir & "\"
        ' Append-only mode is what the second scan below relies on to read just the new file.
        clsReferenceData.MP3MusicFolderAppendOnly = True
        ' The scan time is read back to the second, so the files must be at least a second older.
        Threading.Thread.Sleep(1100)
        modMusic.LoadMP3Folder(New frmProgress)
        ' The select form shows rsMP3Album, whose last album is still being added.
        Assert.Equal(2, rsMP3Album.RecordCount)
        rsMP3Album.MoveFirst()
        Assert.Equal("First", rsMP3Album.Fields("Name").Value)
        rsMP3Album.MoveNext()
        Assert.Equal("Pop", rsMP3Album.Fields("Genre").Value)
        Dim rs = SelectGenericSQL("SELECT * FROM MP3Track WHERE Name = 'Morning'")
        ' The folder path, with its trailing "/", and the file name are stored in separate fields.
        Assert.Equal(strDir & "Alpha/First/", rs.Fields("MediaDirectory").Value)
        Assert.Equal("01.mp3", rs.Fields("MediaFileName").Value)
        ' NoTracks comes from the part of TRCK "1/2" after the slash.
        Assert.Equal("2", rs.Fields("NoTracks").Value)
        ' The root and the four folders below it, each once.
        Assert.Equal(5, SelectGenericSQL("SELECT * FROM MP3Directories").RecordCount)

        ' This file is written after the first scan, so the append-only scan is expected to read
        ' it alongside the albums already stored.
        WriteMP3("Gamma/New/01.mp3", {{"TIT2", "Fresh"}, {"TPE1", "Gamma"}, {"TALB", "New"}}, Nothing)
        modMusic.LoadMP3Folder(New frmProgress)
        Assert.Equal(3, rsMP3Album.RecordCount)
        rsMP3Album.MoveLast()
        Assert.Equal("New", rsMP3Album.Fields("Name").Value)
        ' A second scan finds the folders it stored and adds only the two new ones.
        Assert.Equal(7, SelectGenericSQL("SELECT * FROM MP3Directories").RecordCount)
    End Sub

    <Fact>
    Public Sub ITunesLibraryXmlIsReadIntoItunesTrackAndGroupedIntoAlbums()
        Dim sb As New Text.StringBuilder("<?xml version=""1.0""?><!DOCTYPE plist PUBLIC ""-//Apple Computer//DTD PLIST 1.0//EN"" ""http://www.apple.com/DTDs/PropertyList-1.0.dtd""><plist><dict><key>Tracks</key><dict>")
        ' Each row holds the track ID, name, artist, album and track count. Songs by Lake has two
        ' tracks and Rails by Wheels has one.
        Dim arrTracks = {({"11", "Road", "Lake", "Songs", "2"}), ({"12", "Hill", "Lake", "Songs", "2"}), ({"13", "Train", "Wheels", "Rails", "1"})}
        For Each t In arrTracks
            ' Location is a percent-encoded file URL. %20 is a space, %C3%A9 is é in UTF-8, %26 is
            ' & and %23 is #, and the assertions below expect them decoded.
            sb.Append($"<key>{t(0)}</key><dict><key>Track ID</key><integer>{t(0)}</integer><key>Name</key><string>{t(1)}</string><key>Artist</key><string>{t(2)}</string><key>Album</key><string>{t(3)}</string><key>Total Time</key><integer>61000</integer><key>Track Count</key><integer>{t(4)}</integer><key>Year</key><integer>2005</integer><key>Location</key><string>file://localhost/C:/My%20Music/Caf%C3%A9%20%26%20Bar/{t(1)}%20%231.mp3</string></dict>")
        Next
        File.WriteAllText(strDir & "iTunes Music Library.xml", sb.Append("</dict></dict></plist>").ToString())
        clsReferenceData.ItunesMusicLibraryXMlLocation = strDir & "iTunes Music Library.xml"
        ' With append-only off, the whole library is read, not just track IDs above the last one
        ' loaded.
        clsReferenceData.ItunesMusicLibraryXMlAppendOnly = False
        modMusic.LoadItunesLibrary(New frmProgress)
        Assert.Equal(2, rsItunesAlbum.RecordCount)
        rsItunesAlbum.MoveFirst()
        Assert.Equal("Songs", rsItunesAlbum.Fields("Name").Value)
        ' The Songs album groups track IDs 11 and 12, and its end track number is the last of
        ' them, 12.
        Assert.Equal(12, CInt(rsItunesAlbum.Fields("EndTrackNo").Value))
        Dim rs = SelectGenericSQL("SELECT * FROM ItunesTrack WHERE TrackID = 12")
        Assert.Equal("C:/My Music/Café & Bar/", rs.Fields("MediaDirectory").Value)
        Assert.Equal("Hill #1.mp3", rs.Fields("MediaFileName").Value)
        ' The highest Track ID in the file, 13, is kept as the last one loaded.
        Assert.Equal(13, clsReferenceData.ItunesMusicLibraryXMlLastTrackIDLoaded)
    End Sub

    <Fact>
    Public Sub ID3v2SizesAreReadAsSyncsafeToTheTagsEnd()
        ' Read with 8 bits a byte, the first tag's size passes the end of the file.
        WriteMP3("big/long.mp3", {{"TIT2", "Long"}, {"TPE1", "One"}, {"TXXX", New String("x"c, 20000)}}, Nothing)
        ' Version 4 syncsafe frame sizes are read here: the 200-character title gives a 201-byte
        ' frame.
        WriteMP3("big/v4.mp3", {{"TIT2", New String("y"c, 200)}, {"TPE1", "Four"}}, Nothing, 4)
        ' Without padding the last frame ends where the tag ends.
        WriteMP3("big/bare.mp3", {{"TIT2", "Bare"}, {"TPE1", "Solo"}}, Nothing, 3, 0)
        clsReferenceData.MP3MusicFolder = strDir & "\"
        ' With append-only off, every file under the folder is read.
        clsReferenceData.MP3MusicFolderAppendOnly = False
        modMusic.LoadMP3Folder(New frmProgress)
        ' Ordering by file name gives bare, long, v4, matching the expected array below.
        Dim rs = SelectGenericSQL("SELECT * FROM MP3Track ORDER BY MediaFileName")
        Dim arrRead As New List(Of String)
        Do While Not rs.EOF
            arrRead.Add(rs.Fields("MediaFileName").Value & " " & rs.Fields("Name").Value & " " & rs.Fields("Artist").Value)
            rs.MoveNext()
        Loop
        Assert.Equal({"bare.mp3 Bare Solo", "long.mp3 Long One", "v4.mp3 " & New String("y"c, 200) & " Four"}, arrRead.ToArray())
    End Sub

    <Fact>
    Public Sub ATruncatedID3v2TagIsRefusedAndAnID3v1TagWithoutTrackByteTakesTheFileCounter()
        ' Index 125 is the zero byte just before the track byte (3+30+30+30+4+28 = 125). Putting
        ' "x" there removes the ID3v1.1 marker, so the track byte 5 no longer counts as a track
        ' number.
        Dim strFile As String = WriteMP3("x/bad.mp3", Nothing, V1("T", "A", "B", "2000", 5, 0).Remove(125, 1).Insert(125, "x"))
        Dim arrBytes() As Byte = File.ReadAllBytes(strFile)
        ' The new array is 10 bytes longer than the file (VB bounds are inclusive), which leaves
        ' room for an ID3v2 header in front.
        Dim arrTagged(arrBytes.Length + 9) As Byte
        ' The header declares an ID3v2.3 tag of syncsafe size 9, which is shorter than one 10-byte
        ' frame header.
        Array.Copy(New Byte() {73, 68, 51, 3, 0, 0, 0, 0, 9, 0}, arrTagged, 10)
        arrBytes.CopyTo(arrTagged, 10)
        File.WriteAllBytes(strFile, arrTagged)
        Assert.False(modMusic.ReadMP3ID3V2(strFile))
        Assert.True(modMusic.ReadMP3ID3V1(strFile))
    End Sub

End Class
