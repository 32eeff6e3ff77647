Option Explicit On

Imports ADOX

Partial Module modMaintainDatabaseVersion
#Region "Query maintenance code"

    ''' <summary>
    ''' Recreates the saved query Treeview_ArtistType_Artist. It returns one row per track, or per
    ''' album or disc where there are none, under its artist type and artist.
    ''' </summary>
    Private Sub AddTreeviewArtistTypeArtistQuery(catQuataBexDatabase As ADOX.Catalog)

        Try
            Dim strQueryName As String = "Treeview_ArtistType_Artist"

            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception
                ' We were trying to delete the query in case it already existed.
                ' IE This code was being run by maintaining the databse to the latest version.

                ' But I have now been assured that if the Delete query fails because the query already exists the
                ' SQL statement is still stored in the query. So it is not necessary to delete the query before adjusting it.

                ' If the query does not exist an error is returned, but that is OK, as we were trying to remove it anyway.
            End Try

            ' strSQl is shared module state, so it is cleared before building. Otherwise text left
            ' by an earlier query would lead this one.
            strSQl = ""
            ' Each fragment starts with a space because Trim$ strips the trailing space of the
            ' text built so far. A fragment without one would run into the previous word.
            strSQl = Trim$(strSQl) & " SELECT ArtistType.Name AS artistTypeName"
            strSQl = Trim$(strSQl) & "      , ArtistType.ID AS artistTypeId"
            strSQl = Trim$(strSQl) & "      , Artist.SortName AS artistSortName"
            strSQl = Trim$(strSQl) & "      , Artist.ID AS artistId"
            strSQl = Trim$(strSQl) & "      , Album.Name AS albumName"
            strSQl = Trim$(strSQl) & "      , Album.ID AS albumId"
            strSQl = Trim$(strSQl) & "      , Disc.Sequence AS discSequence"
            strSQl = Trim$(strSQl) & "      , Disc.Name AS discName"
            strSQl = Trim$(strSQl) & "      , Disc.ID AS discId"
            strSQl = Trim$(strSQl) & "      , Track.Sequence AS trackSequence"
            strSQl = Trim$(strSQl) & "      , Track.MultiTrackSequence as trackMultiTrackSequence"
            strSQl = Trim$(strSQl) & "      , Track.Name AS trackName"
            strSQl = Trim$(strSQl) & "      , Track.Id AS trackId"
            ' The & operator joins as text and treats Null as empty. For example, TrackNo 3 and
            ' TrackSubNo b give 3b, and a Null TrackSubNo gives 3.
            strSQl = Trim$(strSQl) & "      , TrackNo & TrackSubNo AS TrackNoSubNo"
            strSQl = Trim$(strSQl) & "      , Track.TrackSubNo"
            ' Music is True only when MediaDirectory holds non-blank text. A Null or all-space
            ' directory gives False, since a Null test makes IIf take the False branch.
            strSQl = Trim$(strSQl) & "      , IIf(Len(Trim([MediaDirectory]))>0,True,False) AS Music"
            strSQl = Trim$(strSQl) & "      , Track.FK_SongID AS SongID"
            strSQl = Trim$(strSQl) & "      , Track.MultiTrackSequence"
            strSQl = Trim$(strSQl) & "      , MediaType.ID AS MediaTypeID"
            strSQl = Trim$(strSQl) & "      , MediaType.Name AS ImageKey"
            strSQl = Trim$(strSQl) & " FROM (ArtistType"
            ' Artist and AlbumArtist are inner joined, so only albums with an artist appear. Media
            ' is right joined, so albums without media still appear with a Null media type. Disc
            ' and Track are left joined, so an album with no discs or tracks still gives one row.
            strSQl = Trim$(strSQl) & " INNER JOIN (((Media RIGHT JOIN (Album INNER JOIN"
            strSQl = Trim$(strSQl) & " (Artist INNER JOIN AlbumArtist ON Artist.ID = AlbumArtist.FK_ArtistID)"
            strSQl = Trim$(strSQl) & " ON Album.ID = AlbumArtist.FK_AlbumID) ON Media.ID = Album.FK_MediaID)"
            strSQl = Trim$(strSQl) & " LEFT JOIN Disc ON Album.ID = Disc.FK_AlbumID)"
            ' The inner join on ArtistType drops artists whose type is not set or not found.
            strSQl = Trim$(strSQl) & " LEFT JOIN Track ON Disc.ID = Track.FK_DiscID) ON ArtistType.ID = Artist.FK_TypeID)"
            strSQl = Trim$(strSQl) & " LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID"
            ' Rows come out grouped by type, artist, album and disc, with tracks in sequence
            ' order. IDs follow each name so equal names stay in separate groups.
            strSQl = Trim$(strSQl) & " ORDER BY ArtistType.Name"
            strSQl = Trim$(strSQl) & "        , ArtistType.ID"
            strSQl = Trim$(strSQl) & "        , Artist.SortName"
            strSQl = Trim$(strSQl) & "        , Artist.ID"
            strSQl = Trim$(strSQl) & "        , Album.Name"
            strSQl = Trim$(strSQl) & "        , Album.ID"
            strSQl = Trim$(strSQl) & "        , Disc.Sequence"
            strSQl = Trim$(strSQl) & "        , Track.Sequence"
            strSQl = Trim$(strSQl) & "        , Track.MultiTrackSequence"

            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)
        Catch ex As Exception
            ' Any failure while building or creating the query goes to the shared handler and the
            ' sub returns normally, so no exception reaches the caller.
            CreateDatabaseErrorProcessing()
        End Try

    End Sub


    ''' <summary>
    ''' Recreates Treeview_Composer_Song: one row per song and composer link whose FK_TrackID is 0.
    ''' </summary>
    Private Sub AddTreeviewComposerSongQuery(catQuataBexDatabase As ADOX.Catalog)

        Try
            Dim strQueryName As String = "Treeview_Composer_Song"

            Try
                modMaintainDatabaseVersion.DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception
                ' We were trying to delete the query in case it already existed.
                ' IE This code was being run by maintaining the database to the latest version.

                ' But I have now been assured that if the Delete query fails because the query already exists the
                ' SQL statement is still stored in the query. So it is not necessary to delete the query before adjusting it.

                ' If the query does not exist an error is returned, but that is OK, as we were trying to remove it anyway.
            End Try

            modMain.strSQl = ""
            modMain.strSQl = Trim$(modMain.strSQl) & " SELECT IIF(IsNull(Composer.Sortname),'No Composer',Composer.Sortname) AS composerSortName"
            ' The run of Z's is only a sort key. It puts the No Composer group after composers
            ' whose names sort before it, while composerSortName carries the text shown.
            modMain.strSQl = Trim$(modMain.strSQl) & "      , IIF(IsNull(Composer.Sortname),'ZZZZZZZZZZZZZZZZ',Composer.Sortname) AS composerTreeviewSortName"
            modMain.strSQl = Trim$(modMain.strSQl) & "      , IIF(IsNull(Composer.id),'-1',Composer.id) AS composerID"
            modMain.strSQl = Trim$(modMain.strSQl) & "      , Song.Sortname AS songSortName"
            modMain.strSQl = Trim$(modMain.strSQl) & "      , Song.ID AS songId"
            modMain.strSQl = Trim$(modMain.strSQl) & " FROM Song LEFT JOIN (Composer "
            modMain.strSQl = Trim$(modMain.strSQl) & " RIGHT JOIN SongComposer ON Composer.ID = SongComposer.FK_ComposerID) "
            modMain.strSQl = Trim$(modMain.strSQl) & " ON Song.ID = SongComposer.FK_SongID"
            ' Rows are kept only where FK_TrackID is 0. A song with no SongComposer row gets Null
            ' here and does not appear, even under No Composer. The No Composer group only holds
            ' songs whose SongComposer row points to no Composer.
            modMain.strSQl = Trim$(modMain.strSQl) & " WHERE SongComposer.FK_TrackID = 0"
            ' Sorting on the same expression as composerTreeviewSortName keeps rows in group
            ' order. Composer.ID after the name keeps two composers of the same name in separate
            ' runs.
            modMain.strSQl = Trim$(modMain.strSQl) & " ORDER BY IIf(IsNull(Composer.Sortname),'ZZZZZZZZZZZZZZZZ',Composer.Sortname)"
            modMain.strSQl = Trim$(modMain.strSQl) & "        , Composer.Sortname"
            modMain.strSQl = Trim$(modMain.strSQl) & "        , Composer.ID"
            modMain.strSQl = Trim$(modMain.strSQl) & "        , Song.Sortname"
            modMain.strSQl = Trim$(modMain.strSQl) & "        , Song.ID"

            CreateQuery(catQuataBexDatabase, modMain.strSQl, strQueryName)
        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try

    End Sub


    ''' <summary>
    ''' Same as the composer song query, but restricted to songs whose Lyrics is an empty string.
    ''' </summary>
    Private Sub AddTreeviewComposerSongNoLyricsQuery(catQuataBexDatabase As ADOX.Catalog)

        Try
            Dim strQueryName As String = "Treeview_Composer_Song_NoLyrics"

            Try
                modMaintainDatabaseVersion.DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception
                ' We were trying to delete the query in case it already existed.
                ' IE This code was being run by maintaining the database to the latest version.

                ' But I have now been assured that if the Delete query fails because the query already exists the
                ' SQL statement is still stored in the query. So it is not necessary to delete the query before adjusting it.

                ' If the query does not exist an error is returned, but that is OK, as we were trying to remove it anyway.
            End Try

            modMain.strSQl = ""
            modMain.strSQl = Trim$(modMain.strSQl) & " SELECT IIF(IsNull(Composer.Sortname),'No Composer',Composer.Sortname) AS composerSortName"
            modMain.strSQl = Trim$(modMain.strSQl) & "      , IIF(IsNull(Composer.Sortname),'ZZZZZZZZZZZZZZZZ',Composer.Sortname) AS composerTreeviewSortName"
            modMain.strSQl = Trim$(modMain.strSQl) & "      , IIF(IsNull(Composer.id),'-1',Composer.id) AS composerID"
            modMain.strSQl = Trim$(modMain.strSQl) & "      , Song.Sortname AS songSortName"
            modMain.strSQl = Trim$(modMain.strSQl) & "      , Song.ID AS songId"
            modMain.strSQl = Trim$(modMain.strSQl) & " FROM Song LEFT JOIN (Composer "
            modMain.strSQl = Trim$(modMain.strSQl) & " RIGHT JOIN SongComposer ON Composer.ID = SongComposer.FK_ComposerID) "
            modMain.strSQl = Trim$(modMain.strSQl) & " ON Song.ID = SongComposer.FK_SongID"
            ' A Null Lyrics value is not equal to '', so songs with Null lyrics are left out, as
            ' well as those with text.
            modMain.strSQl = Trim$(modMain.strSQl) & " WHERE Song.Lyrics = '' AND SongComposer.FK_TrackID = 0"
            modMain.strSQl = Trim$(modMain.strSQl) & " ORDER BY IIf(IsNull(Composer.Sortname),'ZZZZZZZZZZZZZZZZ',Composer.Sortname)"
            modMain.strSQl = Trim$(modMain.strSQl) & "        , Composer.Sortname"
            modMain.strSQl = Trim$(modMain.strSQl) & "        , Composer.ID"
            modMain.strSQl = Trim$(modMain.strSQl) & "        , Song.Sortname"
            modMain.strSQl = Trim$(modMain.strSQl) & "        , Song.ID"

            CreateQuery(catQuataBexDatabase, modMain.strSQl, strQueryName)
        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try

    End Sub


    ''' <summary>
    ''' Recreates Treeview_Country_Artist with the same track columns as the artist type query,
    ''' grouped by the artist's country.
    ''' </summary>
    Private Sub AddTreeviewCountryArtistQuery(catQuataBexDatabase As ADOX.Catalog)

        Try
            Dim strQueryName As String = "Treeview_Country_Artist"

            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception
                ' We were trying to delete the query in case it already existed.
                ' IE This code was being run by maintaining the databse to the latest version.

                ' But I have now been assured that if the Delete query fails because the query already exists the
                ' SQL statement is still stored in the query. So it is not necessary to delete the query before adjusting it.

                ' If the query does not exist an error is returned, but that is OK, as we were trying to remove it anyway.
            End Try

            strSQl = ""
            strSQl = Trim$(strSQl) & " SELECT IIf(IsNull(Country.Id),-1,Country.Id) AS CountryID"
            strSQl = Trim$(strSQl) & "      , IIf(IsNull(Country.Name),'No Country',Country.Name) AS CountryName"
            ' The Z's only push the No Country group to the end of the sort; CountryName holds the
            ' text shown.
            strSQl = Trim$(strSQl) & "      , IIf(IsNull(Country.Name),'ZZZZZZZZZZ',Country.Name) AS CountrySortName"
            strSQl = Trim$(strSQl) & "      , Artist.SortName AS artistSortName"
            strSQl = Trim$(strSQl) & "      , Artist.ID AS artistId"
            strSQl = Trim$(strSQl) & "      , Album.Name AS albumName"
            strSQl = Trim$(strSQl) & "      , Album.ID AS albumId"
            strSQl = Trim$(strSQl) & "      , Disc.Sequence AS discSequence"
            strSQl = Trim$(strSQl) & "      , Disc.Name AS discName"
            strSQl = Trim$(strSQl) & "      , Disc.ID AS discId"
            strSQl = Trim$(strSQl) & "      , Track.Sequence AS trackSequence"
            strSQl = Trim$(strSQl) & "      , Track.MultiTrackSequence as trackMultiTrackSequence"
            strSQl = Trim$(strSQl) & "      , Track.Name AS trackName"
            strSQl = Trim$(strSQl) & "      , Track.Id AS trackId"
            strSQl = Trim$(strSQl) & "      , TrackNo & TrackSubNo AS TrackNoSubNo"
            strSQl = Trim$(strSQl) & "      , Track.TrackSubNo"
            strSQl = Trim$(strSQl) & "      , IIf(Len(Trim([MediaDirectory]))>0,True,False) AS Music"
            strSQl = Trim$(strSQl) & "      , Track.FK_SongID AS SongID"
            strSQl = Trim$(strSQl) & "      , Track.MultiTrackSequence"
            strSQl = Trim$(strSQl) & "      , MediaType.ID AS MediaTypeID"
            strSQl = Trim$(strSQl) & "      , MediaType.Name AS ImageKey"
            ' Unlike the artist type query, Country is right joined here. An artist with no
            ' country is kept and comes back under No Country with ID -1.
            strSQl = Trim$(strSQl) & " FROM (Country RIGHT JOIN "
            strSQl = Trim$(strSQl) & "      (((Media RIGHT JOIN (Album "
            strSQl = Trim$(strSQl) & "      INNER JOIN (Artist INNER JOIN AlbumArtist ON Artist.ID = AlbumArtist.FK_ArtistID) "
            strSQl = Trim$(strSQl) & "      ON Album.ID = AlbumArtist.FK_AlbumID) ON Media.ID = Album.FK_MediaID)"
            strSQl = Trim$(strSQl) & "      LEFT JOIN Disc ON Album.ID = Disc.FK_AlbumID) "
            strSQl = Trim$(strSQl) & "      LEFT JOIN Track ON Disc.ID = Track.FK_DiscID) ON Country.ID = Artist.Fk_CountryID)"
            strSQl = Trim$(strSQl) & "      LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID"
            ' Country.ID follows the name so two countries of the same name form separate runs.
            strSQl = Trim$(strSQl) & " ORDER BY IIf(IsNull(Country.Name),'ZZZZZZZZZZ',Country.Name)"
            strSQl = Trim$(strSQl) & "        , Country.Name"
            strSQl = Trim$(strSQl) & "        , Country.ID"
            strSQl = Trim$(strSQl) & "        , Artist.SortName"
            strSQl = Trim$(strSQl) & "        , Artist.ID"
            strSQl = Trim$(strSQl) & "        , Album.Name"
            strSQl = Trim$(strSQl) & "        , Album.ID"
            strSQl = Trim$(strSQl) & "        , Disc.Sequence"
            strSQl = Trim$(strSQl) & "        , Track.Sequence"
            strSQl = Trim$(strSQl) & "        , Track.MultiTrackSequence"

            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)
        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try

    End Sub


    ''' <summary>
    ''' Recreates Treeview_Discography_Artist: one row per discography and linked artist.
    ''' </summary>
    Private Sub AddTreeviewDiscographyArtistQuery(catQuataBexDatabase As ADOX.Catalog)

        Try
            Dim strQueryName As String = "Treeview_Discography_Artist"

            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception
                ' We were trying to delete the query in case it already existed.
                ' IE This code was being run by maintaining the databse to the latest version.

                ' But I have now been assured that if the Delete query fails because the query already exists the
                ' SQL statement is still stored in the query. So it is not necessary to delete the query before adjusting it.

                ' If the query does not exist an error is returned, but that is OK, as we were trying to remove it anyway.
            End Try

            strSQl = ""
            strSQl = Trim$(strSQl) & " SELECT Artist.SortName AS artistSortName"
            strSQl = Trim$(strSQl) & "      , Artist.ID AS artistId"
            strSQl = Trim$(strSQl) & "      , Discography.ID AS DiscographyID"
            strSQl = Trim$(strSQl) & "      , Discography.Name AS DiscographyName"
            strSQl = Trim$(strSQl) & " FROM Discography "
            ' Discographies with no linked artist are kept with Null artist fields. Access sorts
            ' Null first, so those rows lead the result.
            strSQl = Trim$(strSQl) & "      LEFT JOIN (Artist "
            strSQl = Trim$(strSQl) & "       RIGHT JOIN DiscographyArtist "
            strSQl = Trim$(strSQl) & "       ON Artist.ID = DiscographyArtist.FK_ArtistID) "
            strSQl = Trim$(strSQl) & "     ON Discography.ID = DiscographyArtist.FK_DiscographyID"
            strSQl = Trim$(strSQl) & " ORDER BY Artist.SortName"
            strSQl = Trim$(strSQl) & "        , Artist.ID"

            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)
        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try

    End Sub


    ''' <summary>
    ''' Recreates Treeview_Genre_Album: album, disc and track rows grouped by the album's genre,
    ''' with no artist columns.
    ''' </summary>
    Private Sub AddTreeviewGenreAlbumQuery(catQuataBexDatabase As ADOX.Catalog)

        Try
            Dim strQueryName As String = "Treeview_Genre_Album"

            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception
                ' We were trying to delete the query in case it already existed.
                ' IE This code was being run by maintaining the databse to the latest version.

                ' But I have now been assured that if the Delete query fails because the query already exists the
                ' SQL statement is still stored in the query. So it is not necessary to delete the query before adjusting it.

                ' If the query does not exist an error is returned, but that is OK, as we were trying to remove it anyway.
            End Try

            strSQl = ""
            strSQl = Trim$(strSQl) & " SELECT IIf(IsNull([Genre].[Id]),-1,[Genre].[Id]) AS GenreID"
            strSQl = Trim$(strSQl) & "      , IIf(IsNull([Genre].[Name]),'No Genre',[Genre].[Name]) AS GenreName"
            strSQl = Trim$(strSQl) & "      , IIf(IsNull([Genre].[Name]),'ZZZZZZZZZZ',[Genre].[Name]) AS GenreSortName"
            strSQl = Trim$(strSQl) & "      , Album.Name AS albumName"
            strSQl = Trim$(strSQl) & "      , Album.ID AS albumId"
            strSQl = Trim$(strSQl) & "      , Disc.Sequence AS discSequence"
            strSQl = Trim$(strSQl) & "      , Disc.Name AS discName"
            strSQl = Trim$(strSQl) & "      , Disc.ID AS discId"
            strSQl = Trim$(strSQl) & "      , Track.Sequence AS trackSequence"
            strSQl = Trim$(strSQl) & "      , Track.MultiTrackSequence as trackMultiTrackSequence"
            strSQl = Trim$(strSQl) & "      , Track.Name AS trackName"
            strSQl = Trim$(strSQl) & "      , Track.Id AS trackId"
            strSQl = Trim$(strSQl) & "      , [trackno] & [tracksubno] AS TrackNoSubNo"
            strSQl = Trim$(strSQl) & "      , Track.TrackSubNo"
            strSQl = Trim$(strSQl) & "      , IIf(Len(Trim([MediaDirectory]))>0,True,False) AS Music"
            strSQl = Trim$(strSQl) & "      , Track.FK_SongID AS SongID"
            strSQl = Trim$(strSQl) & "      , Track.MultiTrackSequence"
            strSQl = Trim$(strSQl) & "      , MediaType.ID AS MediaTypeID"
            strSQl = Trim$(strSQl) & "      , MediaType.Name AS ImageKey"
            strSQl = Trim$(strSQl) & " FROM (Media RIGHT JOIN "
            ' Albums without a genre or media are kept, and those without a genre fall under No
            ' Genre with GenreID -1. Disc and Track are left joined, so an album with no discs or
            ' tracks still gives a row.
            strSQl = Trim$(strSQl) & "      (Genre RIGHT JOIN ("
            strSQl = Trim$(strSQl) & "      (Album LEFT JOIN Disc ON Album.ID = Disc.FK_AlbumID) "
            strSQl = Trim$(strSQl) & "      LEFT JOIN Track ON Disc.ID = Track.FK_DiscID) ON Genre.Id = Album.Fk_GenreID) "
            strSQl = Trim$(strSQl) & "      ON Media.ID = Album.FK_MediaID)"
            strSQl = Trim$(strSQl) & "      LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID"
            ' The Z's push the No Genre group after the named genres; GenreName holds the text
            ' shown.
            strSQl = Trim$(strSQl) & " ORDER BY IIf(IsNull([Genre].[Name]),'ZZZZZZZZZZ',[Genre].[Name])"
            strSQl = Trim$(strSQl) & "        , Album.Name"
            strSQl = Trim$(strSQl) & "        , Album.ID"
            strSQl = Trim$(strSQl) & "        , Disc.Sequence"
            strSQl = Trim$(strSQl) & "        , Track.Sequence"
            strSQl = Trim$(strSQl) & "        , Track.MultiTrackSequence"

            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)
        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try

    End Sub

#End Region

End Module
