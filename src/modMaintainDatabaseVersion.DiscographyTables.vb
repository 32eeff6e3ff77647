' Rebuilds the catalogue's music tables in an ADOX Catalog: discs, discographies and their
' artists, groups, formats, genres, media, media types, music formats, and the iTunes-named album,
' role and track tables. Each Add sub follows the same steps. It drops any existing table of that
' name, sizes the shared TableFields array to its column count, fills it column by column through
' AddRowToTableFieldsArray, and hands it to CreateTable. Because every sub reuses the one
' TableFields array, the subs must run one after another, never interleaved. ItunesRole, MediaType
' and MusicFormat are then seeded with fixed rows through a recordset that is opened after the
' table exists and closed at the end.
Imports ADOX

Partial Module modMaintainDatabaseVersion
    'This module is to be used for code changes that requires the user's data to be CHANGED/ADDED/DELETED

    Private Sub AddDiscTable(ByVal catQuataBexDatabase As Catalog)
        'This sub adds the Disc table to the database file

        Try
            ' ReDim sets the upper bound to 4, which gives five slots for the five Disc columns
            ' below. ReDim without Preserve also discards whatever the previous sub left in
            ' TableFields. Adding a column here means raising this bound to match.
            ReDim TableFields(4)

            ' The same counter variable is handed to every AddRowToTableFieldsArray call in this
            ' sub, starting at 0 for the first column.
            Dim intTableFieldNo As Integer = 0
            Dim strTableName As String = "Disc"

            ' Dropping first makes the sub rerunnable, but an existing Disc table and all its rows
            ' are removed and rebuilt empty. When the table is absent, the exception from
            ' DeleteTable is swallowed so that creation still goes ahead.
            Try
                DeleteTable(catQuataBexDatabase, strTableName)
            Catch excep As Exception
                'table doesn't exist
                '-------------------
            End Try

            ' Columns land in the array in call order. ID gets the flags True, True, False, the
            ' pattern used by every ID-style key in this module, while Sequence below is the only
            ' Disc column whose last flag is True.
            AddRowToTableFieldsArray(intTableFieldNo, "ID", DataTypeEnum.adInteger, 4, True, True, False)
            AddRowToTableFieldsArray(intTableFieldNo, "Name", DataTypeEnum.adVarWChar, 100, False, False, False)
            AddRowToTableFieldsArray(intTableFieldNo, "Sequence", DataTypeEnum.adInteger, 4, False, False, True)
            AddRowToTableFieldsArray(intTableFieldNo, "FK_AlbumID", DataTypeEnum.adInteger, 4, False, False, False)
            ' Boolean columns are declared with size 2 throughout this module.
            AddRowToTableFieldsArray(intTableFieldNo, "BonusDisc", DataTypeEnum.adBoolean, 2, False, False, False)

            ' CreateTable reads the whole TableFields array, so it must follow the last
            ' AddRowToTableFieldsArray call.
            CreateTable(catQuataBexDatabase, TableFields, strTableName)

        Catch excep As Exception
            ' Failures here go to CreateDatabaseErrorProcessing without the exception. The
            ' ExportAlbumWork, ItunesAlbum, ItunesRole, ItunesTrack and MusicFormat subs pass the
            ' exception to ErrorProcess instead.
            CreateDatabaseErrorProcessing()
        End Try
    End Sub

    Private Sub AddExportAlbumWorkTable(ByVal catQuataBexDatabase As Catalog)
        'This sub adds the ExportAlbumWork table to the database file

        Try
            ' Upper bound 0 gives exactly one slot for the single AlbumID column.
            ReDim TableFields(0)

            Dim intTableFieldNo As Integer = 0
            Dim strTableName As String = "ExportAlbumWork"

            Try
                DeleteTable(catQuataBexDatabase, strTableName)
            Catch excep As Exception
                'table doesn't exist
                '-------------------
            End Try

            ' AlbumID is the only column and is flagged True, False, True, a combination no other
            ' column in this module uses.
            AddRowToTableFieldsArray(intTableFieldNo, "AlbumID", DataTypeEnum.adInteger, 4, True, False, True)

            CreateTable(catQuataBexDatabase, TableFields, strTableName)

        Catch excep As Exception
            ' Unlike Disc, this table reports failures through ErrorProcess with the caught
            ' exception.
            ErrorProcess(excep)
        End Try
    End Sub

    Private Sub AddDiscographyTable(ByVal catQuataBexDatabase As Catalog)
        'This sub adds the Discography table to the database file

        Try
            ' Upper bound 8 gives nine slots, matching the nine columns from ID to Compilation.
            ReDim TableFields(8)

            Dim intTableFieldNo As Integer = 0
            Dim strTableName As String = "Discography"

            Try
                DeleteTable(catQuataBexDatabase, strTableName)
            Catch excep As Exception
                'table doesn't exist
                '-------------------
            End Try

            AddRowToTableFieldsArray(intTableFieldNo, "ID", DataTypeEnum.adInteger, 4, True, True, False)
            AddRowToTableFieldsArray(intTableFieldNo, "Name", DataTypeEnum.adVarWChar, 100, False, False, False)
            AddRowToTableFieldsArray(intTableFieldNo, "FK_FormatID", DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(intTableFieldNo, "Fk_AlbumID", DataTypeEnum.adInteger, 4, False, False, False)
            ' ReleaseYear is text of at most 4 characters, so a year such as 1987 is stored as the
            ' string "1987". ItunesAlbum defines its ReleaseYear the same way.
            AddRowToTableFieldsArray(intTableFieldNo, "ReleaseYear", DataTypeEnum.adVarWChar, 4, False, False, False)
            AddRowToTableFieldsArray(intTableFieldNo, "Rating", DataTypeEnum.adInteger, 4, False, False, False)
            ' Notes is a long-text column. 536870910 is the size passed for both adLongVarWChar
            ' columns in this module, the other being MediaType.ImageLocation.
            AddRowToTableFieldsArray(intTableFieldNo, "Notes", DataTypeEnum.adLongVarWChar, 536870910, False, False, False)
            AddRowToTableFieldsArray(intTableFieldNo, "Live", DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(intTableFieldNo, "Compilation", DataTypeEnum.adBoolean, 2, False, False, False)

            CreateTable(catQuataBexDatabase, TableFields, strTableName)

        Catch excep As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub

    Private Sub AddDiscographyArtistTable(ByVal catQuataBexDatabase As Catalog)
        'This sub adds the DiscographyArtist table to the database file

        Try
            ' Upper bound 3 gives four slots for the four link columns.
            ReDim TableFields(3)

            Dim intTableFieldNo As Integer = 0
            Dim strTableName As String = "DiscographyArtist"

            Try
                DeleteTable(catQuataBexDatabase, strTableName)
            Catch excep As Exception
                'table doesn't exist
                '-------------------
            End Try

            ' DiscographyArtist has no ID column and no column flagged True, True. Each row holds
            ' three keys tying an artist and an artist role to a discography.
            AddRowToTableFieldsArray(intTableFieldNo, "FK_ArtistID", DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(intTableFieldNo, "FK_DiscographyID", DataTypeEnum.adInteger, 4, False, False, False)
            ' As in Disc, Sequence is the one column here whose last flag is True.
            AddRowToTableFieldsArray(intTableFieldNo, "Sequence", DataTypeEnum.adInteger, 4, False, False, True)
            AddRowToTableFieldsArray(intTableFieldNo, "FK_ArtistRoleID", DataTypeEnum.adInteger, 4, False, False, False)

            CreateTable(catQuataBexDatabase, TableFields, strTableName)

        Catch excep As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub

    Private Sub AddDiscographyGroup(ByVal catQuataBexDatabase As Catalog)
        'This sub adds the DiscographyGroup table to the database file

        Try
            ' Upper bound 1 gives two slots, for ID and Name.
            ReDim TableFields(1)

            Dim intTableFieldNo As Integer = 0
            Dim strTableName As String = "DiscographyGroup"

            Try
                DeleteTable(catQuataBexDatabase, strTableName)
            Catch excep As Exception
                'table doesn't exist
                '-------------------
            End Try

            AddRowToTableFieldsArray(intTableFieldNo, "ID", DataTypeEnum.adInteger, 4, True, True, False)
            ' Name is capped at 50 characters, half the 100 allowed for Disc and Discography
            ' names.
            AddRowToTableFieldsArray(intTableFieldNo, "Name", DataTypeEnum.adVarWChar, 50, False, False, False)
            CreateTable(catQuataBexDatabase, TableFields, strTableName)

        Catch excep As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub

    Private Sub AddFormatTable(ByVal catQuataBexDatabase As Catalog)
        'This sub adds the Format table to the database file

        Try
            ' Format has the same two-column shape as DiscographyGroup and Genre, so the bound is
            ' 1.
            ReDim TableFields(1)

            Dim intTableFieldNo As Integer = 0
            Dim strTableName As String = "Format"

            Try
                DeleteTable(catQuataBexDatabase, strTableName)
            Catch excep As Exception
                'table doesn't exist
                '-------------------
            End Try

            AddRowToTableFieldsArray(intTableFieldNo, "ID", DataTypeEnum.adInteger, 4, True, True, False)
            AddRowToTableFieldsArray(intTableFieldNo, "Name", DataTypeEnum.adVarWChar, 50, False, False, False)
            CreateTable(catQuataBexDatabase, TableFields, strTableName)

        Catch excep As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub

    Private Sub AddGenreTable(ByVal catQuataBexDatabase As Catalog)
        'This sub adds the Genre table to the database file

        Try
            ' Upper bound 1 again gives two slots for the key and Name.
            ReDim TableFields(1)

            Dim intTableFieldNo As Integer = 0
            Dim strTableName As String = "Genre"

            Try
                DeleteTable(catQuataBexDatabase, strTableName)
            Catch excep As Exception
                'table doesn't exist
                '-------------------
            End Try

            ' The key column is spelled Id here rather than ID, and is passed to
            ' AddRowToTableFieldsArray as written.
            AddRowToTableFieldsArray(intTableFieldNo, "Id", DataTypeEnum.adInteger, 4, True, True, False)
            AddRowToTableFieldsArray(intTableFieldNo, "Name", DataTypeEnum.adVarWChar, 50, False, False, False)
            CreateTable(catQuataBexDatabase, TableFields, strTableName)

        Catch excep As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub

    Private Sub AddItunesAlbumTable(ByVal catQuataBexDatabase As Catalog)
        'This sub adds the ItunesAlbum table to the database file

        Try
            ' Upper bound 6 gives seven slots for ID through EndTrackNo.
            ReDim TableFields(6)

            Dim intTableFieldNo As Integer = 0
            Dim strTableName As String = "ItunesAlbum"

            Try
                DeleteTable(catQuataBexDatabase, strTableName)
            Catch excep As Exception
                'table doesn't exist
                '-------------------
            End Try

            AddRowToTableFieldsArray(intTableFieldNo, "ID", DataTypeEnum.adInteger, 4, True, True, False)
            ' In this table Name, not a Sequence column, carries the True last flag.
            AddRowToTableFieldsArray(intTableFieldNo, "Name", DataTypeEnum.adVarWChar, 100, False, False, True)
            AddRowToTableFieldsArray(intTableFieldNo, "ArtistName", DataTypeEnum.adVarWChar, 255, False, False, False)
            AddRowToTableFieldsArray(intTableFieldNo, "ReleaseYear", DataTypeEnum.adVarWChar, 4, False, False, False)
            AddRowToTableFieldsArray(intTableFieldNo, "Genre", DataTypeEnum.adVarWChar, 50, False, False, False)
            ' StartTrackNo and EndTrackNo are integers, whereas ItunesTrack keeps its TrackNo as
            ' 50-character text.
            AddRowToTableFieldsArray(intTableFieldNo, "StartTrackNo", DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(intTableFieldNo, "EndTrackNo", DataTypeEnum.adInteger, 4, False, False, False)

            CreateTable(catQuataBexDatabase, TableFields, strTableName)

        Catch excep As Exception
            ' Errors here go to ErrorProcess with the exception rather than to
            ' CreateDatabaseErrorProcessing.
            ErrorProcess(excep)
        End Try
    End Sub

    Private Sub AddItunesRoleTable(ByVal catQuataBexDatabase As Catalog)
        'This sub adds the ItunesRole table to the database file

        Try
            ' Upper bound 1 gives two slots, for ID and Name.
            ReDim TableFields(1)

            Dim intTableFieldNo As Integer = 0
            Dim strTableName As String = "ItunesRole"

            Try
                DeleteTable(catQuataBexDatabase, strTableName)
            Catch excep As Exception
                'table doesn't exist
                '-------------------
            End Try

            AddRowToTableFieldsArray(intTableFieldNo, "ID", DataTypeEnum.adInteger, 4, True, True, False)
            ' Name allows 255 characters, and its last flag is True as in the other iTunes tables.
            AddRowToTableFieldsArray(intTableFieldNo, "Name", DataTypeEnum.adVarWChar, 255, False, False, True)
            CreateTable(catQuataBexDatabase, TableFields, strTableName)

            ' The recordset can only be opened once CreateTable has made the table. It is opened
            ' before the AddItunesRoleRecord calls and closed after them, so every seed row falls
            ' between the two.
            SelectAllRecords(rsItunesRole, strTableName)

            ' Twenty-four Name values are seeded in this order. Leading spaces are part of each
            ' stored value, so " And" and "And" would be different entries, and " Vs." and " Vs"
            ' are kept as two separate rows.
            AddItunesRoleRecord(",")
            AddItunesRoleRecord(";")
            AddItunesRoleRecord("+")
            AddItunesRoleRecord("/")
            AddItunesRoleRecord(" &")
            AddItunesRoleRecord(" And")
            AddItunesRoleRecord(" Feat.")
            AddItunesRoleRecord(" With")
            AddItunesRoleRecord(" Featuring")
            AddItunesRoleRecord(" Vs.")
            AddItunesRoleRecord(" Vs")
            AddItunesRoleRecord(":")
            ' Multi-word values such as this one are stored whole, and the longest, "Additional
            ' Engineering & Mix By", is 31 characters, well under the 255 limit.
            AddItunesRoleRecord("Additional Lyrics by")
            AddItunesRoleRecord(" -")
            AddItunesRoleRecord(" Arr.")
            AddItunesRoleRecord("[Dialogue]")
            AddItunesRoleRecord("Additional Music & Lyrics")
            AddItunesRoleRecord(" arr")
            AddItunesRoleRecord("Music by")
            AddItunesRoleRecord("Lyrics by")
            AddItunesRoleRecord("add'l lyrics by")
            AddItunesRoleRecord("Arranged by")
            AddItunesRoleRecord("Written & Produced By")
            AddItunesRoleRecord("Additional Engineering & Mix By")

            ' This runs only if all 24 calls above succeed, because any exception jumps straight
            ' to the Catch block.
            CloseRecordSet(rsItunesRole)

        Catch excep As Exception
            ErrorProcess(excep)
        End Try
    End Sub

    Private Sub AddItunesTrackTable(ByVal catQuataBexDatabase As Catalog)
        'This sub adds the ItunesTrack table to the database file

        Try
            ' Upper bound 11 gives twelve slots for TrackID through Year.
            ReDim TableFields(11)

            Dim intTableFieldNo As Integer = 0
            Dim strTableName As String = "ItunesTrack"

            Try
                DeleteTable(catQuataBexDatabase, strTableName)
            Catch excep As Exception
                'table doesn't exist
                '-------------------
            End Try

            ' The key is named TrackID rather than ID but carries the same True, True, False flags
            ' as ID keys elsewhere.
            AddRowToTableFieldsArray(intTableFieldNo, "TrackID", DataTypeEnum.adInteger, 4, True, True, False)
            AddRowToTableFieldsArray(intTableFieldNo, "Name", DataTypeEnum.adVarWChar, 255, False, False, True)
            AddRowToTableFieldsArray(intTableFieldNo, "SongName", DataTypeEnum.adVarWChar, 255, False, False, False)
            AddRowToTableFieldsArray(intTableFieldNo, "Artist", DataTypeEnum.adVarWChar, 255, False, False, False)
            AddRowToTableFieldsArray(intTableFieldNo, "Composer", DataTypeEnum.adVarWChar, 255, False, False, False)
            AddRowToTableFieldsArray(intTableFieldNo, "Album", DataTypeEnum.adVarWChar, 100, False, False, False)
            AddRowToTableFieldsArray(intTableFieldNo, "Genre", DataTypeEnum.adVarWChar, 255, False, False, False)
            ' Length, TotalTime, DiscNo, TrackNo and Year are all stored as text of up to 50
            ' characters, so code that compares or sums them must convert the values first.
            AddRowToTableFieldsArray(intTableFieldNo, "Length", DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(intTableFieldNo, "TotalTime", DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(intTableFieldNo, "DiscNo", DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(intTableFieldNo, "TrackNo", DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(intTableFieldNo, "Year", DataTypeEnum.adVarWChar, 50, False, False, False)

            CreateTable(catQuataBexDatabase, TableFields, strTableName)

        Catch excep As Exception
            ErrorProcess(excep)
        End Try
    End Sub

    Private Sub AddMediaTable(ByVal catQuataBexDatabase As Catalog)
        'This sub adds the Media table to the database file

        Try
            ' Upper bound 4 gives five slots for ID through Alpha.
            ReDim TableFields(4)

            Dim intTableFieldNo As Integer = 0
            Dim strTableName As String = "Media"

            Try
                DeleteTable(catQuataBexDatabase, strTableName)
            Catch excep As Exception
                'table doesn't exist
                '-------------------
            End Try

            AddRowToTableFieldsArray(intTableFieldNo, "ID", DataTypeEnum.adInteger, 4, True, True, False)
            AddRowToTableFieldsArray(intTableFieldNo, "Name", DataTypeEnum.adVarWChar, 50, False, False, False)
            ' ImageKey holds at most 15 characters.
            AddRowToTableFieldsArray(intTableFieldNo, "ImageKey", DataTypeEnum.adVarWChar, 15, False, False, False)
            AddRowToTableFieldsArray(intTableFieldNo, "Side", DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(intTableFieldNo, "Alpha", DataTypeEnum.adBoolean, 2, False, False, False)

            CreateTable(catQuataBexDatabase, TableFields, strTableName)

        Catch excep As Exception
            ' Media failures go to CreateDatabaseErrorProcessing, like Disc and Discography.
            CreateDatabaseErrorProcessing()
        End Try
    End Sub

    Private Sub AddMediaTypeTable(ByVal catQuataBexDatabase As Catalog)
        'This sub adds the MediaType table to the database file

        Try
            ' Upper bound 3 gives four slots for ID through DataGridRowHighlightColour.
            ReDim TableFields(3)

            Dim intTableFieldNo As Integer = 0
            Dim strTableName As String = "MediaType"

            Try
                DeleteTable(catQuataBexDatabase, strTableName)
            Catch excep As Exception
                'table doesn't exist
                '-------------------
            End Try

            AddRowToTableFieldsArray(intTableFieldNo, "ID", DataTypeEnum.adInteger, 4, True, True, False)
            AddRowToTableFieldsArray(intTableFieldNo, "Name", DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(intTableFieldNo, "ImageLocation", DataTypeEnum.adLongVarWChar, 536870910, False, False, False)
            ' The colour is text capped at 15 characters. A seed value such as "204,255,204" is 11
            ' characters, so three numbers of up to three digits plus two commas always fit.
            AddRowToTableFieldsArray(intTableFieldNo, "DataGridRowHighlightColour", DataTypeEnum.adVarWChar, 15, False, False, False)
            CreateTable(catQuataBexDatabase, TableFields, strTableName)

            ' The recordset is opened on the freshly created table before the seed rows are added
            ' and closed once they are in.
            SelectAllRecords(rsMediaType, strTableName)

            ' Four rows are seeded in this order, each with an empty second argument and a
            ' comma-separated triple of numbers as the third.
            AddMediaTypeRecord("CD", "", "204,255,204")
            AddMediaTypeRecord("CD-R", "", "204,255,255")
            AddMediaTypeRecord("Vinyl", "", "255,255,153")
            AddMediaTypeRecord("Cassette Tape", "", "255,204,153")

            CloseRecordSet(rsMediaType)

        Catch excep As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub

    Private Sub AddMusicFormatTable(ByVal catQuataBexDatabase As Catalog)
        'This sub adds the MusicFormat table to the database file

        Try
            ' Upper bound 3 gives four slots for ID through CanRip.
            ReDim TableFields(3)

            Dim intTableFieldNo As Integer = 0
            Dim strTableName As String = "MusicFormat"

            Try
                DeleteTable(catQuataBexDatabase, strTableName)
            Catch excep As Exception
                'table doesn't exist
                '-------------------
            End Try

            AddRowToTableFieldsArray(intTableFieldNo, "ID", DataTypeEnum.adInteger, 4, True, True, False)
            AddRowToTableFieldsArray(intTableFieldNo, "Name", DataTypeEnum.adVarWChar, 50, False, False, True)
            ' FileExtension allows 5 characters including the leading dot, so ".mp3" uses 4 of
            ' them.
            AddRowToTableFieldsArray(intTableFieldNo, "FileExtension", DataTypeEnum.adVarWChar, 5, False, False, False)
            AddRowToTableFieldsArray(intTableFieldNo, "CanRip", DataTypeEnum.adBoolean, 2, False, False, False)

            CreateTable(catQuataBexDatabase, TableFields, strTableName)

            SelectAllRecords(rsMusicFormat, strTableName)

            ' Three formats are seeded in this order, with True as the last argument for MP3 and
            ' WAV and False for WMA.
            AddMusicFormatRecord("MP3", ".mp3", True)
            AddMusicFormatRecord("WAV", ".wav", True)
            AddMusicFormatRecord("WMA", ".wma", False)

            CloseRecordSet(rsMusicFormat)

        Catch excep As Exception
            ' Any failure while creating or seeding MusicFormat is passed to ErrorProcess, which
            ' also skips the CloseRecordSet call above.
            ErrorProcess(excep)
        End Try
    End Sub

End Module
