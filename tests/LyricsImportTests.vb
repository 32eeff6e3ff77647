' The lyrics imports (File > Import > Lyrics, the right-click imports) save what GetLyrics found into
' the song in the catalogue, and the last update check reads back in the day/month culture the README starts with.
Imports System.Globalization

Public Class LyricsImportTests

    Private Shared ReadOnly Made As Boolean = NewCatalogue("QuataBexLyricsImport")
    Private Shared ReadOnly LyricsFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Lyrics")


    Public Sub New()
        Assert.True(Made)
        Directory.CreateDirectory(LyricsFolder)
    End Sub

    ' The artist's album with one track of the song, as the maintenance forms save them; returns the song's ID.
    Private Shared Function NewTrack(artist As String, song As String) As Integer
        Dim intArtist = NewArtist(artist)
        strMaintainAlbumMode = "Add"
        ResetAlbumClass(clsSelectedAlbum)
        clsSelectedAlbum.Name = song & " Album"
        clsSelectedAlbum.FK_MediaID = 1
        MaintainAlbumRecord(clsSelectedAlbum, 0, False, {1}, {intArtist})
        MaintainDiscRecord(New clsDisc With {.Name = "Disc 1", .FK_AlbumID = clsSelectedAlbum.ID, .Sequence = 0, .PictureDirectory = "", .PictureFileName = ""})
        strMaintainSongMode = "Add"
        ResetSongClass(clsSelectedSong)
        clsSelectedSong.Name = song
        clsSelectedSong.SortName = song
        Assert.True(MaintainSongRecord(True, False, {}, {}))
        strMaintainSongMode = "" ' as the song form's close leaves it
        strMaintainTrackMode = "Add"
        CalculateTrackNumber(clsSelectedDisc.ID)
        SelectedTrack.Name = song
        SelectedTrack.FK_AlbumID = clsSelectedAlbum.ID
        SelectedTrack.FK_DiscID = clsSelectedDisc.ID
        SelectedTrack.FK_SongID = clsSelectedSong.ID
        MaintainTrackRecord({1}, {intArtist}, Nothing, Nothing, Nothing, False)
        ResetTrackVariables()
        Return clsSelectedSong.ID
    End Function

    Private Shared Function SavedSong(id As Integer) As ADODB.Recordset
        Return SelectGenericSQL("SELECT * FROM Song WHERE ID = " & id)
    End Function

    <Fact>
    Public Sub ImportedLyricsAreSavedInTheSong()
        File.WriteAllText(Path.Combine(LyricsFolder, "Harbour Lights - Tin Roof.txt"), "Rain on a tin roof" & vbLf & "Counting out the hours" & vbLf)
        Dim id = NewTrack("Harbour Lights", "Tin Roof")
        Assert.True(GetLyricsArtistUnknown(id, True, False, False))
        Dim rs = SavedSong(id)
        Assert.Equal("Rain on a tin roof" & vbCrLf & "Counting out the hours", rs.Fields("Lyrics").Value)
        Assert.StartsWith("http://localhost:", rs.Fields("LyricSource").Value)
    End Sub

    <Fact>
    Public Sub AnImportedInstrumentalIsSavedAsInstrumental()
        File.WriteAllText(Path.Combine(LyricsFolder, "Harbour Lights Trio - Slack Water.txt"), "Instrumental")
        Dim id = NewTrack("Harbour Lights Trio", "Slack Water")
        Assert.True(GetLyricsArtistUnknown(id, True, False, False))
        Dim rs = SavedSong(id)
        Assert.Equal("<Instrumental>", rs.Fields("Lyrics").Value)
        Assert.True(CBool(rs.Fields("Instrumental").Value))
    End Sub

    ' AutoUpdate saves the check's date as d/m/yyyy; LoadReferenceData reads it in the current culture.
    <Fact>
    Public Sub TheLastUpdateCheckReadsBackInTheDayMonthCulture()
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Try
            MaintainReferenceData("Update", "AutoUpdate", "LastCheck", "15/12/2026")
            LoadReferenceData(True)
            Assert.Equal(New Date(2026, 12, 15), clsReferenceData.AutoUpdateLastCheck)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

End Class
