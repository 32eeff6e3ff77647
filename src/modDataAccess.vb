''' <summary>
''' Holds the catalogue's single ADO connection mCN and a set of module-wide recordsets, and
''' supplies the routines that open, fill, query, close and switch the .mdb catalogue file. At
''' startup OpenDatabase opens the connection and populateRS loads whole tables into the public
''' recordsets through SelectAllRecords, which writes the shared strSQl string and then calls OpenRs
''' to run it. The screen queries follow the same order: they set strSQl, call OpenRs, and hand the
''' result to a Format...OnRecordset routine. That routine merges consecutive rows sharing an ID
''' into one row whose artist or composer columns hold the combined names, writing into an
''' unconnected copy built by CreateRecordset and AddRowToRecordset. CreateDatabase and LoadDatabase
''' close every recordset and the connection before switching files. The open, load and close
''' routines send errors to UpdateDatabaseErrorProcessing while blnDatabaseUpdateProcess is set, and
''' to ErrorProcess otherwise.
''' </summary>
Module modDataAccess
    ''' <summary>
    ''' Scratch recordset used only inside OpenRs while a query is opened. It is released after each
    ''' successful open, so it holds no result between calls.
    ''' </summary>
    Private rs As ADODB.Recordset = New ADODB.Recordset
    ''' <summary>
    ''' Public recordsets shared with the rest of the program. Most are filled once by populateRS
    ''' from the table of the same name, and CloseAllRecordSet swaps them for fresh empty objects.
    ''' </summary>
    Public rsAlbum As ADODB.Recordset = New ADODB.Recordset
    Public rsAlbumArtist As ADODB.Recordset = New ADODB.Recordset
    Public rsArtist As ADODB.Recordset = New ADODB.Recordset
    Public rsArtistRole As ADODB.Recordset = New ADODB.Recordset
    Public rsArtistType As ADODB.Recordset = New ADODB.Recordset
    Public rsColourScheme As ADODB.Recordset = New ADODB.Recordset
    Public rsComposer As ADODB.Recordset = New ADODB.Recordset
    Public rsComposerRole As ADODB.Recordset = New ADODB.Recordset
    Public rsContextMenu As ADODB.Recordset = New ADODB.Recordset
    Public rsCountry As ADODB.Recordset = New ADODB.Recordset
    Public rsDataGridProperties As ADODB.Recordset = New ADODB.Recordset
    Public rsDisc As ADODB.Recordset = New ADODB.Recordset
    Public rsGenre As ADODB.Recordset = New ADODB.Recordset
    Public rsMedia As ADODB.Recordset = New ADODB.Recordset
    Public rsMediaType As ADODB.Recordset = New ADODB.Recordset
    Public rsMenu As ADODB.Recordset = New ADODB.Recordset
    Public rsMerchant As ADODB.Recordset = New ADODB.Recordset
    Public rsOptionsGroup As ADODB.Recordset = New ADODB.Recordset
    Public rsOptionsItems As ADODB.Recordset = New ADODB.Recordset
    Public rsOptionsSubGroup As ADODB.Recordset = New ADODB.Recordset
    Public rsPackaging As ADODB.Recordset = New ADODB.Recordset
    Public rsPicture As ADODB.Recordset = New ADODB.Recordset
    Public rsRecordLabel As ADODB.Recordset = New ADODB.Recordset
    Public rsReference As ADODB.Recordset = New ADODB.Recordset
    Public rsReportFields As ADODB.Recordset = New ADODB.Recordset
    Public rsReportParameters As ADODB.Recordset = New ADODB.Recordset
    Public rsReportPageSettings As ADODB.Recordset = New ADODB.Recordset
    Public rsSelectSong As ADODB.Recordset = New ADODB.Recordset
    Public rsSelectAlbum As ADODB.Recordset = New ADODB.Recordset
    Public rsSelectSongComposer As ADODB.Recordset = New ADODB.Recordset
    Public rsSong As ADODB.Recordset = New ADODB.Recordset
    Public rsSongComposer As ADODB.Recordset = New ADODB.Recordset
    Public rsSortnameFormatting As ADODB.Recordset = New ADODB.Recordset
    Public rsStatisticsGroup As ADODB.Recordset = New ADODB.Recordset
    Public rsStatisticsItems As ADODB.Recordset = New ADODB.Recordset
    Public rsTrack As ADODB.Recordset = New ADODB.Recordset
    Public rsTrackArtist As ADODB.Recordset = New ADODB.Recordset
    Public rsTemp As ADODB.Recordset = New ADODB.Recordset
    Public rsTreeview As ADODB.Recordset = New ADODB.Recordset
    Public rsTreeviewAlbum As ADODB.Recordset = New ADODB.Recordset
    Public rsVersion As ADODB.Recordset = New ADODB.Recordset
    Public rsImportFiles As ADODB.Recordset = New ADODB.Recordset
    Public rsImportFilesArtists As ADODB.Recordset = New ADODB.Recordset
    Public rsDiscography As ADODB.Recordset = New ADODB.Recordset
    Public rsWishlist As ADODB.Recordset = New ADODB.Recordset
    Public rsDiscographyArtist As ADODB.Recordset = New ADODB.Recordset
    Public rsWishlistArtist As ADODB.Recordset = New ADODB.Recordset
    Public rsFormat As ADODB.Recordset = New ADODB.Recordset
    Public rsDiscographyGroup As ADODB.Recordset = New ADODB.Recordset
    Public rsDiscographyWithDetails As ADODB.Recordset = New ADODB.Recordset
    Public rsAlbumDetails As ADODB.Recordset = New ADODB.Recordset
    Public rsAlbumsWithSameSong As ADODB.Recordset = New ADODB.Recordset
    Public rsWishlistDetails As ADODB.Recordset = New ADODB.Recordset
    Public rsViewPicture As ADODB.Recordset = New ADODB.Recordset
    Public rsMusicFormat As ADODB.Recordset = New ADODB.Recordset
    Public rsItunesTrack As ADODB.Recordset = New ADODB.Recordset
    Public rsItunesAlbum As ADODB.Recordset = New ADODB.Recordset
    Public rsItunesRole As ADODB.Recordset = New ADODB.Recordset
    Public rsMP3Track As ADODB.Recordset = New ADODB.Recordset
    Public rsMP3Album As ADODB.Recordset = New ADODB.Recordset
    Public rsMP3Directories As ADODB.Recordset = New ADODB.Recordset
    ''' <summary>
    ''' These record whether the selection-list recordsets have been read once, so
    ''' PopulateSelectSongRecordset and PopulateSelectAlbumRecordset can skip a re-query when
    ''' nothing has changed.
    ''' </summary>
    Private rsSelectSongPopulated As Boolean = False
    Private rsSelectAlbumPopulated As Boolean = False

    ''' <summary> Open Catalogue </summary>
    Public Sub OpenDatabase(ByVal blnUpdateProgressLabel As Boolean)
        ' Opens a new connection to the catalogue named by strProvider and strDataSource. The flag
        ' only controls whether the splash screen shows a progress message. The old mCN object is
        ' replaced without being closed here, so callers switching files run CloseDatabase first,
        ' as CreateDatabase and LoadDatabase do.
        Dim strConnectionStr As String
        Try
            'Open the database
            If blnUpdateProgressLabel Then
                frmSplash.UpdateProgressLabel("Loading Catalogue ...")
            End If
            ' Both parts are trimmed, so a provider value "P " and a source "C:\Data\Cat.mdb" give
            ' "Provider=P;Data Source=C:\Data\Cat.mdb".
            strConnectionStr = "Provider=" & Trim$(strProvider) & ";Data Source=" & Trim$(strDataSource)
            mCN = New ADODB.Connection
            With mCN
                .ConnectionString = strConnectionStr
                ' Client-side cursors on the connection mean recordsets opened through it are read
                ' into local memory. That allows the MovePrevious, Filter and RecordCount calls
                ' used later in this module.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                .Open()
            End With
        Catch ex As Exception
            ' During a database update process failures go to the update error handler rather than
            ' the general one; the same split is repeated in the routines below.
            If blnDatabaseUpdateProcess Then
                UpdateDatabaseErrorProcessing()
            Else
                ErrorProcess(ex)
            End If
        End Try
    End Sub
    'OpenDatabase

    ''' <summary> Populate Code On Load RSs </summary>
    Public Sub populateRS()
        ' Loads every lookup and catalogue table into its public recordset, one SelectAllRecords
        ' call per table. Each call catches and reports its own failure, so a table that cannot be
        ' read does not stop the tables after it from loading.
        Try
            'StatisticsGroup
            SelectAllRecords(rsStatisticsGroup, "Statistics_Group")

            'StatisticsItems
            SelectAllRecords(rsStatisticsItems, "Statistics_Items")

            'OptionsGroup
            SelectAllRecords(rsOptionsGroup, "Options_Group")

            'OptionsItems
            SelectAllRecords(rsOptionsItems, "Options_Items")

            'OptionsSubGroup
            SelectAllRecords(rsOptionsSubGroup, "Options_SubGroup")

            'DataGridProperties
            SelectAllRecords(rsDataGridProperties, "DataGridProperties")

            'Context Menu
            SelectAllRecords(rsContextMenu, "ContextMenu")

            'Menu
            SelectAllRecords(rsMenu, "Menu")

            'Reference Recordset
            SelectAllRecords(rsReference, "Reference")

            'Report Page Settings
            SelectAllRecords(rsReportPageSettings, "Report_PageSettings")

            'Report Fields
            SelectAllRecords(rsReportFields, "Report_Fields")

            'Report Parameters
            SelectAllRecords(rsReportParameters, "Report_Parameters")

            'ColourScheme
            SelectAllRecords(rsColourScheme, "ColourScheme")

            'Picture
            SelectAllRecords(rsPicture, "Picture")

            'ItunesTrack
            SelectAllRecords(rsItunesTrack, "ItunesTrack")

            'ItunesAlbum
            SelectAllRecords(rsItunesAlbum, "ItunesAlbum")

            'ItunesRole
            SelectAllRecords(rsItunesRole, "ItunesRole")

            'MP3Track
            SelectAllRecords(rsMP3Track, "MP3Track")

            'MP3Album
            SelectAllRecords(rsMP3Album, "MP3Album")

            'MP3Directories
            SelectAllRecords(rsMP3Directories, "MP3Directories")

            'Album
            frmSplash.UpdateProgressLabel("Loading Album data...")
            ' Settings, menu, report and import tables load first with no message. From here on
            ' the splash label is updated before the larger catalogue tables so the user sees
            ' which part is loading.
            SelectAllRecords(rsAlbum, "Album")

            'AlbumArtist
            SelectAllRecords(rsAlbumArtist, "AlbumArtist")

            'Artist
            frmSplash.UpdateProgressLabel("Loading Artist data ...")
            SelectAllRecords(rsArtist, "Artist")

            'Disc
            frmSplash.UpdateProgressLabel("Loading Disc data...")
            SelectAllRecords(rsDisc, "Disc")

            'Track
            frmSplash.UpdateProgressLabel("Loading Track data...")
            SelectAllRecords(rsTrack, "Track")

            'TrackArtist
            SelectAllRecords(rsTrackArtist, "TrackArtist")

            'ArtistRole
            frmSplash.UpdateProgressLabel("Loading Artist Role data...")
            SelectAllRecords(rsArtistRole, "ArtistRole")

            'ArtistType
            frmSplash.UpdateProgressLabel("Loading Artist Type data...")
            SelectAllRecords(rsArtistType, "ArtistType")

            'SortnameFormatting
            SelectAllRecords(rsSortnameFormatting, "SortnameFormatting")

            'Song
            frmSplash.UpdateProgressLabel("Loading Song data...")
            SelectAllRecords(rsSong, "Song")

            'SongComposer
            SelectAllRecords(rsSongComposer, "SongComposer")

            'Discography
            frmSplash.UpdateProgressLabel("Loading Discography data...")
            SelectAllRecords(rsDiscography, "Discography")

            'DiscographyArtist
            SelectAllRecords(rsDiscographyArtist, "DiscographyArtist")

            'Wishlist
            frmSplash.UpdateProgressLabel("Loading Wishlist data...")
            SelectAllRecords(rsWishlist, "Wishlist")

            'WishlistArtist
            SelectAllRecords(rsWishlistArtist, "WishlistArtist")

            'Country
            frmSplash.UpdateProgressLabel("Loading Country data...")
            SelectAllRecords(rsCountry, "Country")

            'Composer
            frmSplash.UpdateProgressLabel("Loading Composer data...")
            SelectAllRecords(rsComposer, "Composer")

            'ComposerRole
            SelectAllRecords(rsComposerRole, "ComposerRole")

            'DiscographyGroup
            frmSplash.UpdateProgressLabel("Loading Discography Group data...")
            SelectAllRecords(rsDiscographyGroup, "DiscographyGroup")

            'Format
            frmSplash.UpdateProgressLabel("Loading Format data...")
            SelectAllRecords(rsFormat, "Format")

            'Genre
            frmSplash.UpdateProgressLabel("Loading Genre data...")
            SelectAllRecords(rsGenre, "Genre")

            'Media
            frmSplash.UpdateProgressLabel("Loading Media data...")
            SelectAllRecords(rsMedia, "Media")

            'MediaType
            SelectAllRecords(rsMediaType, "MediaType")

            'MusicFormat
            SelectAllRecords(rsMusicFormat, "MusicFormat")

            'Merchant
            frmSplash.UpdateProgressLabel("Loading Merchant data...")
            SelectAllRecords(rsMerchant, "Merchant")

            'Packaging
            frmSplash.UpdateProgressLabel("Loading Packaging data...")
            SelectAllRecords(rsPackaging, "Packaging")

            'RecordLabel
            frmSplash.UpdateProgressLabel("Loading Record Label data...")
            SelectAllRecords(rsRecordLabel, "RecordLabel")

            'Open Select Album And Song RecordSets
            frmSplash.UpdateProgressLabel("Loading Selection Screen data...")
            ' The selection lists are read last, through routines that skip the query when the
            ' cached list is still current.
            PopulateSelectAlbumRecordset()

            PopulateSelectSongRecordset()
        Catch ex As Exception
            ' Only failures outside the SelectAllRecords calls reach this handler, such as a
            ' failure updating the splash label or one raised by the selection-list routines' own
            ' handlers.
            If blnDatabaseUpdateProcess Then
                UpdateDatabaseErrorProcessing()
            Else
                ErrorProcess(ex)
            End If
        End Try
    End Sub
    'populateRS
    Public Sub SelectAllRecords(ByRef rsAll As ADODB.Recordset, ByRef dbTableName As String)
        ' Replaces the caller's recordset variable (passed ByRef) with a new recordset holding
        ' every row of dbTableName. The table name is concatenated straight into the SQL text, so
        ' it must be a plain table or query name.
        Try
            'Select All From Table
            strSQl = "Select * from " & dbTableName
            ' OpenRs reads the module-wide strSQl, so the text must be set immediately before this
            ' call. Any other query run in between would overwrite it.
            rsAll = OpenRs()
            ' A failed OpenRs returns an unopened recordset, and this
            ' raise sends that case to the Catch below so it is reported like other failures.
            If rsAll.State <> ADODB.ObjectStateEnum.adStateOpen Then
                Err.Raise(-1, , "Failed to Populate " & Trim$(dbTableName) & " RS")
            End If
        Catch ex As Exception
            If blnDatabaseUpdateProcess Then
                UpdateDatabaseErrorProcessing()
            Else
                ErrorProcess(ex)
            End If
        End Try
    End Sub
    'SelectAllRecords
    Public Function OpenRs() As ADODB.Recordset
        ' Runs the SQL currently in strSQl against mCN and returns the recordset. The function
        ' result is assigned before Open, so when Open throws, the handler reports the error and
        ' the caller still receives a recordset object, but in the closed state.
        rs = New ADODB.Recordset
        OpenRs = rs
        'Open recordset
        Try
            With rs
                ' Up to 1200 rows are fetched from the provider per round trip into the local
                ' cache.
                .CacheSize = 1200
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                .CursorType = ADODB.CursorTypeEnum.adOpenStatic
                ' With a client-side cursor location ADO supplies a static cursor whatever cursor
                ' type is passed to Open, so the result is a navigable snapshot that supports
                ' MovePrevious and RecordCount.
                .Open(strSQl, mCN, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)
            End With
            OpenRs = rs
            ' Dropping the module reference leaves the returned object owned only by the caller.
            rs = Nothing
        Catch ex As Exception
            If blnDatabaseUpdateProcess Then
                UpdateDatabaseErrorProcessing()
            Else
                ErrorProcess(ex)
            End If
        End Try
    End Function
    'OpenRs

    ''' <summary> Close all Recordsets </summary>
    Public Sub CloseAllRecordSet()
        ' Closes every public recordset through CloseRecordSet, which also swaps each one for a
        ' fresh unopened object. When mCN is Nothing or not open, every variable is left
        ' untouched.
        Try
            If Not mCN Is Nothing Then
                ' Recordsets are closed only while the connection is open. With no
                ' connection, or a closed one, nothing is done.
                If mCN.State = ADODB.ObjectStateEnum.adStateOpen Then
                    'Close Recordsets
                    CloseRecordSet(rsAlbum)
                    CloseRecordSet(rsAlbumDetails)
                    CloseRecordSet(rsAlbumArtist)
                    CloseRecordSet(rsAlbumsWithSameSong)

                    CloseRecordSet(rsArtist)
                    CloseRecordSet(rsArtistRole)
                    CloseRecordSet(rsArtistType)

                    CloseRecordSet(rsColourScheme)
                    CloseRecordSet(rsComposer)
                    CloseRecordSet(rsComposerRole)
                    CloseRecordSet(rsContextMenu)
                    CloseRecordSet(rsCountry)

                    CloseRecordSet(rsDataGridProperties)
                    CloseRecordSet(rsDisc)
                    CloseRecordSet(rsDiscography)
                    CloseRecordSet(rsDiscographyArtist)
                    CloseRecordSet(rsDiscographyGroup)

                    CloseRecordSet(rsFormat)

                    CloseRecordSet(rsGenre)

                    CloseRecordSet(rsMedia)
                    CloseRecordSet(rsMediaType)
                    CloseRecordSet(rsMusicFormat)
                    CloseRecordSet(rsMenu)
                    CloseRecordSet(rsMerchant)

                    CloseRecordSet(rsOptionsGroup)
                    CloseRecordSet(rsOptionsItems)
                    CloseRecordSet(rsOptionsSubGroup)

                    CloseRecordSet(rsPackaging)
                    CloseRecordSet(rsPicture)

                    CloseRecordSet(rsRecordLabel)
                    CloseRecordSet(rsReference)
                    CloseRecordSet(rsReportFields)
                    CloseRecordSet(rsReportPageSettings)
                    CloseRecordSet(rsReportParameters)

                    ' The cached selection lists are closed as well, though rsSelectSongPopulated
                    ' and rsSelectAlbumPopulated are not cleared here.
                    CloseRecordSet(rsSelectAlbum)
                    CloseRecordSet(rsSelectSong)
                    CloseRecordSet(rsSelectSongComposer)
                    CloseRecordSet(rsSong)
                    CloseRecordSet(rsSongComposer)
                    CloseRecordSet(rsSortnameFormatting)
                    CloseRecordSet(rsStatisticsGroup)
                    CloseRecordSet(rsStatisticsItems)

                    CloseRecordSet(rsTrack)
                    CloseRecordSet(rsTrackArtist)
                    CloseRecordSet(rsTemp)
                    CloseRecordSet(rsTreeview)
                    CloseRecordSet(rsTreeviewAlbum)

                    CloseRecordSet(rsVersion)
                    CloseRecordSet(rsViewPicture)

                    CloseRecordSet(rsWishlist)
                    CloseRecordSet(rsWishlistArtist)
                    CloseRecordSet(rsWishlistDetails)

                    CloseRecordSet(rsItunesTrack)
                    CloseRecordSet(rsItunesAlbum)
                    CloseRecordSet(rsItunesRole)

                    CloseRecordSet(rsMP3Album)
                    CloseRecordSet(rsMP3Directories)
                    CloseRecordSet(rsMP3Track)
                End If
            End If
        Catch ex As Exception
            If blnDatabaseUpdateProcess Then
                UpdateDatabaseErrorProcessing()
            Else
                ErrorProcess(ex)
            End If
        End Try
    End Sub
    'CloseAllRecordSet
    Public Sub CloseRecordSet(ByRef rsClose As ADODB.Recordset)
        ' Closes one recordset and, only if the Close succeeds, replaces the caller's variable
        ' with a new unopened recordset. A variable that was Nothing stays Nothing.
        Try
            If rsClose IsNot Nothing Then
                Try
                    ' Close raises on a recordset that is not open. The inner handler silently
                    ' ignores that case, and the variable then keeps its existing object because
                    ' the replacement line is skipped.
                    rsClose.Close()
                    rsClose = New ADODB.Recordset
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            If blnDatabaseUpdateProcess Then
                UpdateDatabaseErrorProcessing()
            Else
                ErrorProcess(ex)
            End If
        End Try
    End Sub
    'CloseRecordSet

    ''' <summary> Close Catalogue </summary>
    Public Sub CloseDatabase()
        ' Releases the OpenRs scratch reference and closes mCN if it is open, then sets mCN to
        ' Nothing. It does not close the public recordsets, so CloseAllRecordSet is called first
        ' while the connection is still open.
        If Not rs Is Nothing Then
            rs = Nothing
        End If
        If Not mCN Is Nothing Then
            If mCN.State = ADODB.ObjectStateEnum.adStateOpen Then
                mCN.Close()
            End If
            mCN = Nothing
        End If
    End Sub

#Region "Catalogue Interaction"
    ''' <summary> Prompt For Create Catalogue, Delete Existing Catalogue if applicable </summary>
    Public Function CreateDatabase(ByVal blnPopulateRs As Boolean) As Boolean
        ' Asks for a file name, deletes any existing file of that name, records the new path in
        ' strDataSource and the saved settings, and then calls Main. Returns True and sets
        ' strDatabaseResult to "DatabaseOpened" only when Main reports success; a cancelled dialog
        ' returns False with "DatabaseDoNothing".
        Dim blnOK As Boolean = False
        'Create
        strDatabaseResult = "DatabaseDoNothing"
        Try
            'Create Prompt and Create
            Dim dlg As New SaveFileDialog()
            Dim strNewDatabase As String
            strNewDatabase = ""
            dlg.Filter = "Catalogue|*.mdb"
            ' Splits the current path at its last backslash, with forward slashes treated as
            ' backslashes. For "C:\Data\Cat.mdb" the file name is "Cat.mdb" (7 characters), and
            ' Mid takes the first 15 - 7 = 8 characters, "C:\Data\", as the folder.
            If Len(strDataSource) > 0 Then
                Dim myarray() As String = Split(Replace(strDataSource, "/", "\"), "\")
                strNewDatabase = myarray(UBound(myarray))
                dlg.InitialDirectory = Mid(strDataSource, 1, Len(strDataSource) - Len(strNewDatabase))
                dlg.FileName = strNewDatabase
            Else
                ' With no current catalogue the dialog starts in the Catalogue folder under
                ' strDefaultDir. The folder is created if absent, and if creating it fails the
                ' dialog uses the folder returned by GetExistingDirectory.
                If System.IO.Directory.Exists(strDefaultDir & "\Catalogue\") Then
                    dlg.InitialDirectory = strDefaultDir & "\Catalogue\"
                Else
                    Try
                        CreateDir(strDefaultDir & "\Catalogue\")
                        dlg.InitialDirectory = strDefaultDir & "\Catalogue\"
                    Catch ex As Exception
                        dlg.InitialDirectory = GetExistingDirectory(strDefaultDir & "\Catalogue\")
                    End Try
                End If
                dlg.FileName = "QuataBex.mdb"

            End If
            ' Nothing below runs when the dialog is cancelled, so the current connection and
            ' recordsets stay as they were.
            If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                'Create database
                Cursor.Current = Cursors.WaitCursor
                ' The saved media-player playlist album, artist and track IDs are reset to 0
                ' because they referred to rows in the catalogue being replaced.
                My.Settings.MediaPlayerPlaylistAlbumID = 0
                My.Settings.MediaPlayerPlaylistArtistID = 0
                My.Settings.MediaPlayerPlaylistTrackID = 0
                ' blnDatabaseCreate is True for the duration of the switch and is set back to
                ' False at the end of the Try block.
                blnDatabaseCreate = True
                CloseAllRecordSet()
                CloseDatabase()
                ' Choosing an existing file overwrites it: the file is deleted before Main is
                ' called.
                If System.IO.File.Exists(dlg.FileName) Then
                    System.IO.File.Delete(dlg.FileName)
                End If
                strDataSource = dlg.FileName

                ' Same last-backslash split as above, now applied to the chosen path to fill
                ' strDatabaseName and strDataBaseDirectory before they are saved to settings.
                Dim myarray() As String = Split(Replace(strDataSource, "/", "\"), "\")
                strDatabaseName = myarray(UBound(myarray))
                strDataBaseDirectory = Mid(strDataSource, 1, Len(strDataSource) - Len(strDatabaseName))
                My.Settings.DatabaseDirectory = strDataBaseDirectory
                My.Settings.DatabaseName = strDatabaseName
                If blnPopulateRs Then
                    ' Main receives the two flags True and True whichever value blnPopulateRs has.
                    blnOK = Main(True, True)
                Else
                    blnOK = Main(True, True)
                End If

                ' strDatabaseResult tells the caller whether the new catalogue is now open. It
                ' stays "DatabaseDoNothing" when Main returns False.
                If blnOK Then
                    strDatabaseResult = "DatabaseOpened"
                End If
                Cursor.Current = Cursors.Default
            End If
            blnDatabaseCreate = False
        Catch ex As Exception
            ' Failures here go to UpdateDatabaseErrorProcessing whatever the state of
            ' blnDatabaseUpdateProcess.
            UpdateDatabaseErrorProcessing()
        End Try
        CreateDatabase = blnOK
    End Function
    'CreateDatabase

    ''' <summary> Prompt For Select Catalogue </summary>
    Public Function LoadDatabase(ByVal blnPopulateRs As Boolean) As Boolean
        ' Prompts for an existing catalogue and keeps prompting until one opens or the user
        ' cancels. The function's own result is set to True only on a successful open.
        ' strDatabaseResult ends as "DatabaseOpened", "DatabaseDoNothing" (cancel on the first
        ' prompt, or the current file chosen first time), or "DatabaseReload" (cancel after at
        ' least one failed attempt).
        Dim blnOK As Boolean = False
        Dim blnSameDatabase As Boolean
        'LoadDatabase
        strDatabaseResult = "DatabaseDoNothing"
        Try
            'Prompt for file
            Dim dlg As New OpenFileDialog()
            Dim strNewDatabase As String
            strNewDatabase = ""
            dlg.Filter = "Catalogue|*.mdb"
            dlg.Multiselect = False
            dlg.CheckFileExists = True

            ' The dialog opens on the current catalogue's folder and file name, split as in
            ' CreateDatabase.
            Dim myarray() As String = Split(Replace(strDataSource, "/", "\"), "\")
            strNewDatabase = myarray(UBound(myarray))
            dlg.InitialDirectory = Mid(strDataSource, 1, Len(strDataSource) - Len(strNewDatabase))
            dlg.FileName = strNewDatabase
            blnOK = False
            ' True only for the first prompt. It lets choosing the already open file end the
            ' routine without closing anything, while a later choice of that same file is actually
            ' reopened.
            blnSameDatabase = True
            Dim strOldFilePath, strOldFileName, strOldFileDirectory As String
            strOldFilePath = ""
            strOldFileName = ""
            strOldFileDirectory = ""
            ' The current path, name and folder are saved so they can be restored when the chosen
            ' file is rejected.
            strOldFilePath = strDataSource
            myarray = Split(Replace(strDataSource, "/", "\"), "\")
            strOldFileName = myarray(UBound(myarray))
            strOldFileDirectory = Mid(strDataSource, 1, Len(strDataSource) - Len(strDatabaseName))
            ' Each pass shows the dialog once. blnOK becomes True on a successful open or on
            ' cancel, and a rejected file leads to another pass.
            While Not blnOK
                If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Choosing the open catalogue on the first prompt leaves the connection and
                    ' recordsets as they are.
                    If strDataSource = dlg.FileName And blnSameDatabase Then
                        strDatabaseResult = "DatabaseDoNothing"
                        Exit While
                    End If
                    'Open the selected database
                    Cursor.Current = Cursors.WaitCursor
                    ' The current catalogue is closed before the new file is tried. A rejected
                    ' file therefore leaves nothing open, which is why a later cancel reports
                    ' "DatabaseReload".
                    CloseAllRecordSet()
                    CloseDatabase()
                    strDataSource = dlg.FileName
                    myarray = Split(Replace(strDataSource, "/", "\"), "\")
                    strDatabaseName = myarray(UBound(myarray))
                    strDataBaseDirectory = Mid(strDataSource, 1, Len(strDataSource) - Len(strDatabaseName))
                    ' The dialog already requires an existing file, but a missing file here raises
                    ' into the Catch. That handler calls ErrorProcess and ends the routine without
                    ' another prompt.
                    If Not System.IO.File.Exists(strDataSource) Then
                        Err.Raise(-1, , "Catalogue Does Not Exist")
                    Else
                        My.Settings.DatabaseDirectory = strDataBaseDirectory
                        My.Settings.DatabaseName = strDatabaseName
                        If blnPopulateRs Then
                            blnOK = Main(True, False)
                        Else
                            blnOK = Main(True, False)
                        End If
                    End If

                    If blnOK Then
                        ' Playlist album, disc, media type, artist and track IDs from the previous
                        ' catalogue are reset to 0 once the new one has opened.
                        My.Settings.MediaPlayerPlaylistAlbumID = 0
                        My.Settings.MediaPlayerPlaylistDiscID = 0
                        My.Settings.MediaPlayerPlaylistMediaTypeId = 0
                        My.Settings.MediaPlayerPlaylistArtistID = 0
                        My.Settings.MediaPlayerPlaylistTrackID = 0
                        LoadDatabase = True

                        strDatabaseResult = "DatabaseOpened"
                    Else
                        'Add Form Error Message
                        DisplayMessagebox("Open Catalogue", "The selected catalogue is not a valid catalogue for " & My.Application.Info.Title & vbCrLf & _
                                             "Please select a different catalogue", MsgBoxStyle.OkOnly)
                        ' After the warning, the previous path, name and folder are restored in
                        ' both the globals and the saved settings. The next pass then starts from
                        ' the old catalogue, although its connection is still closed.
                        strDataSource = strOldFilePath
                        strDatabaseName = strOldFileName
                        strDataBaseDirectory = strOldFileDirectory
                        My.Settings.DatabaseDirectory = strOldFileDirectory
                        My.Settings.DatabaseName = strOldFileName
                    End If

                    Cursor.Current = Cursors.Default
                Else
                    ' Cancel ends the loop. "DatabaseReload" is reported only when an earlier pass
                    ' closed the previous catalogue, because blnSameDatabase is False after the
                    ' first pass.
                    blnOK = True
                    If blnSameDatabase Then
                        strDatabaseResult = "DatabaseDoNothing"
                    Else
                        strDatabaseResult = "DatabaseReload"
                    End If
                End If
                ' Cleared after the first pass, so every later pass treats any chosen file,
                ' including the original one, as a new catalogue to open.
                blnSameDatabase = False
            End While
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function
    'LoadDatabase

#End Region

    ''' <summary> Populate Rs For load of Select Song Lookup </summary>
    Public Sub PopulateSelectSongRecordset()
        ' Re-reads SelectionList_Song when the song data has changed or on first use. VB's Or
        ' evaluates both operands, so hasSongDataChanged is called on every call, including the
        ' first.
        Try
            'Re Read Recordset If Song Data Has Changed
            If hasSongDataChanged() Or rsSelectSongPopulated = False Then
                SelectAllRecords(rsSelectSong, "SelectionList_Song")
                rsSelectSongPopulated = True
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    'PopulateSelectSongRecordset

    ''' <summary> Populate Rs For load of Select Album Lookup </summary>
    Public Sub PopulateSelectAlbumRecordset()
        Try
            'Re Read Recordset If Album Data Has Changed
            If hasAlbumDataChanged() Or rsSelectAlbumPopulated = False Then
                SelectAllRecords(rsSelectAlbum, "SelectionList_Album")
                ' A new clsUpdateDetails instance is placed in updateAlbumDetails each time the
                ' album selection list is re-read.
                updateAlbumDetails = New clsUpdateDetails
                rsSelectAlbumPopulated = True
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    'PopulateSelectAlbumRecordset

#Region "Select Data Maintenance Screens"
    ''' <summary> Open Generic Select Statement </summary>
    Public Function SelectGenericSQL(ByVal SQL As String) As ADODB.Recordset
        ' Runs caller-supplied SQL through the shared strSQl/OpenRs path. If Open fails, the
        ' caller receives the closed recordset from OpenRs. Nothing comes back only if an
        ' exception escapes before that assignment.
        SelectGenericSQL = Nothing
        Try
            strSQl = SQL
            SelectGenericSQL = OpenRs()
        Catch ex As Exception
            If blnDatabaseUpdateProcess Then
                UpdateDatabaseErrorProcessing()
            Else
                ErrorProcess(ex)
            End If
        End Try
    End Function
    'SelectGenericSQL

#Region "Album Screen"
    ''' <summary> Select Album Summary Details </summary>
    Public Sub SelectAlbumSummaryDetails(ByRef rs As ADODB.Recordset, ByVal AlbumID As Int32)
        ' Replaces the caller's recordset with one row per ID group for the album, ordered by
        ' disc, track, multi-track and artist sequence, with the names combined by
        ' FormatAlbumSummaryRecordset.
        Try
            rs = New ADODB.Recordset
            strSQl = " SELECT * FROM AlbumSummary WHERE AlbumID = " & AlbumID & " ORDER BY Fk_AlbumID, DiscSequence, Sequence, MultiTrackSequence, ArtistSequence"
            ' The extra parentheses make the OpenRs call an expression, so the ByRef parameter of
            ' the format function receives a temporary reference rather than a variable it could
            ' reassign.
            rs = FormatAlbumSummaryRecordset((OpenRs))
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    'SelectAlbumSummaryDetails

    ''' <summary> Format Album Summary Rs </summary>
    Public Function FormatAlbumSummaryRecordset(ByRef rs As ADODB.Recordset) As ADODB.Recordset
        ' Merges runs of rows that share the same ID into one output row. It copies the last row
        ' of each run and overwrites ArtistName and ArtistSortName with the run's combined
        ' role-and-name text and ComposerName with FormatSongComposers' result. Only adjacent rows
        ' are merged, so the input must be ordered by ID. On any error it returns Nothing.
        FormatAlbumSummaryRecordset = Nothing
        Try
            Dim FK_AlbumId, I As Int32
            Dim strArtistName, strArtistSortName As String
            Dim blnChangeID As Boolean
            Dim rs2 As ADODB.Recordset
            'Setup
            FK_AlbumId = 0
            strArtistName = ""
            strArtistSortName = ""
            I = 0
            rs2 = New ADODB.Recordset
            blnChangeID = False
            'Create OnRecordSet for Related Artists
            CreateRecordset(rs, rs2)
            ' rs2 already has its fields from CreateRecordset. Opened with no source or
            ' connection, it becomes an empty in-memory recordset that rows can be added to.
            With rs2
                .Open()
            End With

            ' Control-break loop. FK_AlbumId starts at 0, so the first row only starts a group; an
            ' ID of 0 in the data would never trigger a write for the rows before it. EOF is
            ' treated as a change so the final group is written before the loop exits. An empty
            ' input returns an open, empty rs2.
            While True
                If rs.EOF Then
                    blnChangeID = True
                End If
                If Not blnChangeID Then
                    If FK_AlbumId <> rs.Fields("ID").Value Then
                        blnChangeID = True
                    End If
                End If
                If blnChangeID = True And FK_AlbumId <> 0 Then
                    ' The cursor sits on the first row of the next group, or at EOF. Stepping back
                    ' lands on the last row of the finished group, which is copied, and MoveNext
                    ' then returns to where the scan was. This needs the scrollable cursor OpenRs
                    ' provides.
                    rs.MovePrevious()
                    'Write Last Record To Recordset
                    AddRowToRecordset(rs, rs2)
                    rs2.Fields("ArtistName").Value = Trim$(strArtistName)
                    rs2.Fields("ArtistSortName").Value = Trim$(strArtistSortName)
                    ' FK_AlbumId still holds the finished group's ID here because it is only
                    ' updated after this block, so the composers are looked up for the group just
                    ' written.
                    rs2.Fields("ComposerName").Value = FormatSongComposers(CStr(rs2.Fields("FK_SongID").Value), FK_AlbumId, "Name")
                    rs.MoveNext()
                    strArtistName = ""
                    strArtistSortName = ""
                End If
                If rs.EOF Then 'Stop reading If Eof
                    Exit While
                End If
                ' Each row adds its role immediately followed by a space and the name. For rows
                ' with role "" and name Ann, then role " &" and name Bob, the text builds to " Ann
                ' & Bob" and is trimmed to "Ann & Bob" when written.
                FK_AlbumId = rs.Fields("ID").Value
                'Add to strArtist name if ID changes
                strArtistName = strArtistName & rs.Fields("ArtistRole").Value & " " & rs.Fields("ArtistName").Value
                strArtistSortName = strArtistSortName & rs.Fields("ArtistRole").Value & " " & rs.Fields("ArtistSortName").Value
                blnChangeID = False
                rs.MoveNext()
            End While
            ' If the loop completes, rs2 is returned with the cursor still on the last row added.
            FormatAlbumSummaryRecordset = rs2
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function
    'FormatAlbumSummaryRecordset

    ''' <summary> Select Main Album Details Report </summary>
    Public Sub SelectAlbumDetails(ByRef rs As ADODB.Recordset)
        ' Loads every album from AlbumWithLookupData in release-year, rerelease-year and name
        ' order, with the artists of each album combined into one row.
        Try
            rs = New ADODB.Recordset
            ' ArtistSequence is the last sort key, so within one album ID the artists are appended
            ' in that sequence.
            strSQl = " SELECT * FROM AlbumWithLookupData ORDER BY Album.ReleaseYear, Album.RereleaseYear, Album.Name,Album.ID, ArtistSequence"
            rs = FormatAlbumArtistsOnRecordset((OpenRs))
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    'SelectAlbumDetails
    ''' <summary> Open Album Details , with Media Filter and Single MedaiTypeID Parameters: for Select Album details for Artist </summary>
    Public Sub SelectAlbumDetailsForArtist(ByRef rs As ADODB.Recordset, ByVal ArtistID As Int32, ByVal arrMediaFilter() As String, Optional ByVal MediaTypeID As Int32 = -1)
        ' Selects the albums credited to ArtistID. A MediaTypeID above 0 restricts to that one
        ' media type and the arrMediaFilter entries are not read; otherwise the non-empty filter
        ' entries are combined. arrMediaFilter must not be Nothing in that case, because UBound on
        ' it throws.
        Try
            Dim I As Int16 = 0
            Dim strFilter As String = ""
            rs = New ADODB.Recordset
            strSQl = " SELECT * FROM AlbumWithLookupData WHERE (((ID) In " & _
                               "(SELECT FK_AlbumID FROM AlbumArtist WHERE Fk_ArtistID = " & ArtistID & "))) "
            If MediaTypeID > 0 Then
                strSQl = strSQl & " and MediaTypeID = " & MediaTypeID
            Else
                ' Each non-empty entry must be a complete SQL condition. For entries "MediaTypeID
                ' = 1", "" and "MediaTypeID = 3", the query gets " and (MediaTypeID = 1 OR
                ' MediaTypeID = 3)". When all entries are empty no media condition is added.
                For I = 0 To UBound(arrMediaFilter)
                    If Len(arrMediaFilter(I)) > 0 Then
                        If Len(strFilter) > 0 Then
                            strFilter = strFilter & " OR " & arrMediaFilter(I)
                        Else
                            strFilter = arrMediaFilter(I)
                        End If
                    End If
                Next
                If Len(strFilter) > 0 Then
                    strSQl = strSQl & " and (" & strFilter & ")"
                End If
            End If
            ' Trim removes the trailing space the subquery text leaves before the sort clause is
            ' appended.
            strSQl = Trim$(strSQl) & " ORDER BY Album.ReleaseYear, Album.RereleaseYear, Album.Name, Album.ID, ArtistSequence"
            rs = FormatAlbumArtistsOnRecordset((OpenRs))
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    'SelectAlbumDetailsForArtist
    ''' <summary> Open Select Album Details for the selected Album ID </summary>
    Public Sub SelectAlbumDetailsForAlbum(ByRef rs As ADODB.Recordset, ByVal AlbumId As Int32)
        ' Same query and merge as SelectAlbumDetails, restricted to one album ID. The result is
        ' one row per ID present in the view for that album.
        Try
            rs = New ADODB.Recordset
            strSQl = " SELECT * FROM AlbumWithLookupData " & _
                               "WHERE ID = " & AlbumId & _
                               " ORDER BY Album.ReleaseYear, Album.RereleaseYear, Album.Name, Album.ID, ArtistSequence"
            rs = FormatAlbumArtistsOnRecordset((OpenRs))
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    'SelectAlbumDetailsForAlbum
    ''' <summary> Format Album Artist Records On Standard Movement Screen </summary>
    Public Function FormatAlbumArtistsOnRecordset(ByRef rs As ADODB.Recordset) As ADODB.Recordset
        ' Same control-break merge as FormatAlbumSummaryRecordset, keyed on ID, except that only
        ' ArtistName and ArtistSortName are overwritten; no composer lookup is made. Rows must
        ' arrive grouped by ID, and 0 must not be a real ID.
        FormatAlbumArtistsOnRecordset = Nothing
        Try
            Dim FK_AlbumId, I As Int32
            Dim strArtistName, strArtistSortName As String
            Dim blnChangeID As Boolean
            Dim rs2 As ADODB.Recordset
            'Setup
            FK_AlbumId = 0
            strArtistName = ""
            strArtistSortName = ""
            I = 0
            rs2 = New ADODB.Recordset
            blnChangeID = False
            'Create OnRecordSet for Related Artists
            CreateRecordset(rs, rs2)
            With rs2
                .Open()
            End With

            ' Loop steps as in FormatAlbumSummaryRecordset: detect a change of ID or EOF, write
            ' the finished group from its last row, then append the current row's role and name.
            While True
                If rs.EOF Then
                    blnChangeID = True
                End If
                If Not blnChangeID Then
                    If FK_AlbumId <> rs.Fields("ID").Value Then
                        blnChangeID = True
                    End If
                End If
                If blnChangeID = True And FK_AlbumId <> 0 Then
                    rs.MovePrevious()
                    'Write Last Record To Recordset
                    AddRowToRecordset(rs, rs2)
                    rs2.Fields("ArtistName").Value = Trim$(strArtistName)
                    rs2.Fields("ArtistSortName").Value = Trim$(strArtistSortName)
                    rs.MoveNext()
                    strArtistName = ""
                    strArtistSortName = ""
                End If
                If rs.EOF Then 'Stop reading If Eof
                    Exit While
                End If
                FK_AlbumId = rs.Fields("ID").Value
                'Add to strArtist name if ID changes
                strArtistName = strArtistName & rs.Fields("ArtistRole").Value & " " & rs.Fields("ArtistName").Value
                strArtistSortName = strArtistSortName & rs.Fields("ArtistRole").Value & " " & rs.Fields("ArtistSortName").Value
                blnChangeID = False
                rs.MoveNext()
            End While
            FormatAlbumArtistsOnRecordset = rs2
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function
    'FormatAlbumArtistsOnRecordset
    ''' <summary> Special Version For Track Artists Lookup </summary>
    Public Function FormatAlbumArtistsForTrackOnRecordset(ByRef rs As ADODB.Recordset) As ADODB.Recordset
        ' Variant of the merge that groups on the TrackID column instead of ID, so each track's
        ' artists are combined into one row. Used for the albums-with-same-song query, whose rows
        ' carry TrackID.
        FormatAlbumArtistsForTrackOnRecordset = Nothing
        Try
            Dim FK_TrackId, I, x As Int32
            Dim strArtistName, strArtistSortName As String
            Dim blnChangeID As Boolean
            Dim rs2 As ADODB.Recordset
            'Setup
            FK_TrackId = 0
            x = 0
            strArtistName = ""
            strArtistSortName = ""
            I = 0
            rs2 = New ADODB.Recordset
            blnChangeID = False
            'Create OnRecordSet for Related Artists
            CreateRecordset(rs, rs2)
            With rs2
                .Open()
            End With

            While True
                If rs.EOF Then
                    blnChangeID = True
                End If
                If Not blnChangeID Then
                    ' A change in TrackID, not ID, closes a group, so consecutive rows for the
                    ' same track merge even across albums if their TrackID matches.
                    If FK_TrackId <> rs.Fields("TrackID").Value Then
                        blnChangeID = True
                    End If
                End If
                If blnChangeID = True And FK_TrackId <> 0 Then
                    rs.MovePrevious()
                    'Write Last Record To Recordset
                    AddRowToRecordset(rs, rs2)
                    rs2.Fields("ArtistName").Value = Trim$(strArtistName)
                    rs2.Fields("ArtistSortName").Value = Trim$(strArtistSortName)
                    rs.MoveNext()
                    strArtistName = ""
                    strArtistSortName = ""
                End If
                If rs.EOF Then 'Stop reading If Eof
                    Exit While
                End If
                FK_TrackId = rs.Fields("TrackID").Value
                'Add to strArtist name if ID changes
                strArtistName = strArtistName & rs.Fields("ArtistRole").Value & " " & rs.Fields("ArtistName").Value
                strArtistSortName = strArtistSortName & rs.Fields("ArtistRole").Value & " " & rs.Fields("ArtistSortName").Value
                blnChangeID = False
                rs.MoveNext()
            End While
            FormatAlbumArtistsForTrackOnRecordset = rs2
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function
    'FormatAlbumArtistsForTrackOnRecordset

    ''' <summary> Select Track Details For The Selected Album ID </summary>
    Public Sub SelectTrackDetailsForAlbum(ByRef rs As ADODB.Recordset, ByVal AlbumId As Int32)
        Try
            rs = New ADODB.Recordset
            strSQl = " SELECT * FROM TrackWithLookupData WHERE FK_AlbumID = " & AlbumId & " ORDER BY Fk_AlbumID, DiscSequence, Sequence, MultiTrackSequence, ArtistSequence"
            rs = FormatTrackArtistsOnRecordset((OpenRs))
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    'SelectTrackDetailsForAlbum

    ''' <summary> Format Track Artist Records </summary>
    Public Function FormatTrackArtistsOnRecordset(ByRef rs As ADODB.Recordset) As ADODB.Recordset
        ' Merge keyed on the ID column of TrackWithLookupData, combining each track's artists. The
        ' input must be ordered so rows with the same ID are adjacent, which the ORDER BY in
        ' SelectTrackDetailsForAlbum provides.
        FormatTrackArtistsOnRecordset = Nothing
        Try
            Dim FK_TrackId, I As Int32
            Dim strArtistName, strArtistSortName As String
            Dim blnChangeID As Boolean
            Dim rs2 As ADODB.Recordset
            'Setup
            FK_TrackId = 0
            strArtistName = ""
            strArtistSortName = ""
            I = 0
            rs2 = New ADODB.Recordset
            blnChangeID = False
            'Create OnRecordSet for Related Artists
            CreateRecordset(rs, rs2)
            With rs2
                .Open()
            End With

            While True
                If rs.EOF Then
                    blnChangeID = True
                End If
                If Not blnChangeID Then
                    ' Groups end when ID changes; ID 0 would be taken as the no-group-yet value.
                    If FK_TrackId <> rs.Fields("ID").Value Then
                        blnChangeID = True
                    End If
                End If
                If blnChangeID = True And FK_TrackId <> 0 Then
                    rs.MovePrevious()
                    'Write Last Record To Recordset
                    AddRowToRecordset(rs, rs2)
                    rs2.Fields("ArtistName").Value = Trim$(strArtistName)
                    rs2.Fields("ArtistSortName").Value = Trim$(strArtistSortName)
                    rs.MoveNext()
                    strArtistName = ""
                    strArtistSortName = ""
                End If
                If rs.EOF Then 'Stop reading If Eof
                    Exit While
                End If
                FK_TrackId = rs.Fields("ID").Value
                'Add to strArtist name if ID changes
                strArtistName = strArtistName & rs.Fields("ArtistRole").Value & " " & rs.Fields("ArtistName").Value
                strArtistSortName = strArtistSortName & rs.Fields("ArtistRole").Value & " " & rs.Fields("ArtistSortName").Value
                blnChangeID = False
                rs.MoveNext()
            End While
            FormatTrackArtistsOnRecordset = rs2
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function
    'FormatTrackArtistsOnRecordset

    ''' <summary> Format The Recordset For The Album Detailed Report By Artist </summary>
    Public Function FormatReportAlbumByArtistDetailedRecordset(ByRef rs As ADODB.Recordset) As ADODB.Recordset
        ' Merge keyed on TrackID that also copes with rows whose TrackID is null, such as a disc
        ' with no tracks. Unlike the other format routines it has no error handler, so exceptions
        ' reach its caller. When rows were added, it moves to the first one before returning.
        Dim TrackID As Int32 = 0                                                'Temporary Value To Hold The Track ID For This Specific Record
        Dim strArtistName As String = ""                                        'Temporary Value To Hold The Artist Name (Role and Name) For This Specific Record
        Dim strArtistSortName As String = ""                                    'Temporary Value To Hold The Artist Sort Name (Role and Sort Name) For This Specific Record
        Dim rs2 As ADODB.Recordset = New ADODB.Recordset                        'Create recordset object to hold all Track/Artist records for all tracks selected on the original recordset
        Dim blnChangeID As Boolean = False                                      'Boolean value to hold whether or not the Track ID on the record changes on the original recordset
        'Create OnRecordSet for Related Artists
        CreateRecordset(rs, rs2)
        With rs2
            .Open()
        End With

        'Loop Through The Origianl Recorset Adding An Additional Record For Each Track Artist
        While True
            'If eof == true then change the id to force the last record to be processed
            If rs.EOF Then
                blnChangeID = True
            End If
            'If reading track not disc break then it is possible that track id is null = no track attached to disc 
            If Not blnChangeID Then
                ' A null TrackID always ends the current group, so a row with no track is never
                ' merged with the rows before it.
                If IsDBNull(rs.Fields("TrackID").Value) Then
                    blnChangeID = True
                End If
                If Not blnChangeID Then
                    If TrackID <> rs.Fields("TrackID").Value Then
                        blnChangeID = True
                    End If
                End If
            End If
            'If Change in TrackID Write out Last record from the track artist recordset
            If blnChangeID = True And TrackID <> 0 Then
                rs.MovePrevious()
                'Write Last Record To Recordset
                AddRowToRecordset(rs, rs2)
                rs2.Fields("ArtistName").Value = Trim$(strArtistName)
                rs2.Fields("ArtistSortName").Value = Trim$(strArtistSortName)
                rs.MoveNext()
                strArtistName = ""
                strArtistSortName = ""
            End If
            If rs.EOF Then 'Stop reading If Eof
                Exit While
            End If

            'Add to strArtist name if ID changes
            If IsDBNull(rs.Fields("TrackID").Value) Then
                ' Null tracks use -1 as their group key. Because -1 is not 0, the next row,
                ' whether null or a real ID, always triggers a write, so each null-track row
                ' becomes its own output row. For rows TrackID 4, 4, null, 9 the output is three
                ' rows: track 4 with two artists, the null row, and track 9.
                TrackID = -1
            Else
                TrackID = rs.Fields("TrackID").Value
            End If

            strArtistName = strArtistName & rs.Fields("ArtistRole").Value & " " & rs.Fields("ArtistName").Value
            strArtistSortName = strArtistSortName & rs.Fields("ArtistRole").Value & " " & rs.Fields("ArtistSortName").Value
            blnChangeID = False
            rs.MoveNext()
        End While

        'Return recordset object
        If rs2.RecordCount > 0 Then
            ' The cursor is put back on the first row so callers can read it from the start; with
            ' no rows the call is skipped because MoveFirst on an empty recordset raises.
            rs2.MoveFirst()

        End If
        FormatReportAlbumByArtistDetailedRecordset = rs2
    End Function
    'FormatReportAlbumByArtistDetailedRecordset

#End Region

#Region "Song Screen"
    ''' <summary> Select Basic Song Details </summary>
    Public Sub SelectSongDetails(ByRef rs As ADODB.Recordset)
        ' Loads every song from SongWithLookupData in name order, with each song's composers
        ' combined into one row.
        Try
            rs = New ADODB.Recordset
            strSQl = " SELECT * FROM SongWithLookupData ORDER BY Song.Name,Song.ID, ComposerSequence"
            rs = FormatSongComposersOnRecordset((OpenRs))
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    'SelectSong
    ''' <summary> Open Select Song Details for the Specific Composer </summary>
    Public Sub SelectSongDetailsForComposer(ByRef rs As ADODB.Recordset, ByVal ComposerID As Int32)
        ' Selects the songs linked to ComposerID through SongComposer and merges their composers.
        ' The other composers of the same song remain in the row because the filter is on song ID,
        ' not on the composer row.
        Try
            Dim I As Int16 = 0
            Dim strFilter As String = ""
            rs = New ADODB.Recordset
            strSQl = " SELECT * FROM SongWithLookupData WHERE (((ID) In " & _
                               "(SELECT FK_SongID FROM SongComposer WHERE Fk_ComposerID = " & ComposerID & "))) " & _
                               "ORDER BY Song.Name,Song.ID, ComposerSequence"
            rs = FormatSongComposersOnRecordset((OpenRs))
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    'SelectSongDetailsForComposer
    ''' <summary> Format The Compoer Recordset from the Select Song Details for a specific Composer </summary>
    Public Function FormatSongComposersOnRecordset(ByRef rs As ADODB.Recordset) As ADODB.Recordset
        ' Merge keyed on ID that builds three combined strings, composer name, sort name and
        ' display name, and writes them over the copied last row of each song. Rows must be
        ' ordered so the same song ID is adjacent, and ID 0 marks no group yet.
        FormatSongComposersOnRecordset = Nothing
        Try
            Dim FK_SongId As Int32
            Dim strComposerName, strComposerSortName, strComposerDisplayName As String
            Dim blnChangeID As Boolean
            Dim rs2 As ADODB.Recordset
            'Setup
            FK_SongId = 0
            strComposerName = ""
            strComposerSortName = ""
            strComposerDisplayName = ""
            rs2 = New ADODB.Recordset
            blnChangeID = False
            'Create OnRecordSet for Related Composers
            CreateRecordset(rs, rs2)
            With rs2
                .Open()
            End With

            While True
                If rs.EOF Then
                    blnChangeID = True
                End If
                If Not blnChangeID Then
                    ' A change in ID, or EOF, writes the finished song before the current row
                    ' starts the next group.
                    If FK_SongId <> rs.Fields("ID").Value Then
                        blnChangeID = True
                    End If
                End If
                If blnChangeID = True And FK_SongId <> 0 Then
                    rs.MovePrevious()
                    'Write Last Record To Recordset
                    AddRowToRecordset(rs, rs2)
                    rs2.Fields("ComposerName").Value = Trim$(strComposerName)
                    rs2.Fields("ComposerSortName").Value = Trim$(strComposerSortName)
                    rs2.Fields("ComposerDisplayName").Value = Trim$(strComposerDisplayName)
                    rs.MoveNext()
                    strComposerName = ""
                    strComposerSortName = ""
                    strComposerDisplayName = ""
                End If
                If rs.EOF Then 'Stop reading If Eof
                    Exit While
                End If
                FK_SongId = rs.Fields("ID").Value
                'Add to strComposer name if ID changes
                strComposerName = strComposerName & rs.Fields("ComposerRole").Value & " " & rs.Fields("ComposerName").Value
                strComposerSortName = strComposerSortName & rs.Fields("ComposerRole").Value & " " & rs.Fields("ComposerSortName").Value
                ' All three strings use the same role prefix. For roles "" and " &" with display
                ' names Ann and Bob, ComposerDisplayName becomes "Ann & Bob" after trimming.
                strComposerDisplayName = strComposerDisplayName & rs.Fields("ComposerRole").Value & " " & rs.Fields("ComposerDisplayName").Value
                blnChangeID = False
                rs.MoveNext()
            End While
            FormatSongComposersOnRecordset = rs2
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function
    'FormatSongComposersOnRecordset
#End Region

#Region "Album With Same Discography Screen"
    ''' <summary>
    ''' Selects the tracks that use SongID from MainForm_AlbumsWithSameSong. The media-type
    ''' restriction works as in SelectAlbumDetailsForArtist: a MediaTypeID above 0 wins, otherwise
    ''' the non-empty arrMediaFilter conditions are OR-ed together.
    ''' </summary>
    Public Sub SelectDetailsOfAlbumWithSameSong(ByRef rs As ADODB.Recordset, ByVal SongID As Int32, ByVal arrMediaFilter() As String, ByVal MediaTypeID As Int32)
        Try
            Dim strFilter As String = ""
            Dim I As Int32 = 0
            rs = New ADODB.Recordset
            ' The trailing space lets the " and" clauses and the sort clause be appended directly.
            strSQl = " Select * from MainForm_AlbumsWithSameSong where SongID = " & SongID & " "
            'Filter By MediaType
            If MediaTypeID > 0 Then
                strSQl = strSQl & " and MediaTypeID = " & MediaTypeID
            Else
                For I = 0 To UBound(arrMediaFilter)
                    If Len(arrMediaFilter(I)) > 0 Then
                        If Len(strFilter) > 0 Then
                            strFilter = strFilter & " OR " & arrMediaFilter(I)
                        Else
                            strFilter = arrMediaFilter(I)
                        End If
                    End If
                Next
                If Len(strFilter) > 0 Then
                    strSQl = strSQl & " and (" & strFilter & ")"
                End If
            End If
            strSQl = strSQl & " ORDER BY ID, FK_DiscID, Sequence, MultiTrackSequence, ArtistSequence"
            ' Rows are merged per TrackID, giving one row per track with all its artists combined.
            rs = FormatAlbumArtistsForTrackOnRecordset((OpenRs))
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
#End Region

#Region "Wishlist By Artist Screen"
    ''' <summary> Select Wishlist with details for specific artist for wishlist screen </summary>
    Public Sub SelectWishlistDetailsForArtist(ByRef rs As ADODB.Recordset, ByVal ArtistSortName As String)
        ' Loads all rows of WishlistWithLookupData in release-year and album-name order. The
        ' ArtistSortName argument does not enter the query text, so the result is the same for
        ' every artist.
        Try
            Dim I As Int16 = 0
            Dim strFilter As String = ""
            rs = New ADODB.Recordset

            ' Wishlist.ID then ArtistSequence keeps each wishlist entry's artist rows adjacent and
            ' in sequence for the merge.
            strSQl = " SELECT * FROM WishlistWithLookupData ORDER BY Wishlist.ReleaseYear,Wishlist.AlbumName,Wishlist.ID, ArtistSequence"

            rs = FormatWishlistArtistsOnRecordset((OpenRs))
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    'SelectWishlistDetailsForArtist
    ''' <summary> Format Album Artist Records On Wishlist Movement Screen </summary>
    Public Function FormatWishlistArtistsOnRecordset(ByRef rs As ADODB.Recordset) As ADODB.Recordset
        ' Merge keyed on ID for wishlist rows. The accumulated text uses each row's
        ' ArtistRecordName, and the written values also depend on the ArtistName of the group's
        ' last row.
        FormatWishlistArtistsOnRecordset = Nothing
        Try
            Dim FK_DiscographyID As Int32
            Dim strArtistName, strArtistSortName As String
            Dim blnChangeID As Boolean
            Dim rs2 As ADODB.Recordset
            'Setup
            FK_DiscographyID = 0
            strArtistName = ""
            strArtistSortName = ""
            rs2 = New ADODB.Recordset
            blnChangeID = False
            'Create OnRecordSet for Related Artists
            CreateRecordset(rs, rs2)
            With rs2
                .Open()
            End With

            While True
                If rs.EOF Then
                    blnChangeID = True
                End If
                If Not blnChangeID Then
                    If FK_DiscographyID <> rs.Fields("ID").Value Then
                        blnChangeID = True
                    End If
                End If
                If blnChangeID = True And FK_DiscographyID <> 0 Then
                    rs.MovePrevious()
                    'Write Last Record To Recordset
                    AddRowToRecordset(rs, rs2)
                    ' When the last row's ArtistName is not blank, both ArtistRecordName and
                    ' ArtistSortName are set to the accumulated record names followed by ", " and
                    ' that ArtistName. For accumulated "Ann & Bob" and ArtistName "Cy" both fields
                    ' become "Ann & Bob, Cy". When ArtistName is blank, the two accumulated
                    ' strings are written as they are.
                    If Len(Trim$(rs.Fields("ArtistName").Value)) > 0 Then
                        If Len(Trim$(strArtistName)) > 0 Then
                            rs2.Fields("ArtistRecordName").Value = Trim$(strArtistName) & ", " & rs.Fields("ArtistName").Value
                            rs2.Fields("ArtistSortName").Value = Trim$(strArtistName) & ", " & rs.Fields("ArtistName").Value
                        Else
                            rs2.Fields("ArtistRecordName").Value = rs.Fields("ArtistName").Value
                            rs2.Fields("ArtistSortName").Value = rs.Fields("ArtistName").Value
                        End If
                    Else
                        rs2.Fields("ArtistRecordName").Value = Trim$(strArtistName)
                        rs2.Fields("ArtistSortName").Value = Trim$(strArtistSortName)
                    End If

                    rs.MoveNext()
                    strArtistName = ""
                    strArtistSortName = ""
                End If

                If rs.EOF Then 'Stop reading If Eof
                    Exit While
                End If
                FK_DiscographyID = rs.Fields("ID").Value
                'Add to strArtist name if ID changes
                strArtistName = strArtistName & rs.Fields("ArtistRole").Value & " " & rs.Fields("ArtistRecordName").Value
                strArtistSortName = strArtistSortName & rs.Fields("ArtistRole").Value & " " & rs.Fields("ArtistSortName").Value
                blnChangeID = False
                rs.MoveNext()
            End While
            FormatWishlistArtistsOnRecordset = rs2
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function
    'FormatWishlistArtistsOnRecordset
#End Region

#Region "Discography for Artist Screen"
    ''' <summary> Get Number Of Albums On Discography For Specific Artist </summary>
    Public Function GetNumberDiscographyAlbums(ByVal ArtistId As Int32) As Int32
        ' Counts rows in the cached rsDiscographyArtist whose FK_ArtistID matches, so it reflects
        ' the data as loaded by populateRS, not the current table. Any error returns 0.
        Try
            Dim lngCount As Int32 = 0

            ' Filter limits RecordCount to the matching rows without another query; ArtistId is
            ' numeric, so no quoting is needed.
            rsDiscographyArtist.Filter = "FK_ArtistID = " & ArtistId
            lngCount = rsDiscographyArtist.RecordCount
            ' The filter is always reset to none afterwards, which also removes any filter that
            ' was set on this shared recordset before the call.
            rsDiscographyArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
            GetNumberDiscographyAlbums = lngCount
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function

    ''' <summary> Get Number Of Albums For Specific Artist </summary>
    Public Function GetNumberAlbums(ByVal ArtistId As Int32) As Int32
        ' Same filtered count as GetNumberDiscographyAlbums, applied to the cached rsAlbumArtist.
        ' The shared recordset is left unfiltered afterwards.
        Try
            Dim lngCount As Int32 = 0

            rsAlbumArtist.Filter = "FK_ArtistID = " & ArtistId
            lngCount = rsAlbumArtist.RecordCount
            rsAlbumArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
            GetNumberAlbums = lngCount
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function
    'GetNumberAlbums

    ''' <summary> Select Discography Details For Specific Artist </summary>
    Public Sub SelectDiscographyWithDetailsForArtist(ByRef rs As ADODB.Recordset, ByVal ArtistID As Int32)
        ' Selects the discography rows for ArtistID and merges the artists of each entry into one
        ' row. No ORDER BY is given, so merging depends on the view returning rows with the same
        ' ID together.
        Try
            rs = New ADODB.Recordset
            strSQl = " SELECT * FROM DiscographyWithLookupData " & _
                               "WHERE ArtistId = " & ArtistID
            rs = FormatDiscographyArtistsOnRecordset((OpenRs))
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    'SelectDiscographyWithDetailsForArtist

    ''' <summary> Format Album Artist Records On Discography Screen </summary>
    Public Function FormatDiscographyArtistsOnRecordset(ByRef rs As ADODB.Recordset) As ADODB.Recordset
        ' Merge keyed on ID over discography rows, overwriting ArtistName and ArtistSortName with
        ' the combined role-and-name text of each group, in the same way as
        ' FormatAlbumArtistsOnRecordset.
        FormatDiscographyArtistsOnRecordset = Nothing
        Try
            Dim FK_DiscographyID As Int32
            Dim strArtistName, strArtistSortName As String
            Dim blnChangeID As Boolean
            Dim rs2 As ADODB.Recordset
            'Setup
            FK_DiscographyID = 0
            strArtistName = ""
            strArtistSortName = ""
            rs2 = New ADODB.Recordset
            blnChangeID = False
            'Create OnRecordSet for Related Artists
            CreateRecordset(rs, rs2)
            With rs2
                .Open()
            End With

            While True
                If rs.EOF Then
                    blnChangeID = True
                End If
                If Not blnChangeID Then
                    If FK_DiscographyID <> rs.Fields("ID").Value Then
                        blnChangeID = True
                    End If
                End If
                If blnChangeID = True And FK_DiscographyID <> 0 Then
                    rs.MovePrevious()
                    'Write Last Record To Recordset
                    AddRowToRecordset(rs, rs2)
                    rs2.Fields("ArtistName").Value = Trim$(strArtistName)
                    rs2.Fields("ArtistSortName").Value = Trim$(strArtistSortName)
                    rs.MoveNext()
                    strArtistName = ""
                    strArtistSortName = ""
                End If
                If rs.EOF Then 'Stop reading If Eof
                    Exit While
                End If
                FK_DiscographyID = rs.Fields("ID").Value
                'Add to strArtist name if ID changes
                strArtistName = strArtistName & rs.Fields("ArtistRole").Value & " " & rs.Fields("ArtistName").Value
                strArtistSortName = strArtistSortName & rs.Fields("ArtistRole").Value & " " & rs.Fields("ArtistSortName").Value
                blnChangeID = False
                rs.MoveNext()
            End While
            FormatDiscographyArtistsOnRecordset = rs2
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function
    'FormatDiscographyArtistsOnRecordset
#End Region

#Region "Maintain Multi Disc Albums Treeview"
    ''' <summary> Select Maintain Album Rs For Multi Disc Treeview </summary>
    Public Sub MaintainAlbumTreeviewRecordSelect(ByVal AlbumID As Int32)
        ' Fills the public rsTreeviewAlbum with the merged disc and track rows for AlbumID. If
        ' anything fails, including inside the format routine, which has no handler of its own,
        ' rsTreeviewAlbum stays the fresh unopened recordset from the first step.
        Try
            rsTreeviewAlbum = New ADODB.Recordset
            strSQl = " Select * from Treeview_MaintainDisc where AlbumId = " & AlbumID
            ' The detailed-report merge is used because Treeview_MaintainDisc can return discs
            ' with no track, whose null TrackID must not be merged with neighbouring rows.
            rsTreeviewAlbum = FormatReportAlbumByArtistDetailedRecordset((OpenRs()))
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    'MaintainAlbumTreeviewRecordSelect
#End Region

#Region "iTunes"
    ''' <summary> Select Track Details For Specific Album As Returned By Read iTunes RS </summary>
    Public Sub SelectITunesTrackDetails(ByRef rs As ADODB.Recordset, ByVal AlbumId As Int32)
        ' Reads the StartTrackNo and EndTrackNo of album AlbumId from the cached rsItunesAlbum and
        ' loads the ItunesTrack rows in that inclusive range. The album must be present in the
        ' cache; with no match, reading the fields at EOF raises into the handler.
        Try
            'Get Details
            rs = New ADODB.Recordset
            ' The filter makes the matching album the current row, so its two fields can be read
            ' without moving through the shared recordset.
            rsItunesAlbum.Filter = "Id = " & AlbumId
            strSQl = " SELECT * FROM ItunesTrack " & _
                     "WHERE TrackID >= " & rsItunesAlbum.Fields("StartTrackNo").Value & " and TrackID <= " & rsItunesAlbum.Fields("EndTrackNo").Value & " " & _
                     "ORDER BY TrackID"
            ' The filter is removed before opening the track query so other users of rsItunesAlbum
            ' see every row. With StartTrackNo 10 and EndTrackNo 21, tracks 10 to 21, twelve IDs,
            ' are selected.
            rsItunesAlbum.Filter = ADODB.FilterGroupEnum.adFilterNone
            rs = OpenRs()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    'SelectITunesTrackDetails
#End Region

#Region "MP3"
    ''' <summary> Select Track Details For Specific Album As Returned By Read MP3 RS </summary>
    Public Sub SelectMP3TrackDetails(ByRef rs As ADODB.Recordset, ByVal AlbumId As Int32)
        ' MP3 counterpart of SelectITunesTrackDetails: the range comes from the cached rsMP3Album
        ' and is applied to MP3Track. The album ID must exist in that cache.
        Try
            'Get Details
            rs = New ADODB.Recordset
            ' The filter selects the album's row so StartTrackNo and EndTrackNo come from it; it
            ' is cleared right after the SQL text is built.
            rsMP3Album.Filter = "Id = " & AlbumId
            strSQl = " SELECT * FROM MP3Track " & _
                     "WHERE TrackID >= " & rsMP3Album.Fields("StartTrackNo").Value & " and TrackID <= " & rsMP3Album.Fields("EndTrackNo").Value & " " & _
                     "ORDER BY TrackID"
            rsMP3Album.Filter = ADODB.FilterGroupEnum.adFilterNone
            rs = OpenRs()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    'SelectMP3TrackDetails
#End Region


    ''' <summary> Convert Recordset to datatable </summary>
    Public Function ConvertRecordSetToDataTable(ByVal rs As ADODB.Recordset, Optional ByVal AddImageColumn As Boolean = False) As DataTable

        ' Copies a recordset into a new DataTable named "dt": one column per field, typed from the
        ' ADO type name, then one row per record. Booleans become the text "a" for True and ""
        ' otherwise, so the matching columns are strings.
        Dim dt As New DataTable("dt")
        ' Field type names come from the enum's ToString, such as "adInteger", which is the form
        ' AddColumnToDataSet matches on.
        For Each fld As ADODB.Field In rs.Fields
            AddColumnToDataSet(dt, fld.Name, fld.Type.ToString)
        Next
        ' The optional Image column is a byte-array column that this routine never fills, so its
        ' cells stay DBNull.
        If AddImageColumn Then
            AddColumnToDataSet(dt, "Image", "adByte")
        End If
        'Add Rows
        If rs.RecordCount > 0 Then
            ' Reading starts from the first record whatever the current position. The recordset is
            ' left at EOF afterwards, so callers must move back before reading it again.
            rs.MoveFirst()
        End If
        Dim newrow As DataRow
        While Not rs.EOF
            newrow = dt.NewRow()
            For Each fld As ADODB.Field In rs.Fields
                ' A null boolean does not compare equal to True, so it also becomes "".
                If fld.Type.ToString = "adBoolean" Then
                    If fld.Value = True Then
                        newrow(fld.Name.ToString) = "a"
                    Else
                        newrow(fld.Name.ToString) = ""
                    End If
                Else
                    ' Other values are copied as they are, including DBNull, which the DataTable
                    ' accepts for these columns.
                    newrow(fld.Name.ToString) = fld.Value
                End If
            Next
            dt.Rows.Add(newrow)

            ' Without this step the While loop would never reach EOF.
            rs.MoveNext()
        End While
        Return dt
    End Function
    'ConvertRecordSetToDataTable

    ''' <summary> Add Column To the Datatable </summary>
    Public Sub AddColumnToDataSet(ByRef dt As DataTable, ByVal ColumnName As String, ByVal ColumnType As String)

        'Create Column
        Try
            ' Adds one writable, non-unique column named ColumnName whose .NET type is chosen from
            ' the ADO type name. Any failure, such as a duplicate name making Columns.Add throw,
            ' is ignored, so that column is simply absent.
            Dim column As DataColumn
            column = New DataColumn
            column = New DataColumn
            column.ColumnName = ColumnName
            column.ReadOnly = False
            column.Unique = False

            'Determine Type Of Column And Create Appropriately
            Select Case ColumnType
                Case "adInteger"
                    column.DataType = System.Type.GetType("System.Int32")
                Case "adVarWChar"
                    column.DataType = System.Type.GetType("System.String")
                Case "adLongVarWChar"
                    column.DataType = System.Type.GetType("System.String")
                Case "adDouble"
                    column.DataType = System.Type.GetType("System.Double")
                Case "adBoolean"
                    ' Boolean fields map to String because ConvertRecordSetToDataTable stores "a"
                    ' or "" in them, not True or False.
                    column.DataType = System.Type.GetType("System.String")
                Case "adByte"
                    column.DataType = System.Type.GetType("System.Byte[]")
                Case Else
                    ' Any type name not listed above, such as a date type, also gets a String
                    ' column.
                    column.DataType = System.Type.GetType("System.String")
            End Select
            dt.Columns.Add(column)
        Catch ex As Exception

        End Try
    End Sub
    'AddColumnToDataSet

    ''' <summary> Format Header On Single Recordset returned By GetAlbumDetailsForLostPrintScreen Function </summary>
    Public Sub CreateRecordset(ByVal rsOriginal As ADODB.Recordset, ByRef rsCreate As ADODB.Recordset)


        ' Appends to rsCreate one field for each field of rsOriginal, with the same name, type and
        ' defined size, all marked nullable. Fields can only be appended to a closed recordset, so
        ' this runs before rsCreate is opened, as the format routines do.
        Try
            'Add Headings To Recordset
            Dim strField As String = ""
            For Each fld As ADODB.Field In rsOriginal.Fields
                strField = fld.Name
                ' The ADODB field type is stored in an ADOX enum variable and passed back to
                ' Append. Both libraries use the same numeric values for these types.
                Dim FieldType As ADOX.DataTypeEnum = fld.Type
                Dim FieldSize As Integer = fld.DefinedSize
                If FieldType = ADOX.DataTypeEnum.adLongVarWChar Then
                    ' Long text fields are appended with a fixed size of 10000 characters instead
                    ' of their reported defined size.
                    FieldSize = 10000
                End If
                ' adFldIsNullable lets rows be added to the copy before every field has a value.
                rsCreate.Fields.Append(strField, FieldType, FieldSize, ADODB.FieldAttributeEnum.adFldIsNullable)
            Next

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    'CreateRecordSet

    ''' <summary> Add Row To Recordset To Create Output Recordset </summary>
    Public Sub AddRowToRecordset(ByRef rsOriginal As ADODB.Recordset, ByRef rsCreate As ADODB.Recordset)
        ' Adds a new row to rsCreate and copies each field of rsOriginal's current row into it by
        ' name. The new row stays current, so callers can overwrite fields, such as the combined
        ' artist names, straight afterwards.
        Try
            'Write Record To Recordset
            rsCreate.AddNew()
            ' The field names must match between the two recordsets, which CreateRecordset ensures
            ' when it built rsCreate from the same source.
            For Each fld As ADODB.Field In rsOriginal.Fields
                If IsDBNull(rsOriginal.Fields(fld.Name).Value) Then 'catch null values
                    ' Nulls are replaced: 0 for integer and double fields, "" for everything else.
                    ' The output therefore carries no null in those fields. For example, a null
                    ' Sequence becomes 0 and a null ArtistRole becomes "".
                    If fld.Type = ADODB.DataTypeEnum.adInteger Or fld.Type = ADODB.DataTypeEnum.adDouble Then
                        rsCreate.Fields(fld.Name).Value = 0
                    Else
                        rsCreate.Fields(fld.Name).Value = ""
                    End If
                Else
                    rsCreate.Fields(fld.Name).Value = rsOriginal.Fields(fld.Name).Value
                End If
            Next
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    'AddRowToRecordset

#End Region

#Region "Print Lost Screen"
    ''' <summary> Get Album Details For Print Lost Report </summary>
    Public Function CalculateFilter(ByVal arrFilter() As String, ByVal arrFilterField() As String) As Object
        ' Builds a prefix-match filter from two parallel arrays: arrFilter holds the typed values
        ' and arrFilterField the field names at the same index. arrFilterField must be at least as
        ' long as arrFilter. Returns "" when no pair has both parts filled.
        CalculateFilter = ""
        Try
            Dim I As Int32 = 0
            Dim strFilter As String = ""
            ' An index is used only when both the field name and the value are non-blank after
            ' trimming. Other indexes are skipped without leaving a gap in the text.
            For I = 0 To UBound(arrFilter)
                'Construct Filter
                If Len(Trim$(arrFilterField(I))) > 0 And Len(Trim$(arrFilter(I))) > 0 Then
                    If Len(Trim$(strFilter)) > 0 Then
                        ' Later conditions are joined with AND, and the '*' wildcard makes each a
                        ' starts-with match. Fields Name and Album with values "Abb" and "Blue"
                        ' give "Name LIKE 'Abb*' AND Album LIKE 'Blue*'".
                        strFilter = Trim$(strFilter) & " AND " & arrFilterField(I) & " LIKE '" & Trim$(FormatApostrophe(arrFilter(I))) & "*'"
                    Else
                        strFilter = arrFilterField(I) & " LIKE '" & Trim$(FormatApostrophe(arrFilter(I))) & "*'"
                    End If
                End If
            Next
            ' The result is returned as an Object holding the filter string, so callers can pass
            ' it straight to a recordset Filter.
            CalculateFilter = strFilter
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function
    'CalculateFilter
#End Region

End Module
'modDataAccess
