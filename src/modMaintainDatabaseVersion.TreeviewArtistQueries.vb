''' <summary>
''' Drops and recreates a set of saved queries in an ADOX catalog, each returning joined rows
''' ordered parent-first (artist or composer, album, disc, track or song) so that rows for one
''' parent arrive together. Each procedure follows the same sequence: it tries to delete any query
''' with the target name and ignores failure there, builds the SQL text piece by piece into the
''' shared strSQl variable, and passes that text and the name to CreateQuery. strSQl is not declared
''' in any of these procedures and each one resets it to empty before use, so two builds must not
''' run interleaved. Any failure outside the delete step goes to CreateDatabaseErrorProcessing.
''' </summary>
Module modMaintainDatabaseVersion

#Region "Procedures"
#Region "Add Treeview Query Procedures"

    ''' <summary>
    ''' Builds a query giving one row per SongComposer row that matches a track. The composer side
    ''' of the join is kept even when its composer is missing, and the null composer columns are
    ''' replaced with fixed labels.
    ''' </summary>
    Private Sub AddTreeviewAdditionalComposerTrackQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        Try
            Dim cstrQueryName As String = "Treeview_AdditionalComposer_Track"

            'Delete query
            Try
                ' This delete has its own Try so that whatever DeleteQuery throws is ignored and
                ' the create step below still runs.
                DeleteQuery(catQuataBexDatabase, cstrQueryName)
            Catch excError1 As Exception
                'do nothing
            End Try

            'Create Query
            strSQl = ""
            ' Each append trims the text built so far and adds a fragment that starts with a
            ' space, which keeps SQL tokens apart. For example, "" becomes " SELECT IIf(...) AS
            ' composerSortName", and the next step trims that to "SELECT ...composerSortName"
            ' before adding "      , IIf(...)". A fragment without a leading space would fuse with
            ' the previous token.
            strSQl = Trim(strSQl) & " SELECT IIf(IsNull(Composer.Sortname),'No Composer',Composer.Sortname) AS composerSortName"

            ' Rows with no composer get a key of sixteen Z characters, so in the ORDER BY they
            ' sort after names that come before that string, rather than first as a Null would.
            strSQl = Trim(strSQl) & "      , IIf(IsNull(Composer.Sortname),'ZZZZZZZZZZZZZZZZ',Composer.Sortname) AS composerTreeviewSortName"
            strSQl = Trim(strSQl) & "      , IIf(IsNull(Composer.id),'-1',Composer.id) AS composerID"

            strSQl = Trim(strSQl) & "      , Track.Name AS trackName"
            strSQl = Trim(strSQl) & "      , Track.Id AS trackId"

            ' Access's & operator treats Null as an empty string. TrackNo 5 with TrackSubNo 'a'
            ' gives "5a", and TrackNo 5 with a Null TrackSubNo gives "5".
            strSQl = Trim(strSQl) & "      , Track.TrackNo & Track.TrackSubNo AS TrackNoSubNo"

            strSQl = Trim(strSQl) & " FROM Track "
            ' The RIGHT JOIN keeps SongComposer rows whose FK_ComposerID matches no Composer. The
            ' outer INNER JOIN then drops any row without a matching Track, so tracks with no
            ' SongComposer row never appear.
            strSQl = Trim(strSQl) & "       INNER JOIN (Composer "
            strSQl = Trim(strSQl) & "        RIGHT JOIN SongComposer ON Composer.ID=SongComposer.FK_ComposerID) "
            strSQl = Trim(strSQl) & "       ON Track.Id=SongComposer.FK_TrackID"

            ' The substituted key is sorted first, and Sortname and ID follow as tie-breakers.
            ' This keeps two composers with the same sort name in separate, stable groups.
            strSQl = Trim(strSQl) & " ORDER BY IIf(IsNull(Composer.Sortname),'ZZZZZZZZZZZZZZZZ',Composer.Sortname)"
            strSQl = Trim(strSQl) & "        , Composer.Sortname"
            strSQl = Trim(strSQl) & "        , Composer.ID"
            strSQl = Trim(strSQl) & "        , Track.Name"
            strSQl = Trim(strSQl) & "        , Track.Id"

            CreateQuery(catQuataBexDatabase, strSQl, cstrQueryName)
        Catch excError As Exception
            ' The caught exception is not passed on. Any error from building the text or from
            ' CreateQuery ends up here without its details.
            CreateDatabaseErrorProcessing()
        End Try
    End Sub

    ''' <summary>
    ''' Builds an album-to-disc-to-track listing that covers every album, whether or not it has
    ''' media, discs or tracks.
    ''' </summary>
    Private Sub AddTreeviewAlbumTrackQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        'added disc name to treeview
        Try
            Dim cstrQueryName As String = "Treeview_Album_Track"

            'Delete query
            Try
                DeleteQuery(catQuataBexDatabase, cstrQueryName)
            Catch excError1 As Exception
                'do nothing
            End Try

            'Create Query
            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT Album.Name AS albumName"
            strSQl = Trim(strSQl) & "      , Album.ID AS albumId"

            strSQl = Trim(strSQl) & "      , Disc.Sequence AS discSequence"
            strSQl = Trim(strSQl) & "      , Disc.Name AS discName"
            strSQl = Trim(strSQl) & "      , Disc.ID AS discId"

            strSQl = Trim(strSQl) & "      , Track.Sequence AS trackSequence"
            strSQl = Trim(strSQl) & "      , Track.MultiTrackSequence as trackMultiTrackSequence"

            strSQl = Trim(strSQl) & "      , Track.Name AS trackName"
            strSQl = Trim(strSQl) & "      , Track.Id AS trackId"

            strSQl = Trim(strSQl) & "      , Track.TrackNo & Track.TrackSubNo AS TrackNoSubNo"
            strSQl = Trim(strSQl) & "      , Track.TrackSubNo"
            ' Music is True only when MediaDirectory holds non-blank text. For a Null directory,
            ' Trim and Len both yield Null, the comparison Null>0 is not true, and IIf returns
            ' False.
            strSQl = Trim(strSQl) & "      , IIf(Len(Trim([MediaDirectory]))>0,True,False) AS Music"
            strSQl = Trim(strSQl) & "      , Track.FK_SongID AS SongID"
            strSQl = Trim(strSQl) & "      , Track.MultiTrackSequence"
            strSQl = Trim(strSQl) & "      , MediaType.ID AS MediaTypeID"
            strSQl = Trim(strSQl) & "      , MediaType.Name AS ImageKey"
            ' Media RIGHT JOIN Album keeps albums with no matching Media row. The LEFT JOINs keep
            ' albums without discs and discs without tracks, which come back as rows with Null
            ' disc or track columns. MediaType is looked up through the album's Media row.
            strSQl = Trim(strSQl) & " FROM (((Media RIGHT JOIN Album ON Media.ID = Album.FK_MediaID)"
            strSQl = Trim(strSQl) & " LEFT JOIN Disc ON Album.ID = Disc.FK_AlbumID)"
            strSQl = Trim(strSQl) & " LEFT JOIN Track ON Disc.ID = Track.FK_DiscID)"
            strSQl = Trim(strSQl) & " LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID"
            ' Album.ID follows Album.Name so that albums with the same name stay in separate
            ' groups. The disc and track sequences then order rows within each album.
            strSQl = Trim(strSQl) & " ORDER BY Album.Name"
            strSQl = Trim(strSQl) & "        , Album.ID"
            strSQl = Trim(strSQl) & "        , Disc.Sequence"
            strSQl = Trim(strSQl) & "        , Track.Sequence"
            strSQl = Trim(strSQl) & "        , Track.MultiTrackSequence"

            CreateQuery(catQuataBexDatabase, strSQl, cstrQueryName)
        Catch excError As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the same album-to-disc-to-track rows as the album query, but headed by artist through
    ''' AlbumArtist. An album linked to two artists therefore appears once under each of them.
    ''' </summary>
    Private Sub AddTreeviewArtistAlbumQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        'added disc name to treeview
        Try
            Dim cstrQueryName As String = "Treeview_Artist_Album"

            'Delete query
            Try
                DeleteQuery(catQuataBexDatabase, cstrQueryName)
            Catch excError1 As Exception
                'do nothing
            End Try

            'Create Query
            strSQl = ""

            strSQl = Trim(strSQl) & " SELECT Artist.SortName AS artistSortName"
            strSQl = Trim(strSQl) & "      , Artist.ID AS artistId"

            strSQl = Trim(strSQl) & "      , Album.Name AS albumName"
            strSQl = Trim(strSQl) & "      , Album.ID AS albumId"

            strSQl = Trim(strSQl) & "      , Disc.Sequence AS discSequence"
            strSQl = Trim(strSQl) & "      , Disc.Name AS discName"
            strSQl = Trim(strSQl) & "      , Disc.ID AS discId"

            strSQl = Trim(strSQl) & "      , Track.Sequence AS trackSequence"
            strSQl = Trim(strSQl) & "      , Track.MultiTrackSequence as trackMultiTrackSequence"

            strSQl = Trim(strSQl) & "      , Track.Name AS trackName"
            strSQl = Trim(strSQl) & "      , Track.Id AS trackId"

            ' Unlike the other queries, these two columns are not qualified with a table name.
            ' Access resolves them from whichever joined table has them, and & again treats Null
            ' as empty text.
            strSQl = Trim(strSQl) & "      , trackNo & tracksubno AS TrackNoSubNo"
            strSQl = Trim(strSQl) & "      , Track.TrackSubNo"
            strSQl = Trim(strSQl) & "      , IIf(Len(Trim([MediaDirectory]))>0,True,False) AS Music"
            strSQl = Trim(strSQl) & "      , Track.FK_SongID AS SongID"
            strSQl = Trim(strSQl) & "      , Track.MultiTrackSequence"
            strSQl = Trim(strSQl) & "      , MediaType.ID AS MediaTypeID"
            strSQl = Trim(strSQl) & "      , MediaType.Name AS ImageKey"
            ' The INNER JOINs among Album, AlbumArtist and Artist drop any album that has no
            ' AlbumArtist row with an existing Artist. The outer RIGHT and LEFT JOINs then keep
            ' the disc, track and media gaps, as in the album query.
            strSQl = Trim(strSQl) & " FROM (((Media RIGHT JOIN (Album INNER JOIN"

            strSQl = Trim(strSQl) & "       (Artist INNER JOIN AlbumArtist ON Artist.ID = AlbumArtist.FK_ArtistID) "
            strSQl = Trim(strSQl) & "       ON Album.ID = AlbumArtist.FK_AlbumID) ON Media.ID = Album.FK_MediaID) "
            strSQl = Trim(strSQl) & "       LEFT JOIN Disc ON Album.ID = Disc.FK_AlbumID) "
            strSQl = Trim(strSQl) & "       LEFT JOIN Track ON Disc.ID = Track.FK_DiscID)"
            strSQl = Trim(strSQl) & "       LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID"
            strSQl = Trim(strSQl) & " ORDER BY Artist.SortName"
            strSQl = Trim(strSQl) & "        , Artist.ID"
            strSQl = Trim(strSQl) & "        , Album.Name"
            strSQl = Trim(strSQl) & "        , Album.ID"
            strSQl = Trim(strSQl) & "        , Disc.Sequence"
            ' Disc.ID breaks ties between discs that share a Sequence value, keeping their tracks
            ' from interleaving in the sort.
            strSQl = Trim(strSQl) & "        , Disc.ID"
            strSQl = Trim(strSQl) & "        , Track.Sequence"
            strSQl = Trim(strSQl) & "        , Track.MultiTrackSequence"

            CreateQuery(catQuataBexDatabase, strSQl, cstrQueryName)
        Catch excError As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub

    ''' <summary>
    ''' Extends the artist-album rows with the media file location, and orders albums within each
    ''' artist by media type name.
    ''' </summary>
    Private Sub AddTreeviewArtistMediaAlbumQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        'added disc name to treeview
        'Add media type to treeview query
        Try
            Dim cstrQueryName As String = "Treeview_Artist_Media_Album"

            'Delete query
            Try
                DeleteQuery(catQuataBexDatabase, cstrQueryName)
            Catch excError1 As Exception
                'do nothing
            End Try

            'Create Query
            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT Artist.SortName AS ArtistSortName"
            strSQl = Trim(strSQl) & "      , Artist.ID AS ArtistId"

            strSQl = Trim(strSQl) & "      , Album.Name AS AlbumName"
            strSQl = Trim(strSQl) & "      , Album.ID AS AlbumId"

            strSQl = Trim(strSQl) & "      , Disc.Sequence AS DiscSequence"
            strSQl = Trim(strSQl) & "      , Disc.Name AS DiscName"
            strSQl = Trim(strSQl) & "      , Disc.ID AS DiscId"

            strSQl = Trim(strSQl) & "      , Track.Sequence AS TrackSequence"
            strSQl = Trim(strSQl) & "      , Track.MultiTrackSequence as trackMultiTrackSequence"

            strSQl = Trim(strSQl) & "      , Track.Name AS TrackName"
            strSQl = Trim(strSQl) & "      , Track.Id AS TrackId"

            strSQl = Trim(strSQl) & "      , Track.TrackNo & TrackSubNo AS TrackNoSubNo"
            strSQl = Trim(strSQl) & "      , Track.TrackSubNo"
            ' & turns Null parts into empty text. A directory with a Null file name yields the
            ' directory alone, and two Null parts yield an empty string.
            strSQl = Trim(strSQl) & "      , MediaDirectory & MediaFileName AS MediaLocation"
            strSQl = Trim(strSQl) & "      , IIf(Len(Trim([MediaDirectory]))>0,True,False) AS Music"
            strSQl = Trim(strSQl) & "      , Track.FK_SongID AS SongID"
            strSQl = Trim(strSQl) & "      , Track.MultiTrackSequence"
            strSQl = Trim(strSQl) & "      , MediaType.ID AS MediaTypeID"
            strSQl = Trim(strSQl) & "      , MediaType.Name AS ImageKey"
            ' MediaType is the preserved side of an outer RIGHT JOIN. Every artist-album row is
            ' kept even when its media has no matching MediaType, and MediaTypeID and ImageKey are
            ' then Null.
            strSQl = Trim(strSQl) & " FROM MediaType "
            strSQl = Trim(strSQl) & "      RIGHT JOIN (((Media"
            strSQl = Trim(strSQl) & "                    RIGHT JOIN (Album"
            strSQl = Trim(strSQl) & "                                INNER JOIN (Artist"
            strSQl = Trim(strSQl) & "                                            INNER JOIN AlbumArtist ON Artist.ID = AlbumArtist.FK_ArtistID)"
            strSQl = Trim(strSQl) & "                                ON Album.ID = AlbumArtist.FK_AlbumID)"
            strSQl = Trim(strSQl) & "                    ON Media.ID = Album.FK_MediaID)"
            strSQl = Trim(strSQl) & "      LEFT JOIN Disc ON Album.ID = Disc.FK_AlbumID)"
            strSQl = Trim(strSQl) & "      LEFT JOIN Track ON Disc.ID = Track.FK_DiscID)"
            strSQl = Trim(strSQl) & " ON MediaType.ID = Media.FK_MediaTypeID"
            strSQl = Trim(strSQl) & " ORDER BY Artist.SortName"
            strSQl = Trim(strSQl) & "        , Artist.ID"
            ' Sorting by MediaType.Name right after the artist keys groups each artist's albums by
            ' media type before album name.
            strSQl = Trim(strSQl) & "        , MediaType.Name"
            strSQl = Trim(strSQl) & "        , Album.Name"
            strSQl = Trim(strSQl) & "        , Album.ID"
            strSQl = Trim(strSQl) & "        , Disc.Sequence"
            strSQl = Trim(strSQl) & "        , Track.Sequence"
            strSQl = Trim(strSQl) & "        , Track.MultiTrackSequence"

            CreateQuery(catQuataBexDatabase, strSQl, cstrQueryName)
        Catch excError As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a list of artist-song pairs reached through the tracks each artist is linked to. All
    ''' joins are INNER, so an artist appears only if at least one linked track points to an
    ''' existing Song.
    ''' </summary>
    Private Sub AddTreeviewArtistSongQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        Try
            Dim cstrQueryName As String = "Treeview_Artist_Song"

            'Delete query
            Try
                DeleteQuery(catQuataBexDatabase, cstrQueryName)
            Catch excError1 As Exception
                'do nothing
            End Try

            'Create Query
            strSQl = ""
            ' DISTINCT collapses several tracks of the same song by the same artist into one row.
            ' For example, three TrackArtist links for one artist on three recordings of one song
            ' give a single pair.
            strSQl = Trim(strSQl) & " SELECT DISTINCT "
            strSQl = Trim(strSQl) & "        Artist.SortName AS ArtistSortName"
            strSQl = Trim(strSQl) & "      , Artist.ID AS ArtistId"
            strSQl = Trim(strSQl) & "      , Song.Sortname AS SongSortName"
            strSQl = Trim(strSQl) & "      , Song.ID AS SongId"
            strSQl = Trim(strSQl) & " FROM ((Artist INNER JOIN TrackArtist ON Artist.ID = TrackArtist.FK_ArtistID) "
            strSQl = Trim(strSQl) & "       INNER JOIN Track ON TrackArtist.Fk_TrackID = Track.Id) "
            strSQl = Trim(strSQl) & "       INNER JOIN Song ON Track.FK_SongID = Song.ID"
            strSQl = Trim(strSQl) & " ORDER BY Artist.SortName"
            strSQl = Trim(strSQl) & "        , Artist.ID"
            strSQl = Trim(strSQl) & "        , Song.Sortname"
            strSQl = Trim(strSQl) & "        , Song.ID"

            CreateQuery(catQuataBexDatabase, strSQl, cstrQueryName)
        Catch excError As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the same artist-song pairs as the artist-song query, restricted by the WHERE clause
    ''' below.
    ''' </summary>
    Private Sub AddTreeviewArtistSongNoLyricsQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        Try
            Dim cstrQueryName As String = "Treeview_Artist_Song_NoLyrics"

            'Delete query
            Try
                DeleteQuery(catQuataBexDatabase, cstrQueryName)
            Catch excError1 As Exception
                'do nothing
            End Try

            'Create Query
            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT DISTINCT "
            strSQl = Trim(strSQl) & "        Artist.SortName AS ArtistSortName"
            strSQl = Trim(strSQl) & "      , Artist.ID AS ArtistId"
            strSQl = Trim(strSQl) & "      , Song.Sortname AS SongSortName"
            strSQl = Trim(strSQl) & "      , Song.ID AS SongId"
            strSQl = Trim(strSQl) & " FROM ((Artist INNER JOIN TrackArtist ON Artist.ID = TrackArtist.FK_ArtistID) "
            strSQl = Trim(strSQl) & "       INNER JOIN Track ON TrackArtist.Fk_TrackID = Track.Id) "
            strSQl = Trim(strSQl) & "       INNER JOIN Song ON Track.FK_SongID = Song.ID"
            ' The equality matches only an empty-string Lyrics value. A Null Lyrics compares as
            ' unknown, not true, so songs with Null lyrics are excluded from this list.
            strSQl = Trim(strSQl) & " WHERE Song.Lyrics=''"
            strSQl = Trim(strSQl) & " ORDER BY Artist.SortName"
            strSQl = Trim(strSQl) & "        , Artist.ID"
            strSQl = Trim(strSQl) & "        , Song.Sortname"
            strSQl = Trim(strSQl) & "        , Song.ID"

            CreateQuery(catQuataBexDatabase, strSQl, cstrQueryName)
        Catch excError As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub

#End Region 'Add Treeview Query Procedures
#End Region 'Procedures


End Module
