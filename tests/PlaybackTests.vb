Imports System.Diagnostics
Imports System.Windows.Forms

''' <summary>A catalogue in a temp folder with one artist, two albums and three discs whose tracks point at MP3 and WMA files made with sox, lame and ffmpeg.</summary>
Public Class PlaybackCatalogue
    ''' <summary>
    ''' Dir is a fresh temporary folder named with a GUID in "N" format (32 hex digits, no dashes),
    ''' so the database and encoded media of one fixture never mix with another run's.
    ''' </summary>
    Public ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "playback-" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' These are IDs of rows created by the constructor; the tests pass them to PlayMusic, and
    ''' Track1 is the first track on Disc1.
    ''' </summary>
    Public Artist, Disc1, Disc2, Album1, Track1 As Integer

    Public Sub New()
        Directory.CreateDirectory(Dir)
        ' strDataBaseDirectory gets Dir plus a trailing "/" because Dir itself has none, while
        ' ReportsCatalogue's Dir already ends in "/".
        strDataBaseDirectory = Dir & "/" : strDatabaseName = "Play.mdb"
        modMain.Main(True, True)
        LoadReferenceData(True)
        ' Add is given a recordset followed by field name and value pairs, and its Integer result
        ' is used as the foreign key of later rows.
        Artist = Add(rsArtist, "Name", "Tester", "SortName", "Tester")
        Dim media = Add(rsMedia, "Name", "CD", "FK_MediaTypeID", 1)
        Album1 = AddAlbum("Alpha", Artist, media)
        ' Alpha gets Disc 1 (Morning 3 s and Noon 4 s, both MP3) and Disc 2 (Night 5 s, WMA), and
        ' Beta gets one disc with Spring (2 s, WMA); PlayADiscAnAlbumAndAnArtistInCatalogueOrder
        ' expects exactly this order.
        Disc1 = Add(rsDisc, "Name", "Disc 1", "Sequence", 1, "FK_AlbumID", Album1)
        Track1 = AddTrack(Album1, Disc1, 1, "Morning", "mp3", 3)
        AddTrack(Album1, Disc1, 2, "Noon", "mp3", 4)
        Disc2 = Add(rsDisc, "Name", "Disc 2", "Sequence", 2, "FK_AlbumID", Album1)
        AddTrack(Album1, Disc2, 1, "Night", "wma", 5)
        Dim album2 = AddAlbum("Beta", Artist, media)
        AddTrack(album2, Add(rsDisc, "Name", "Disc 1", "Sequence", 1, "FK_AlbumID", album2), 1, "Spring", "wma", 2)
        ' Sets rsTrack's filter to adFilterNone so the tests start from an unfiltered track
        ' recordset.
        rsTrack.Filter = ADODB.FilterGroupEnum.adFilterNone
    End Sub

    Private Function AddAlbum(name As String, artist As Integer, media As Integer) As Integer
        Dim id = Add(rsAlbum, "Name", name, "FK_MediaID", media)
        ' Credits the album to the artist with Sequence 1 and role 1 through the rsAlbumArtist
        ' link table.
        Add(rsAlbumArtist, "FK_ArtistID", artist, "FK_AlbumID", id, "Sequence", 1, "FK_ArtistRoleID", 1)
        Return id
    End Function

    ''' <summary>A tagged file of the given seconds; the track's title in the file differs from the catalogue's name.</summary>
    Private Function AddTrack(album As Integer, disc As Integer, no As Integer, name As String, ext As String, seconds As Integer) As Integer
        ' Every track reuses the same t.wav as a scratch file and overwrites it, while the encoded
        ' file is kept as Name.ext, for example "Morning.mp3".
        Dim wav = Path.Combine(Dir, "t.wav"), file = name & "." & ext
        ' sox takes no input (-n) and synthesises a 440 Hz sine of the given length at 8000 Hz in
        ' mono.
        Run("sox", $"-n -r 8000 -c 1 ""{wav}"" synth {seconds} sine 440")
        ' The title written into the file is the name plus " (tag)", so the tests can tell the
        ' player's currentMedia.name, which is read from the file, apart from the catalogue name
        ' shown in the toolbar label.
        If ext = "mp3" Then Run("lame", $"--quiet --tt ""{name} (tag)"" ""{wav}"" ""{Path.Combine(Dir, file)}""") Else Run("ffmpeg", $"-loglevel error -y -i ""{wav}"" -c:a wmav2 -metadata title=""{name} (tag)"" ""{Path.Combine(Dir, file)}""")
        ' MediaDirectory gets Dir plus "\" so that directory and MediaFilename join into a full
        ' path; TrackNo is two digits ("01"), which is what the label "01 - Morning" shows.
        Dim id = Add(rsTrack, "Name", name, "FK_AlbumID", album, "FK_DiscID", disc, "FK_SongID", 0, "TrackNo", no.ToString("00"), "TrackSubNo", "", "Sequence", no, "Length", 0, "MultiTrackSequence", 0, "MediaDirectory", Dir & "\", "MediaFilename", file)
        Add(rsTrackArtist, "FK_TrackID", id, "FK_ArtistID", Artist, "Sequence", 1, "FK_ArtistRoleID", 1)
        Return id
    End Function

    Private Shared Sub Run(exe As String, args As String)
        ' Waits for each tool to exit, so the WAV exists before it is encoded and the encoded file
        ' exists before the row points at it.
        Using p = Process.Start(New ProcessStartInfo(exe, args) With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
    End Sub

End Class

''' <summary>
''' xUnit creates one PlaybackCatalogue for the whole class but a new PlaybackTests for each test,
''' so the constructor's StopMusic runs before every test.
''' </summary>
Public Class PlaybackTests
    Implements IClassFixture(Of PlaybackCatalogue)
    Private ReadOnly C As PlaybackCatalogue
    ''' <summary>
    ''' Main is the project's default frmMain instance, and Player is that form's media player
    ''' control, which the tests inspect.
    ''' </summary>
    Private ReadOnly Main As frmMain = QuataBex.My.MyProject.Forms.frmMain, Player As AxWMPLib.AxWindowsMediaPlayer = Main.MusicPlayer

    Public Sub New(catalogue As PlaybackCatalogue)
        C = catalogue
        StopMusic()
    End Sub

    <Fact>
    Public Sub PlayATrackShowsItsNumberNameAndLength()
        PlayMusic(0, 0, 0, 0, C.Track1, False)
        Assert.Equal(WMPLib.WMPPlayState.wmppsPlaying, Player.playState)
        Assert.Equal("Morning (tag)", Player.currentMedia.name)
        ' With precision 0 both durations are rounded to whole seconds before being compared with
        ' the 3-second file.
        Assert.Equal(3, Player.currentMedia.duration, 0)
        Assert.Equal("01 - Morning", Main.tbrMusicPlayerlblTrack.Text)
        ' "3 tracks" counts every track on Alpha across both discs: two on Disc 1 and one on Disc
        ' 2.
        Assert.Equal("Alpha (3 tracks)", Main.tbrMusicPlayerlblAlbumDetails.Text)
    End Sub

    <Fact>
    Public Sub PlayADiscAnAlbumAndAnArtistInCatalogueOrder()
        PlayMusic(0, 0, 0, C.Disc2, 0, True)
        ' Disc2 holds only Night, whereas the album adds Disc 1's tracks first and the artist then
        ' appends Beta's Spring after Alpha's three tracks.
        Assert.Equal({"Night (tag)"}, Names())
        PlayMusic(0, 0, C.Album1, 0, 0, True)
        Assert.Equal({"Morning (tag)", "Noon (tag)", "Night (tag)"}, Names())
        PlayMusic(C.Artist, 0, 0, 0, 0, True)
        Assert.Equal({"Morning (tag)", "Noon (tag)", "Night (tag)", "Spring (tag)"}, Names())
        ' Playlist item 3 is Spring, the 2-second WMA file.
        Assert.Equal(2, Player.currentPlaylist.Item(3).duration, 0)
    End Sub

    <Fact>
    Public Sub PauseNextPreviousAndStop()
        PlayMusic(0, 0, C.Album1, 0, 0, True)
        PauseMusic()
        Assert.Equal(WMPLib.WMPPlayState.wmppsPaused, Player.playState)
        ' While paused, the position read now must still be the same 300 ms later.
        Dim at = Player.Ctlcontrols.currentPosition
        Threading.Thread.Sleep(300)
        Assert.Equal(at, Player.Ctlcontrols.currentPosition)
        PlayMusic(0, 0, C.Album1, 0, 0, False)
        ' Two steps move from Morning to Noon to Night, and the label reads "01 - Night" because
        ' Night is track 01 on Disc 2.
        NextTrack() : NextTrack()
        Assert.Equal("01 - Night", Main.tbrMusicPlayerlblTrack.Text)
        PreviousTrack()
        Assert.Equal("Noon (tag)", Player.currentMedia.name)
        Assert.Equal(WMPLib.WMPPlayState.wmppsPlaying, Player.playState)
        StopMusic()
        Assert.Equal(WMPLib.WMPPlayState.wmppsStopped, Player.playState)
        Assert.Equal("", Main.tbrMusicPlayerlblTrack.Text)
        ' Stopping clears the track label and sets the album saved in My.Settings back to 0.
        Assert.Equal(0, QuataBex.My.Settings.MediaPlayerPlaylistAlbumID)
    End Sub

    <Fact>
    Public Sub VolumeAndMuteAreKeptInTheCatalogue()
        ' The menu item's Tag 7 becomes player volume 70, while the catalogue keeps 7, as checked
        ' after the reload below.
        ChangeVolume(Main.tbrMusicPlayerbtnVolume, New ToolStripItemClickedEventArgs(New ToolStripMenuItem With {.Tag = 7}))
        Assert.Equal(70, Player.settings.volume)
        Dim muted = Player.settings.mute
        ChangeVolumeMute()
        Assert.NotEqual(muted, Player.settings.mute)
        ' Reloading reference data from the database shows that both volume and mute were written
        ' to it, not just to the player.
        LoadReferenceData(True)
        Assert.Equal(7, CInt(clsReferenceData.MusicPlayerVolume))
        Assert.Equal(Player.settings.mute, clsReferenceData.MusicPlayerVolumeMuted)
    End Sub

    ''' <summary>A restart: a new player is empty while My.Settings keeps the last selection.</summary>
    <Fact>
    Public Sub TheSavedPlaylistComesBackWithoutPlaying()
        ' Disc1 holds two tracks, Morning and Noon, and PlayMusic saves this selection in
        ' My.Settings.
        PlayMusic(0, 0, 0, C.Disc1, 0, True)
        Player.Ctlcontrols.stop()
        ' Stopping and giving the player a new empty playlist stands in for a fresh player after a
        ' restart.
        Player.currentPlaylist = Player.newPlaylist("", "")
        LoadSavedMusicPlaylist()
        ' autoStart is set back to True for the tests that follow; the state is still expected to
        ' be Ready rather than Playing.
        Player.settings.autoStart = True
        Assert.Equal(WMPLib.WMPPlayState.wmppsReady, Player.playState)
        Assert.Equal("01 - Morning", Main.tbrMusicPlayerlblTrack.Text)
        Assert.Equal(2, Player.currentPlaylist.count)
    End Sub

    <Fact>
    Public Sub WithoutACdDriveImportingLengthsEndsInTheInsertCdMessage()
        Dim caption = ""
        ' This Windows Forms timer ticks on the UI thread while a modal dialog pumps messages; it
        ' records the caption of the first modal form other than Main and closes it, so
        ' ImportTrackTimes can return.
        Dim closer As New Timer With {.Interval = 100, .Enabled = True}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms
                                        If f IsNot Main AndAlso f.Modal Then caption = f.Text : f.Close() : Exit For
                                    Next
                                End Sub
        Dim rs As New ADODB.Recordset
        SelectTrackDetailsForAlbum(rs, C.Album1)
        ' This keeps Disc1's tracks that have a track number and are not parts of a multi-track,
        ' which here means Morning and Noon.
        rs.Filter = "FK_DiscId = " & C.Disc1 & " and TrackNo <> '' and MultiTrackSequence = 0"
        Assert.False(ImportTrackTimes(rs, 0))
        closer.Dispose()
        Assert.Equal("Import Track Lengths From CD", caption)
        ' Confirms the machine has no CD drive, which the expected message relies on.
        Assert.Equal(0, Player.cdromCollection.count)
    End Sub

    Private Function Names() As String()
        ' Names returns the playlist's item names in playlist order.
        Return Enumerable.Range(0, Player.currentPlaylist.count).Select(Function(i) Player.currentPlaylist.Item(i).name).ToArray()
    End Function
End Class
