' The save and delete rules of modMaintainData that the maintenance forms call, grouped by entity,
' on a catalogue the program's create path makes in a temp folder.
Public Class MaintainTests

    ''' <summary>
    ''' Built once for the class and asserted in each test's constructor, so every test fails if the
    ''' shared catalogue could not be made.
    ''' </summary>
    Private Shared ReadOnly Made As Boolean = NewCatalogue("QuataBexMaintain")


    Public Sub New()
        Assert.True(Made)
    End Sub

    Private Shared Function Count(sql As String) As Integer
        ' The number of rows the query returns.
        Return SelectGenericSQL(sql).RecordCount
    End Function

    ' SaveAlbum in Add mode, with the grid's artists and role combos.
    Private Shared Function NewAlbum(name As String, artistIDs As Integer()) As Integer
        ' Every artist is given role 1; for example {a, b} gives roles {1, 1}.
        strMaintainAlbumMode = "Add"
        ResetAlbumClass(clsSelectedAlbum)
        clsSelectedAlbum.Name = name
        clsSelectedAlbum.FK_MediaID = 1
        MaintainAlbumRecord(clsSelectedAlbum, 0, False, artistIDs.Select(Function(a) 1).ToArray, artistIDs)
        ' The album ID comes from the shared class, which the save fills in.
        Return clsSelectedAlbum.ID
    End Function

    ' frmMaintainDisc's Disc + button.
    Private Shared Function NewDisc(albumID As Integer, name As String, sequence As Integer) As Integer
        ' The picture fields are set to empty strings. The disc ID comes back through the shared
        ' clsSelectedDisc.
        MaintainDiscRecord(New clsDisc With {.Name = name, .FK_AlbumID = albumID, .Sequence = sequence, .PictureDirectory = "", .PictureFileName = ""})
        Return clsSelectedDisc.ID
    End Function

    ' frmMaintainSong's save: the song with its composers, validated.
    Private Shared Function NewSong(name As String, composerIDs As Integer()) As Boolean
        strMaintainSongMode = "Add"
        ResetSongClass(clsSelectedSong)
        clsSelectedSong.Name = name
        clsSelectedSong.SortName = name
        ' Returns the save's result, so callers can assert that it succeeded. Every composer gets
        ' role 1.
        Return MaintainSongRecord(True, False, composerIDs.Select(Function(c) 1).ToArray, composerIDs)
    End Function

    ' frmMaintainSong.AddTrackToDisc: the next track of the disc for the song just saved.
    Private Shared Sub AddTrack(albumID As Integer, discID As Integer)
        strMaintainTrackMode = "Add"
        ' The number is worked out on SelectedTrack first; the copied fields below come after it.
        CalculateTrackNumber(discID)
        SelectedTrack.Name = clsSelectedSong.Name
        SelectedTrack.FK_AlbumID = albumID
        SelectedTrack.FK_DiscID = discID
        SelectedTrack.FK_SongID = clsSelectedSong.ID
        ' The artists and roles come from clsSelectedAlbum, not from albumID. The track gets
        ' whatever album the last save or populate left in that class.
        MaintainTrackRecord(clsSelectedAlbum.arrArtistRoleID, clsSelectedAlbum.arrArtistID, Nothing, Nothing, Nothing, False)
        ' Resetting after each track means the next AddTrack starts from an empty SelectedTrack.
        ResetTrackVariables()
    End Sub

    <Fact>
    Public Sub ArtistIsSavedWithTheSortNameOfItsTypeAndRenamed()
        Dim id = NewArtist("The Kinks")
        ' NewArtist with the name alone is expected to give the group sort name, with the leading
        ' "The" moved to the end.
        Assert.Equal("Kinks, The", SelectGenericSQL("SELECT SortName FROM Artist WHERE ID = " & id).Fields("SortName").Value)
        strMaintainArtistMode = "Maintain"
        PopulateArtistClass(clsSelectedArtist, id)
        ' Only Name changes; the save is expected to keep one row under the new name.
        clsSelectedArtist.Name = "The Kinks UK"
        Assert.True(MaintainArtistRecord(clsSelectedArtist))
        strMaintainArtistMode = ""
        Assert.Equal(1, Count("SELECT * FROM Artist WHERE Name = 'The Kinks UK'"))
    End Sub

    <Fact>
    Public Sub RenamingAnArtistMovesOnlyItsOwnPicturePaths()
        ' A fresh image folder for each run. It ends in a slash so names can be joined onto it by
        ' plain concatenation.
        clsReferenceData.ImageDirectory = Path.Combine(Path.GetTempPath(), "QuataBexImages" & Guid.NewGuid.ToString("N")) & "/"
        Directory.CreateDirectory(clsReferenceData.ImageDirectory & "Faces")
        Dim ids As New List(Of Integer)
        ' The two names share the leading text "Faces". Each artist's picture path is its name
        ' under the image folder.
        For Each n In {"Faces", "Faces Tribute"}
            ids.Add(NewArtist(n))
            strMaintainArtistMode = "Maintain"
            PopulateArtistClass(clsSelectedArtist, ids.Last)
            clsSelectedArtist.PictureDirectory = clsReferenceData.ImageDirectory & n & "\Artist\"
            Assert.True(MaintainArtistRecord(clsSelectedArtist))
        Next
        ' frmMaintainArtist's save of a new name, then the image folder follows it.
        PopulateArtistClass(clsSelectedArtist, ids(0))
        ' The new name, then the image folders moved from the old name, in the order
        ' frmMaintainArtist does it.
        clsSelectedArtist.Name = "Small Faces" : clsSelectedArtist.Sortname = "Small Faces"
        Assert.True(MaintainArtistRecord(clsSelectedArtist))
        CreateImageDirectories(ids(0), "Faces")
        strMaintainArtistMode = ""
        Dim picture As Func(Of Integer, String) = Function(id) SelectGenericSQL("SELECT PictureDirectory FROM Artist WHERE ID = " & id).Fields(0).Value
        Assert.Equal(clsReferenceData.ImageDirectory & "Small Faces\Artist\", picture(ids(0)))
        ' The other artist's path starts with the same text and must be left untouched, so the
        ' rename changes only the renamed artist's row.
        Assert.Equal(clsReferenceData.ImageDirectory & "Faces Tribute\Artist\", picture(ids(1)))
    End Sub

    <Fact>
    Public Sub AlbumIsSavedWithItsArtistsInOrderAndDeletedWithItsDiscsAndTracks()
        Dim a = NewArtist("Album Artist A"), b = NewArtist("Album Artist B")
        Dim album = NewAlbum("Two Artists", {a, b})
        ' The second artist of the array is stored at Sequence 2, so album artist sequences start
        ' at 1.
        Assert.Equal(b, SelectGenericSQL("SELECT FK_ArtistID FROM AlbumArtist WHERE FK_AlbumID = " & album & " AND Sequence = 2").Fields("FK_ArtistID").Value)
        Assert.True(NewSong("Album Song", {}))
        ' Adds a disc and one track, giving the delete something to remove in every dependent
        ' table.
        AddTrack(album, NewDisc(album, "Disc 1", 0))
        Assert.True(DeleteData(album, "Two Artists", "Album"))
        ' Each entry makes "SELECT * FROM <table> WHERE <column> = <album>", covering the album
        ' and the three kinds of row that hang off it.
        For Each t In {"Album WHERE ID", "AlbumArtist WHERE FK_AlbumID", "Disc WHERE FK_AlbumID", "Track WHERE FK_AlbumID"}
            Assert.Equal(0, Count("SELECT * FROM " & t & " = " & album))
        Next
    End Sub

    <Fact>
    Public Sub DiscIsAddedAndRemovedWhileTheFirstStays()
        Dim album = NewAlbum("Two Discs", {NewArtist("Disc Artist")})
        NewDisc(album, "Disc 1", 0)
        Dim disc = NewDisc(album, "Disc 2", 1)
        Assert.Equal(2, Count("SELECT * FROM Disc WHERE FK_AlbumID = " & album))
        ' The second disc is removed by ID; the empty name does not stop the delete.
        DeleteData(disc, "", "Disc")
        Assert.Equal(1, Count("SELECT * FROM Disc WHERE FK_AlbumID = " & album))
    End Sub

    <Fact>
    Public Sub TracksAreNumberedOnFromTheLastOneAndAMovedSequenceIsKept()
        Dim album = NewAlbum("Numbered", {NewArtist("Track Artist")})
        Dim disc = NewDisc(album, "Disc 1", 0)
        ' As at the program's start: the first track is added before SelectedTrack was ever reset.
        SelectedTrack = New TrackType
        ' Three songs, each saved and then added as the next track on the same disc.
        For Each s In {"Track One", "Track Two", "Track Three"}
            Assert.True(NewSong(s, {}))
            AddTrack(album, disc)
        Next
        Dim rs = SelectGenericSQL("SELECT Name, TrackNo, TrackSubNo, Sequence FROM Track WHERE FK_DiscID = " & disc & " ORDER BY Sequence")
        Assert.Equal(3, rs.RecordCount)
        ' The first track's sub number is written empty, not Null, so the next number can be worked out.
        Assert.Equal("", rs.Fields("TrackSubNo").Value)
        rs.MoveLast()
        ' TrackNo is stored as text and counts on from the last track, reaching "3" for the third.
        Assert.Equal("3", rs.Fields("TrackNo").Value)
        ' frmMaintainDisc moves a track by writing Sequence without Update, then moving on.
        rsTrack.Filter = "FK_DiscID = " & disc & " AND Sequence = 3"
        rsTrack.Fields("Sequence").Value = 0
        rsTrack.Filter = 0
        ' A fresh query sees the moved sequence, so leaving the row committed the change that was
        ' written without Update.
        Assert.Equal("Track Three", SelectGenericSQL("SELECT Name FROM Track WHERE FK_DiscID = " & disc & " ORDER BY Sequence").Fields("Name").Value)
    End Sub

    <Fact>
    Public Sub SongWithTheSameComposersIsADuplicateAndADeletedSongGoes()
        strSelectGenericMode = "Add"
        Assert.True(MaintainComposerRecord(0, "Ray Davies", "Davies, Ray", "Davies"))
        ' The composer's ID is found by its name.
        Dim composer = SelectGenericSQL("SELECT ID FROM Composer WHERE Name = 'Ray Davies'").Fields("ID").Value
        Assert.True(NewSong("Lola", {composer}))
        Dim song = clsSelectedSong.ID
        Assert.Equal(1, Count("SELECT * FROM SongComposer WHERE FK_SongID = " & song & " AND FK_ComposerID = " & composer))
        ' A new song in the class with the same name as the saved one.
        ResetSongClass(clsSelectedSong)
        clsSelectedSong.Name = "Lola"
        ' The same name with the same composers fails validation, while the same name with no
        ' composers passes.
        Assert.False(ValidateSong({composer}, False, False))
        Assert.True(ValidateSong({}, False, False))
        ' The delete is expected to remove the song's composer links as well as the song.
        Assert.True(DeleteData(song, "Lola", "Song"))
        Assert.Equal(0, Count("SELECT * FROM Song WHERE ID = " & song))
        Assert.Equal(0, Count("SELECT * FROM SongComposer WHERE FK_SongID = " & song))
    End Sub

    <Fact>
    Public Sub LookupEntriesAreAddedRenamedAndAnUnusedOneDeleted()
        strSelectGenericType = "Genre" : strSelectGenericMode = "Add"
        ' Add mode takes ID 0; the rename below passes the real ID in Maintain mode.
        Assert.True(MaintainSingleFieldData("Genre", 0, "Jazz"))
        Dim id = SelectGenericSQL("SELECT ID FROM Genre WHERE Name = 'Jazz'").Fields("ID").Value
        strSelectGenericMode = "Maintain"
        Assert.True(MaintainSingleFieldData("Genre", id, "Free Jazz"))
        Assert.Equal(1, Count("SELECT * FROM Genre WHERE Name = 'Free Jazz'"))
        ' The genre is on no album, so it can be deleted.
        Assert.True(DeleteData(id, "Free Jazz", "Genre"))
        Assert.Equal(0, Count("SELECT * FROM Genre WHERE ID = " & id))
    End Sub

    <Fact>
    Public Sub MergingGenresMovesTheAlbumsAndDropsTheMergedOne()
        strSelectGenericType = "Genre" : strSelectGenericMode = "Add"
        MaintainSingleFieldData("Genre", 0, "Beat") : MaintainSingleFieldData("Genre", 0, "Merseybeat")
        Dim fromID = SelectGenericSQL("SELECT ID FROM Genre WHERE Name = 'Merseybeat'").Fields("ID").Value
        Dim toID = SelectGenericSQL("SELECT ID FROM Genre WHERE Name = 'Beat'").Fields("ID").Value
        Dim album = NewAlbum("Merged", {NewArtist("Merge Artist")})
        ' NewAlbum left the new album in clsSelectedAlbum, so only the genre is changed before the
        ' Maintain-mode save, which passes no artist arrays.
        clsSelectedAlbum.FK_GenreID = fromID
        strMaintainAlbumMode = "Maintain"
        MaintainAlbumRecord(clsSelectedAlbum, album, True, Nothing, Nothing)
        ' The merged-away genre comes first and the surviving genre second. Its albums are
        ' expected to move to the survivor.
        MergeData(fromID, "Merseybeat", toID, "Beat", True, "Genre")
        Assert.Equal(toID, SelectGenericSQL("SELECT Fk_GenreID FROM Album WHERE ID = " & album).Fields("Fk_GenreID").Value)
        Assert.Equal(0, Count("SELECT * FROM Genre WHERE ID = " & fromID))
    End Sub

End Class
