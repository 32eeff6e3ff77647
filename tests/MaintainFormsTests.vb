' Colour schemes, options, merge, artist/album/song/track maintenance through the
' routines the forms call, on a catalogue the program's create path makes in a temp folder.
Public Class MaintainFormsTests

    ''' <summary>
    ''' The shared field is initialised once for the class, and xUnit builds a new instance for
    ''' every test. The constructor's assert therefore fails each test when catalogue creation
    ''' failed, while all the tests share one catalogue.
    ''' </summary>
    Private Shared ReadOnly Made As Boolean = Create()

    Private Shared Function Create() As Boolean
        ' The function name takes NewCatalogue's result, so the seeding calls below never change
        ' what Create returns.
        Create = NewCatalogue("QuataBexMaintainForms")
        strSelectGenericMode = "Add"
        ' The types are added in the order Band, Person and Orchestra. The tests later pass 1, 2
        ' and 3 to EvaluateArtistNameText and NewArtist and expect a group sort name, a
        ' surname-first sort name and the unchanged name respectively.
        MaintainArtistTypeRecord(0, "Band", True, 1)
        MaintainArtistTypeRecord(0, "Person", False, 2)
        MaintainArtistTypeRecord(0, "Orchestra", False, 3)
        ' NewAlbum below sets FK_MediaID to 1, so albums rely on this media row.
        MaintainMediaRecord(0, "CD", "1", False, False)
    End Function

    Public Sub New()
        Assert.True(Made)
    End Sub

    ''' <summary>
    ''' Gives the first column of the first row the query returns; callers use it for single IDs,
    ''' counts and details.
    ''' </summary>
    Private Shared Function Value(sql As String) As Object
        Return SelectGenericSQL(sql).Fields(0).Value
    End Function

    ''' <summary>
    ''' Fills the shared clsSelectedAlbum from a reset state and saves it in Add mode. roles(i) goes
    ''' with artistIDs(i), and the ID comes back from the class after the save.
    ''' </summary>
    Private Shared Function NewAlbum(name As String, artistIDs As Integer(), roles As Integer()) As Integer
        strMaintainAlbumMode = "Add"
        ResetAlbumClass(clsSelectedAlbum)
        clsSelectedAlbum.Name = name
        clsSelectedAlbum.FK_MediaID = 1
        ' The role array comes before the artist array here, the reverse of the order of this
        ' helper's parameters.
        MaintainAlbumRecord(clsSelectedAlbum, 0, False, roles, artistIDs)
        Return clsSelectedAlbum.ID
    End Function

    ''' <summary>
    ''' Saves a song through the shared clsSelectedSong with SortName equal to Name, and asserts
    ''' that the save succeeded before it returns the ID the save wrote back.
    ''' </summary>
    Private Shared Function NewSong(name As String, composerIDs As Integer()) As Integer
        strMaintainSongMode = "Add"
        ResetSongClass(clsSelectedSong)
        clsSelectedSong.Name = name
        clsSelectedSong.SortName = name
        ' The roles are built from each composer's index: {7, 9} gives {0, 1}. The first composer
        ' has no role and the rest get role 1, which a later test ties to the comma.
        Assert.True(MaintainSongRecord(True, False, composerIDs.Select(Function(c, i) If(i = 0, 0, 1)).ToArray, composerIDs))
        Return clsSelectedSong.ID
    End Function

    ''' <summary>
    ''' Adds a composer whose three text fields are all the name, then finds its ID by that name.
    ''' Names must therefore differ between the tests that share this catalogue.
    ''' </summary>
    Private Shared Function NewComposer(name As String) As Integer
        strSelectGenericMode = "Add"
        Assert.True(MaintainComposerRecord(0, name, name, name))
        Return Value("SELECT ID FROM Composer WHERE Name = '" & name & "'")
    End Function

    ' frmMaintainColourScheme: every colour is a "R, G, B" string.
    Private Shared Function Scheme(id As Integer, name As String, colour As String) As clsColourScheme
        ' Reflection writes one "R, G, B" text into every String property of the scheme, so every
        ' colour of a test scheme is the same.
        Scheme = New clsColourScheme
        For Each p In GetType(clsColourScheme).GetProperties().Where(Function(x) x.PropertyType Is GetType(String))
            p.SetValue(Scheme, colour)
        Next
        ' ID and Name are set after the loop, so the loop cannot leave Name holding the colour
        ' text.
        Scheme.ID = id
        Scheme.Name = name
    End Function

    <Fact>
    Public Sub ColourSchemeIsAddedMaintainedAndTheChosenOneIsLoaded()
        strSelectGenericMode = "Add"
        ' Add mode with ID 0 makes a new row; its ID is then found by name.
        Assert.True(MaintainColourSchemeRecord(Scheme(0, "Green", "128, 255, 128")))
        Dim id As Integer = Value("SELECT ID FROM ColourScheme WHERE Name = 'Green'")
        ' frmOptions' colour scheme combo: the Reference row, then the reload its PostSaveProcess asks for.
        MaintainReferenceDataFromID(12, "Green")
        ' The reload flag must be set before LoadReferenceData for the scheme to be read again. It
        ' is cleared afterwards so later loads in the run do not repeat it.
        ReferencesToLoad.ReloadColourScheme = True
        LoadReferenceData(False)
        Assert.True(clsReferenceData.UseColourScheme)
        ReferencesToLoad.ReloadColourScheme = False
        ' Maintaining the scheme in use asks for a reload.
        strSelectGenericMode = "Maintain"
        ' A Maintain-mode save with the real ID and a darker colour; the test expects the save
        ' itself to raise the reload flag, because this scheme is the one in use.
        Assert.True(MaintainColourSchemeRecord(Scheme(id, "Green", "0, 128, 0")))
        Assert.True(ReferencesToLoad.ReloadColourScheme)
        LoadColourScheme()
        ' Colours are compared with ToArgb, because Color equality also compares how the colour
        ' was made, not only its channels.
        Assert.Equal(System.Drawing.Color.FromArgb(0, 128, 0).ToArgb, clrFormBackground.ToArgb)
        ReferencesToLoad.ReloadColourScheme = False
    End Sub

    <Fact>
    Public Sub OptionsFormBuildsATabPerGroupAndSystemColoursTurnTheSchemeOff()
        Dim f As New frmOptions
        ' Showing the form builds its tabs and controls before they are searched.
        f.Show()
        ' The TabControl is looked for among the form's grandchildren and then among its children.
        ' First throws if neither holds one.
        Dim tabs = f.Controls.OfType(Of System.Windows.Forms.Control).SelectMany(Function(c) c.Controls.OfType(Of System.Windows.Forms.TabControl)).Concat(f.Controls.OfType(Of System.Windows.Forms.TabControl)).First
        ' Worked rule: one tab page per Options_Group row, so with three groups the control has
        ' three pages.
        Assert.Equal(CInt(Value("SELECT COUNT(*) FROM Options_Group")), tabs.TabPages.Count)
        Dim combo = tabs.TabPages(0).Controls.Find("cmbColourScheme", True)(0)
        ' The combo is compared with whatever the Reference row now holds, so the assert holds
        ' whether or not the scheme test ran first.
        Assert.Equal(Value("SELECT Details FROM Reference WHERE ID = 12"), combo.Text)
        f.Close()
        ' Choosing "System Colours" and reloading is expected to turn UseColourScheme off. The
        ' flag is reset once the reload is done.
        MaintainReferenceDataFromID(12, "System Colours")
        ReferencesToLoad.ReloadColourScheme = True
        LoadReferenceData(False)
        ReferencesToLoad.ReloadColourScheme = False
        Assert.Equal("System Colours", Value("SELECT Details FROM Reference WHERE ID = 12"))
        Assert.False(clsReferenceData.UseColourScheme)
    End Sub

    <Fact>
    Public Sub MergingComposersMovesTheSongCreditsAndDropsTheMergedOne()
        Dim a = NewComposer("George Harrison"), b = NewComposer("G. Harrison")
        ' The song is credited only to the second composer, the one the merge removes.
        Dim song = NewSong("Taxman", {b})
        ' The merged-away record's ID and name come first and the survivor's come second; the
        ' final argument names the table.
        MergeData(b, "G. Harrison", a, "George Harrison", True, "Composer")
        ' The song has one composer, so the first SongComposer row is its only credit. That row
        ' must now point at the surviving composer.
        Assert.Equal(a, CInt(Value("SELECT FK_ComposerID FROM SongComposer WHERE FK_SongID = " & song)))
        Assert.Equal(0, SelectGenericSQL("SELECT * FROM Composer WHERE ID = " & b).RecordCount)
    End Sub

    <Fact>
    Public Sub ArtistSortNamesFollowTheirTypeAndAnUnusedArtistIsDeleted()
        ' Worked example for type 2: a three-word name becomes its last word, a comma and a space,
        ' then the first two words.
        Assert.Equal("Lennon, John Winston", EvaluateArtistNameText("John Winston Lennon", 2))
        ' For type 1 a leading "The" moves to the end after a comma, so "The X" sorts as "X, The".
        Assert.Equal("Beatles, The", EvaluateArtistNameText("The Beatles", 1))
        ' Format C keeps the name; a group rule leaves "The" alone unless a word follows.
        Assert.Equal("The London Symphony", EvaluateArtistNameText("The London Symphony", 3))
        ' "The" followed by nothing is left as it is, trailing space included.
        Assert.Equal("The ", FormatGroup("The "))
        ' A one-word personal name has no surname to move and comes back unchanged.
        Assert.Equal("Cher", FormatName("Cher"))
        Dim id = NewArtist("Ringo Starr", 2)
        ' Maintain mode with the class loaded from the database updates the existing row instead
        ' of adding one.
        strMaintainArtistMode = "Maintain"
        PopulateArtistClass(clsSelectedArtist, id)
        clsSelectedArtist.Name = "Richard Starkey"
        ' The sort name is worked out again by hand. The test then checks that the save stores
        ' exactly that text.
        clsSelectedArtist.Sortname = EvaluateArtistNameText(clsSelectedArtist.Name, 2)
        Assert.True(MaintainArtistRecord(clsSelectedArtist))
        ' The artist mode is cleared so that a later save in the run does not stay in Maintain
        ' mode.
        strMaintainArtistMode = ""
        Assert.Equal("Starkey, Richard", Value("SELECT SortName FROM Artist WHERE ID = " & id))
        ' The artist is on no album or track, so deleting it is expected to succeed and to remove
        ' the row.
        Assert.True(DeleteData(id, "Starkey, Richard", "Artist"))
        Assert.Equal(0, SelectGenericSQL("SELECT * FROM Artist WHERE ID = " & id).RecordCount)
    End Sub

    <Fact>
    Public Sub SelectAlbumFiltersOnNameAndArtistPrefixes()
        Dim album = NewAlbum("Let It Be", {NewArtist("The Fab Four", 1), NewArtist("Billy Preston", 2)}, {0, 1})
        ' Each prefix gets a trailing asterisk and is paired with its column, and the pairs are
        ' joined with AND, as the next assert shows.
        Dim filter = CalculateFilter({"Let", "The Fab"}, {"Name", "ArtistName"})
        Assert.Equal("Name LIKE 'Let*' AND ArtistName LIKE 'The Fab*'", filter)
        ' The album recordset is built again, so it includes the album just saved.
        PopulateSelectAlbumRecordset()
        rsSelectAlbum.Filter = filter
        Assert.Equal(1, rsSelectAlbum.RecordCount)
        ' The first artist has no role and the blank role 1 joins the next one with a comma.
        Assert.Equal("The Fab Four, Billy Preston", rsSelectAlbum.Fields("ArtistName").Value)
        ' The LIKE prefix matches the start of the joined artist text. The second artist's name
        ' alone therefore finds nothing.
        rsSelectAlbum.Filter = "ArtistName LIKE 'Preston*'"
        Assert.Equal(0, rsSelectAlbum.RecordCount)
        ' Zero is ADO's adFilterNone; clearing it leaves the shared recordset unfiltered for the
        ' tests that follow.
        rsSelectAlbum.Filter = 0
    End Sub

    <Fact>
    Public Sub BlankRoleCombosGiveNoRoleToTheFirstArtistAndTheCommaRoleToTheRest()
        Dim p As New System.Windows.Forms.Panel
        ' Three role combos named cmbArtistRole0 to cmbArtistRole2, each showing its single blank
        ' item.
        For i = 0 To 2
            Dim c As New System.Windows.Forms.ComboBox With {.Name = "cmbArtistRole" & i}
            c.Items.Add(" ")
            c.SelectedIndex = 0
            p.Controls.Add(c)
        Next
        Dim roles(2) As Integer
        ' The roles are read from the combos in the panel into the array. Three blanks give {0, 1,
        ' 1}, so only the first artist is left without a role.
        PopulateintArtistRole(p, roles, 3)
        Assert.Equal({0, 1, 1}, roles)
        ' Ties role ID 1 to the comma, the separator that turns the blank role into "A, B" in the
        ' album's artist text.
        Assert.Equal(",", Value("SELECT AlternateName FROM ArtistRole WHERE ID = 1"))
    End Sub

    <Fact>
    Public Sub SongIsRenamedWithNewComposersAndItsLyricsAreSavedByHand()
        Dim a = NewComposer("Lennon"), b = NewComposer("McCartney")
        ' The song starts with one composer and is then saved with two, in reverse order.
        Dim song = NewSong("Yesterday", {a})
        strMaintainSongMode = "Maintain"
        PopulateSongClass(clsSelectedSong, song)
        clsSelectedSong.Name = "Yesterday (Remastered)"
        Assert.True(MaintainSongRecord(True, True, {0, 1}, {b, a}))
        ' The composer first in the array is stored at Sequence 1, so composer sequences start at
        ' 1 and follow the array order.
        Assert.Equal(b, CInt(Value("SELECT FK_ComposerID FROM SongComposer WHERE FK_SongID = " & song & " AND Sequence = 1")))
        ' modLaunchForms.MaintainSongLyrics: the lyrics form fills the class, then the song is saved.
        PopulateSongClass(clsSelectedSong, song)
        clsSelectedSong.Lyrics = "Yesterday, all my troubles"
        clsSelectedSong.LyricSource = "By hand"
        ' Saved with both flags False and no composer arrays, as the lyrics form's path does. The
        ' asserts show the name is kept and the lyric fields are stored.
        Assert.True(MaintainSongRecord(False, False, Nothing, Nothing))
        Dim rs = SelectGenericSQL("SELECT Name, Lyrics, LyricSource FROM Song WHERE ID = " & song)
        Assert.Equal("Yesterday (Remastered)", rs.Fields("Name").Value)
        Assert.Equal("Yesterday, all my troubles", rs.Fields("Lyrics").Value)
        Assert.Equal("By hand", rs.Fields("LyricSource").Value)
    End Sub

    <Fact>
    Public Sub TrackChangesItsSongArtistRolesAndGetsAMultiTrackPart()
        ' The single-field routine reads both the type and the mode globals, so both are set
        ' before the call.
        strSelectGenericType = "Artist_Role" : strSelectGenericMode = "Add"
        Assert.True(MaintainSingleFieldData("Artist_Role", 0, "featuring"))
        Dim featuring As Integer = Value("SELECT ID FROM ArtistRole WHERE Name = 'featuring'")
        Dim band = NewArtist("The Quarrymen", 1), guest = NewArtist("Tony Sheridan", 2)
        Dim album = NewAlbum("Hamburg", {band}, {0})
        MaintainDiscRecord(New clsDisc With {.Name = "Disc 1", .FK_AlbumID = album, .Sequence = 0, .PictureDirectory = "", .PictureFileName = ""})
        ' The disc's ID is read from the shared clsSelectedDisc that the save fills in. The two
        ' songs have no composers.
        Dim disc = clsSelectedDisc.ID, first = NewSong("My Bonnie", {}), other = NewSong("Cry For A Shadow", {})
        strMaintainTrackMode = "Add"
        SelectedTrack = New TrackType
        ' CalculateTrackNumber works on the new SelectedTrack, and the name and keys are filled in
        ' after it.
        CalculateTrackNumber(disc)
        SelectedTrack.Name = "My Bonnie" : SelectedTrack.FK_AlbumID = album : SelectedTrack.FK_DiscID = disc : SelectedTrack.FK_SongID = first
        ' The first save has one artist with role 0.
        MaintainTrackRecord({0}, {band}, Nothing, Nothing, Nothing, False)
        Dim track = SelectedTrack.ID
        ' frmMaintainTrack's Change Song and a second artist with a role, saved in Maintain mode.
        strMaintainTrackMode = "Maintain"
        ' The existing track is loaded into SelectedTrack, so the Maintain-mode save updates that
        ' row.
        PopulateTrackVariables(track)
        SelectedTrack.FK_SongID = other : SelectedTrack.Name = "Cry For A Shadow"
        MaintainTrackRecord({0, featuring}, {band, guest}, Nothing, Nothing, Nothing, False)
        ' Adds a second Track row on the same disc for the first song, with the same two artists
        ' and roles.
        AddMultiTrackRecord(0, first, "", "My Bonnie", "", False, {0, featuring}, {band, guest})
        Assert.Equal(other, CInt(Value("SELECT FK_SongID FROM Track WHERE ID = " & track)))
        ' The guest, second in the arrays, is stored at Sequence 2 with the role that was added.
        Assert.Equal(featuring, CInt(Value("SELECT FK_ArtistRoleID FROM TrackArtist WHERE FK_TrackID = " & track & " AND Sequence = 2")))
        ' Rows are ordered by MultiTrackSequence, so the row added last is expected to be the new
        ' part, with a sequence above zero.
        Dim parts = SelectGenericSQL("SELECT FK_SongID, MultiTrackSequence FROM Track WHERE FK_DiscID = " & disc & " ORDER BY MultiTrackSequence")
        Assert.Equal(2, parts.RecordCount)
        parts.MoveLast()
        Assert.Equal(first, CInt(parts.Fields("FK_SongID").Value))
        Assert.True(parts.Fields("MultiTrackSequence").Value > 0)
        ' The shared track variables are reset so a later test does not start from this track.
        ResetTrackVariables()
    End Sub

    <Fact>
    Public Sub RemovingTheFirstArtistOfATrackKeepsTheOtherArtistsRole()
        strSelectGenericType = "Artist_Role" : strSelectGenericMode = "Add"
        Assert.True(MaintainSingleFieldData("Artist_Role", 0, "with"))
        Dim role As Integer = Value("SELECT ID FROM ArtistRole WHERE Name = 'with'")
        Dim guest = NewArtist("Roy Orbison", 2)
        ' The first artist gets role 0 and the second the new role, the pairing the form must keep
        ' after the removal.
        Dim album = NewAlbum("Volume One", {NewArtist("The Traveling Wilburys", 1), guest}, {0, role})
        MaintainDiscRecord(New clsDisc With {.Name = "Disc 1", .FK_AlbumID = album, .Sequence = 0, .PictureDirectory = "", .PictureFileName = ""})
        ' Fills the shared album class. The track form is given nothing else, so it takes the
        ' album and its artists from there.
        PopulateAlbumClass(clsSelectedAlbum, album)
        ' modLaunchForms.AddTrack for a track without a song: the first artist is removed and the track saved.
        ResetTrackVariables()
        strMaintainTrackMode = "Add"
        Dim f As New frmMaintainTrack With {.blnTrackMainSong = False}
        f.Show()
        ' Putting the current cell on row 0 makes Remove act on the first artist.
        f.dgvArtists.CurrentCell = f.dgvArtists.Rows(0).Cells(1)
        f.btnArtistRemove.PerformClick()
        f.txtName.Text = "Handle With Care"
        f.btnSave.PerformClick()
        Dim rs = SelectGenericSQL("SELECT FK_ArtistID, FK_ArtistRoleID FROM TrackArtist WHERE FK_TrackID = " & SelectedTrack.ID)
        Assert.Equal(1, rs.RecordCount)
        Assert.Equal(guest, CInt(rs.Fields("FK_ArtistID").Value))
        ' The artist left keeps its own role instead of taking the removed first artist's role 0.
        Assert.Equal(role, CInt(rs.Fields("FK_ArtistRoleID").Value))
        ResetTrackVariables()
    End Sub

End Class
