' Builds saved queries in the database behind an ADOX catalog, one method per query, each
' following the same steps: drop any query of that name, assemble the SQL text in the module's
' shared strSQl variable, then hand it to CreateQuery. All but the last select rows from a lookup
' table whose IDs are referenced, directly or through artists, tracks, songs or media, by the
' albums listed in ExportAlbumWork, so the rows to export follow from that table. The last builds
' a count of all albums per media type. Because strSQl is shared module state, the steps inside
' one method must run in order without another builder writing to it in between. A failure in any
' step other than the delete goes to CreateDatabaseErrorProcessing.
Partial Module modMaintainDatabaseVersion

    Private Sub AddExportArtistRoleQuery(ByVal catQuataBexDatabase As ADOX.Catalog)

        Try

            Dim strQuery As String


            ' The query name serves as both the object dropped and the object recreated, so
            ' rerunning this method replaces the query rather than adding a second one.
            strQuery = "Export_ArtistRole"

            Try
                ' Errors from the delete are swallowed in their own Try, so a failure here still
                ' lets the query be created; only later steps reach the outer handler.
                DeleteQuery(catQuataBexDatabase, strQuery)
            Catch excep As Exception
                'Ignore
            End Try


            ' Each fragment starts with a space and the text built so far is trimmed before
            ' appending, so tokens stay separated. For example, "" becomes " SELECT DISTINCT *",
            ' then Trim gives "SELECT DISTINCT *" plus " FROM ArtistRole", giving "SELECT DISTINCT
            ' * FROM ArtistRole".
            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT DISTINCT *"
            strSQl = Trim(strSQl) & " FROM ArtistRole"
            ' First source: roles attached to artists at album level (AlbumArtist) on any exported
            ' album.
            strSQl = Trim(strSQl) & " WHERE ID IN "
            strSQl = Trim(strSQl) & "  (SELECT AlbumArtist.FK_ArtistRoleID"
            strSQl = Trim(strSQl) & "   FROM (ExportAlbumWork INNER JOIN Album ON ExportAlbumWork.AlbumID = Album.ID)"
            strSQl = Trim(strSQl) & "   INNER JOIN AlbumArtist ON Album.ID = AlbumArtist.FK_AlbumID)"
            ' Second source: roles attached to artists on individual tracks of those albums.
            ' OR-ing the two IN tests yields the union, and IN matches each row once no matter how
            ' many links reference the same role.
            strSQl = Trim(strSQl) & " OR ID  IN "
            strSQl = Trim(strSQl) & "  (SELECT TrackArtist.FK_ArtistRoleID"
            strSQl = Trim(strSQl) & "   FROM ((ExportAlbumWork INNER JOIN Album ON ExportAlbumWork.AlbumID = Album.ID)"
            strSQl = Trim(strSQl) & "   INNER JOIN Track ON Album.ID = Track.FK_AlbumID)"
            strSQl = Trim(strSQl) & "   INNER JOIN TrackArtist ON Track.Id = TrackArtist.Fk_TrackID)"

            ' The SQL must be complete before this call; CreateQuery receives the text as it
            ' stands in strSQl at this moment.
            CreateQuery(catQuataBexDatabase, strSQl, strQuery)


            Exit Sub

        Catch excep As Exception

            ' Also catches failures from CreateQuery, so a broken SQL string ends up here rather
            ' than propagating to the caller.
            CreateDatabaseErrorProcessing()

        End Try

    End Sub

    Private Sub AddExportArtistTypeQuery(ByVal catQuataBexDatabase As ADOX.Catalog)

        Try

            Dim strQuery As String


            ' Artist types are reached one step further than roles: through the Artist row behind
            ' each album-level or track-level artist link.
            strQuery = "Export_ArtistType"

            Try
                DeleteQuery(catQuataBexDatabase, strQuery)
            Catch excep As Exception
                'Ignore
            End Try


            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT DISTINCT *"
            strSQl = Trim(strSQl) & " FROM ArtistType"
            ' The outer parentheses opened here close only at the end of the second subquery, so
            ' both IN tests sit inside one grouped condition.
            strSQl = Trim(strSQl) & " WHERE (((ArtistType.ID) In"
            strSQl = Trim(strSQl) & " (SELECT Artist.FK_TypeID"
            strSQl = Trim(strSQl) & " FROM ((ExportAlbumWork INNER JOIN Album ON ExportAlbumWork.AlbumID = Album.ID)"
            strSQl = Trim(strSQl) & " INNER JOIN AlbumArtist ON Album.ID = AlbumArtist.FK_AlbumID)"
            strSQl = Trim(strSQl) & " INNER JOIN Artist ON AlbumArtist.FK_ArtistID = Artist.ID)"
            ' Track-level branch: it adds the types of artists credited only on tracks, who would
            ' be missed by the album-level branch alone.
            strSQl = Trim(strSQl) & " Or (ArtistType.ID) In"
            strSQl = Trim(strSQl) & " (SELECT Artist.FK_TypeID"
            strSQl = Trim(strSQl) & " FROM (((ExportAlbumWork INNER JOIN Album ON ExportAlbumWork.AlbumID = Album.ID)"
            strSQl = Trim(strSQl) & "  INNER JOIN Track ON Album.ID = Track.FK_AlbumID)"
            strSQl = Trim(strSQl) & "  INNER JOIN TrackArtist ON Track.Id = TrackArtist.Fk_TrackID)"
            strSQl = Trim(strSQl) & "  INNER JOIN Artist ON TrackArtist.FK_ArtistID = Artist.ID)))"

            CreateQuery(catQuataBexDatabase, strSQl, strQuery)


            Exit Sub

        Catch excep As Exception

            CreateDatabaseErrorProcessing()

        End Try

    End Sub

    Private Sub AddExportComposerQuery(ByVal catQuataBexDatabase As ADOX.Catalog)

        Try

            Dim strQuery As String


            ' Composers are linked in two ways: through the song a track plays
            ' (SongComposer.FK_SongID) or straight to the track (SongComposer.FK_TrackID). This
            ' query takes both.
            strQuery = "Export_Composer"

            Try
                DeleteQuery(catQuataBexDatabase, strQuery)
            Catch excep As Exception
                'Ignore
            End Try


            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT DISTINCT *"
            strSQl = Trim(strSQl) & " FROM Composer"
            ' Song branch: Album to Track to Song to SongComposer. A track whose FK_SongID matches
            ' no Song drops out of this branch under the inner join.
            strSQl = Trim(strSQl) & " WHERE (((Composer.ID) In"
            strSQl = Trim(strSQl) & " (SELECT SongComposer.FK_ComposerID"
            strSQl = Trim(strSQl) & "  FROM (((ExportAlbumWork INNER JOIN Album ON ExportAlbumWork.AlbumID = Album.ID) "
            strSQl = Trim(strSQl) & "   INNER JOIN Track ON Album.ID = Track.FK_AlbumID)"
            strSQl = Trim(strSQl) & "   INNER JOIN Song ON Track.FK_SongID = Song.ID)"
            strSQl = Trim(strSQl) & "   INNER JOIN SongComposer ON Song.ID = SongComposer.FK_SongID)"
            ' Track branch: skips Song and joins SongComposer on its track key, covering composers
            ' recorded against a specific track.
            strSQl = Trim(strSQl) & " Or Composer.ID In"
            strSQl = Trim(strSQl) & "  (SELECT SongComposer.FK_ComposerID"
            strSQl = Trim(strSQl) & "   FROM ((ExportAlbumWork INNER JOIN Album ON ExportAlbumWork.AlbumID = Album.ID)"
            strSQl = Trim(strSQl) & "    INNER JOIN Track ON Album.ID = Track.FK_AlbumID)"
            strSQl = Trim(strSQl) & "    INNER JOIN SongComposer ON Track.ID = SongComposer.FK_TrackID)))"

            CreateQuery(catQuataBexDatabase, strSQl, strQuery)


            Exit Sub

        Catch excep As Exception

            CreateDatabaseErrorProcessing()

        End Try

    End Sub

    Private Sub AddExportComposerRoleQuery(ByVal catQuataBexDatabase As ADOX.Catalog)

        Try

            Dim strQuery As String


            ' Uses the same two paths as Export_Composer, but returns the role column of each
            ' SongComposer link instead of the composer.
            strQuery = "Export_ComposerRole"

            Try
                DeleteQuery(catQuataBexDatabase, strQuery)
            Catch excep As Exception
                'Ignore
            End Try


            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT DISTINCT *"
            strSQl = Trim(strSQl) & " FROM ComposerRole"
            ' Unlike the composer query, this condition has no surrounding parentheses. With only
            ' two OR-ed IN tests, the result is the same.
            strSQl = Trim(strSQl) & " WHERE ComposerRole.ID In"
            strSQl = Trim(strSQl) & "  (SELECT SongComposer.FK_ComposerRoleID"
            strSQl = Trim(strSQl) & "   FROM (((ExportAlbumWork INNER JOIN Album ON ExportAlbumWork.AlbumID = Album.ID)"
            strSQl = Trim(strSQl) & "    INNER JOIN Track ON Album.ID = Track.FK_AlbumID)"
            strSQl = Trim(strSQl) & "    INNER JOIN Song ON Track.FK_SongID = Song.ID)"
            strSQl = Trim(strSQl) & "    INNER JOIN SongComposer ON Song.ID = SongComposer.FK_SongID)"
            strSQl = Trim(strSQl) & "  Or ComposerRole.ID In "
            strSQl = Trim(strSQl) & "  (SELECT SongComposer.FK_ComposerRoleID"
            strSQl = Trim(strSQl) & "   FROM ((ExportAlbumWork INNER JOIN Album ON ExportAlbumWork.AlbumID = Album.ID)"
            strSQl = Trim(strSQl) & "   INNER JOIN Track ON Album.ID = Track.FK_AlbumID)"
            strSQl = Trim(strSQl) & "   INNER JOIN SongComposer ON Track.ID = SongComposer.FK_TrackID)"

            CreateQuery(catQuataBexDatabase, strSQl, strQuery)


            Exit Sub

        Catch excep As Exception

            CreateDatabaseErrorProcessing()

        End Try

    End Sub

    Private Sub AddExportCountryQuery(ByVal catQuataBexDatabase As ADOX.Catalog)

        Try

            Dim strQuery As String


            ' Countries come from three places: album-level artists, the album itself, and
            ' track-level artists. A country used by any one of them is included.
            strQuery = "Export_Country"

            Try
                DeleteQuery(catQuataBexDatabase, strQuery)
            Catch excep As Exception
                'Ignore
            End Try


            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT DISTINCT *"
            strSQl = Trim(strSQl) & " FROM Country"
            ' Country of each artist credited on an exported album.
            strSQl = Trim(strSQl) & " WHERE ID In"
            strSQl = Trim(strSQl) & "  (SELECT Artist.Fk_CountryID"
            strSQl = Trim(strSQl) & "   FROM ((ExportAlbumWork INNER JOIN Album ON ExportAlbumWork.AlbumID = Album.ID)"
            strSQl = Trim(strSQl) & "    INNER JOIN AlbumArtist ON Album.ID = AlbumArtist.FK_AlbumID)"
            strSQl = Trim(strSQl) & "    INNER JOIN Artist ON AlbumArtist.FK_ArtistID = Artist.ID)"
            ' Country stored directly on the album. An album with a null FK_CountryID contributes
            ' nothing, because IN never matches a null.
            strSQl = Trim(strSQl) & "  Or ID In"
            strSQl = Trim(strSQl) & "  (SELECT Album.FK_CountryID"
            strSQl = Trim(strSQl) & "   FROM ExportAlbumWork INNER JOIN Album ON ExportAlbumWork.AlbumID = Album.ID)"
            ' Country of artists credited only on tracks of exported albums.
            strSQl = Trim(strSQl) & "  Or ID IN"
            strSQl = Trim(strSQl) & "  (SELECT Artist.Fk_CountryID"
            strSQl = Trim(strSQl) & "   FROM (((ExportAlbumWork INNER JOIN Album ON ExportAlbumWork.AlbumID = Album.ID)"
            strSQl = Trim(strSQl) & "    INNER JOIN Track ON Album.ID = Track.FK_AlbumID)"
            strSQl = Trim(strSQl) & "    INNER JOIN TrackArtist ON Track.Id = TrackArtist.Fk_TrackID)"
            strSQl = Trim(strSQl) & "    INNER JOIN Artist ON TrackArtist.FK_ArtistID = Artist.ID)"

            CreateQuery(catQuataBexDatabase, strSQl, strQuery)


            Exit Sub

        Catch excep As Exception

            CreateDatabaseErrorProcessing()

        End Try

    End Sub

    Private Sub AddExportGenreQuery(ByVal catQuataBexDatabase As ADOX.Catalog)

        Try

            Dim strQuery As String


            ' Genre, media, merchant, packaging and record label are all read from a single
            ' foreign key on Album. These queries need only the ExportAlbumWork-to-Album join.
            strQuery = "Export_Genre"

            Try
                DeleteQuery(catQuataBexDatabase, strQuery)
            Catch excep As Exception
                'Ignore
            End Try


            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT DISTINCT *"
            strSQl = Trim(strSQl) & " FROM Genre"
            ' If ExportAlbumWork is empty, the subquery returns no rows and this query selects no
            ' genres. The same holds for every other export query here.
            strSQl = Trim(strSQl) & " WHERE ID In"
            strSQl = Trim(strSQl) & "  (SELECT Album.FK_GenreID"
            strSQl = Trim(strSQl) & "   FROM ExportAlbumWork INNER JOIN Album ON ExportAlbumWork.AlbumID = Album.ID)"

            CreateQuery(catQuataBexDatabase, strSQl, strQuery)


            Exit Sub

        Catch excep As Exception

            CreateDatabaseErrorProcessing()

        End Try

    End Sub

    Private Sub AddExportMediaQuery(ByVal catQuataBexDatabase As ADOX.Catalog)

        Try

            Dim strQuery As String


            ' Only media that exported albums point to are selected. MediaType rows for these
            ' media come from the separate Export_MediaType query.
            strQuery = "Export_Media"

            Try
                DeleteQuery(catQuataBexDatabase, strQuery)
            Catch excep As Exception
                'Ignore
            End Try


            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT DISTINCT *"
            strSQl = Trim(strSQl) & " FROM Media"
            ' The doubled leading space is harmless: Trim and the single separating space give the
            ' same SQL as the other builders.
            strSQl = Trim(strSQl) & "  WHERE ID In"
            strSQl = Trim(strSQl) & "  (SELECT Album.FK_MediaID"
            strSQl = Trim(strSQl) & "   FROM ExportAlbumWork INNER JOIN Album ON ExportAlbumWork.AlbumID = Album.ID)"

            CreateQuery(catQuataBexDatabase, strSQl, strQuery)


            Exit Sub

        Catch excep As Exception

            CreateDatabaseErrorProcessing()

        End Try

    End Sub

    Private Sub AddExportMediaTypeQuery(ByVal catQuataBexDatabase As ADOX.Catalog)

        Try

            Dim strQuery As String


            ' Media types are reached through Album.FK_MediaID and then Media.FK_MediaTypeID. An
            ' album without a matching Media row adds no type.
            strQuery = "Export_MediaType"

            Try
                DeleteQuery(catQuataBexDatabase, strQuery)
            Catch excep As Exception
                'Ignore
            End Try


            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT DISTINCT *"
            strSQl = Trim(strSQl) & " FROM MediaType"
            strSQl = Trim(strSQl) & " WHERE ID In"
            ' The inner join on Media means only media types actually in use by exported albums
            ' are returned, not every type in the table.
            strSQl = Trim(strSQl) & "  (SELECT Media.FK_MediaTypeID"
            strSQl = Trim(strSQl) & "   FROM (ExportAlbumWork INNER JOIN Album ON ExportAlbumWork.AlbumID = Album.ID)"
            strSQl = Trim(strSQl) & "   INNER JOIN Media ON Album.FK_MediaID = Media.ID)"

            CreateQuery(catQuataBexDatabase, strSQl, strQuery)


            Exit Sub

        Catch excep As Exception

            CreateDatabaseErrorProcessing()

        End Try

    End Sub

    Private Sub AddExportMerchantQuery(ByVal catQuataBexDatabase As ADOX.Catalog)

        Try

            Dim strQuery As String


            ' Merchants referenced by exported albums.
            strQuery = "Export_Merchant"

            Try
                DeleteQuery(catQuataBexDatabase, strQuery)
            Catch excep As Exception
                'Ignore
            End Try


            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT DISTINCT *"
            strSQl = Trim(strSQl) & " FROM Merchant"
            ' Several exported albums with the same merchant still produce that merchant once,
            ' because the filter is an IN test rather than a join.
            strSQl = Trim(strSQl) & " WHERE ID In"
            strSQl = Trim(strSQl) & "  (SELECT Album.FK_MerchantID"
            strSQl = Trim(strSQl) & "   FROM ExportAlbumWork INNER JOIN Album ON ExportAlbumWork.AlbumID = Album.ID)"

            CreateQuery(catQuataBexDatabase, strSQl, strQuery)


            Exit Sub

        Catch excep As Exception

            CreateDatabaseErrorProcessing()

        End Try

    End Sub

    Private Sub AddExportPackagingQuery(ByVal catQuataBexDatabase As ADOX.Catalog)

        Try

            Dim strQuery As String


            ' Packaging rows referenced by exported albums, selected the same way as genre and
            ' merchant.
            strQuery = "Export_Packaging"

            Try
                DeleteQuery(catQuataBexDatabase, strQuery)
            Catch excep As Exception
                'Ignore
            End Try


            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT DISTINCT *"
            strSQl = Trim(strSQl) & " FROM Packaging"
            strSQl = Trim(strSQl) & " WHERE ID In"
            ' Album.FK_PackagingID feeds the IN list. Albums without a packaging value add
            ' nothing, since a null never matches.
            strSQl = Trim(strSQl) & " (SELECT Album.FK_PackagingID"
            strSQl = Trim(strSQl) & "   FROM ExportAlbumWork INNER JOIN Album ON ExportAlbumWork.AlbumID = Album.ID)"

            CreateQuery(catQuataBexDatabase, strSQl, strQuery)


            Exit Sub

        Catch excep As Exception

            CreateDatabaseErrorProcessing()

        End Try

    End Sub

    Private Sub AddExportRecordLabelQuery(ByVal catQuataBexDatabase As ADOX.Catalog)

        Try

            Dim strQuery As String


            ' Record labels referenced by exported albums.
            strQuery = "Export_RecordLabel"

            Try
                DeleteQuery(catQuataBexDatabase, strQuery)
            Catch excep As Exception
                'Ignore
            End Try


            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT DISTINCT *"
            strSQl = Trim(strSQl) & " FROM RecordLabel"
            strSQl = Trim(strSQl) & " WHERE ID In"
            ' Only the label key on Album is used. Labels linked any other way would not be
            ' exported by this query.
            strSQl = Trim(strSQl) & "  (SELECT Album.FK_RecordLabelID"
            strSQl = Trim(strSQl) & "   FROM ExportAlbumWork INNER JOIN Album ON ExportAlbumWork.AlbumID = Album.ID)"

            CreateQuery(catQuataBexDatabase, strSQl, strQuery)


            Exit Sub

        Catch excep As Exception

            CreateDatabaseErrorProcessing()

        End Try

    End Sub

    Private Sub AddExportSongQuery(ByVal catQuataBexDatabase As ADOX.Catalog)

        Try

            Dim strQuery As String


            ' Songs are selected through the tracks of exported albums, so a song counts if at
            ' least one of those tracks plays it.
            strQuery = "Export_Song"

            Try
                DeleteQuery(catQuataBexDatabase, strQuery)
            Catch excep As Exception
                'Ignore
            End Try


            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT DISTINCT *"
            strSQl = Trim(strSQl) & " FROM Song"
            ' Track.FK_SongID supplies the IDs. A song played on several exported tracks still
            ' appears once.
            strSQl = Trim(strSQl) & " WHERE ID In"
            strSQl = Trim(strSQl) & "  (SELECT Track.FK_SongID"
            strSQl = Trim(strSQl) & "   FROM (ExportAlbumWork INNER JOIN Album ON ExportAlbumWork.AlbumID = Album.ID)"
            strSQl = Trim(strSQl) & "  INNER JOIN Track ON Album.ID = Track.FK_AlbumID)"

            CreateQuery(catQuataBexDatabase, strSQl, strQuery)


            Exit Sub

        Catch excep As Exception

            CreateDatabaseErrorProcessing()

        End Try

    End Sub

    Private Sub AddMediaTypeAlbumSummaryQuery(ByVal catQuataBexDatabase As ADOX.Catalog)


        Try

            Dim strQuery As String

            ' Unlike the export queries, this one does not depend on ExportAlbumWork; it
            ' summarises every album in the table.
            strQuery = "MediaTypeAlbumSummary"


            Try
                DeleteQuery(catQuataBexDatabase, strQuery)
            Catch excep As Exception
                'Ignore
            End Try

            strSQl = ""
            ' Count(*) counts album rows per group, so Total is the number of albums of each media
            ' type.
            strSQl = Trim(strSQl) & " SELECT MediaType.Name"
            strSQl = Trim(strSQl) & "      , Count(*) AS Total"
            ' LEFT JOINs keep albums with no media or no media type. Those albums fall into a
            ' group whose Name is null instead of being dropped from the totals.
            strSQl = Trim(strSQl) & " FROM (Album LEFT JOIN Media ON Album.FK_MediaID = Media.ID)"
            strSQl = Trim(strSQl) & "  LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID"
            ' Grouping is by name, not ID, so two MediaType rows sharing a name are counted as one
            ' group.
            strSQl = Trim(strSQl) & " GROUP BY MediaType.Name"
            ' Largest totals come first; equal totals are ordered by name. For example, CD with 3
            ' and Vinyl with 3 list CD before Vinyl, both ahead of any type with 1.
            strSQl = Trim(strSQl) & " ORDER BY Count(*) DESC"
            strSQl = Trim(strSQl) & "        , MediaType.Name"

            CreateQuery(catQuataBexDatabase, strSQl, strQuery)

        Catch excep As Exception

            ' This method has no Exit Sub before the Catch. It simply falls through to End Sub
            ' after CreateQuery, with the same effect.
            CreateDatabaseErrorProcessing()

        End Try

    End Sub

End Module
