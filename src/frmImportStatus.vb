''' <summary>
''' Runs one of several import jobs while showing its progress, then records the outcome in a log
''' file. On load the form reads the shared strImportType, sets its caption, lays out its controls,
''' shows itself and calls Import, which dispatches to a lyrics, music or image routine. Each
''' routine walks its records or files, advances the progress bar, and sorts every item into the
''' Imported or Not Imported list through the AddTo helpers. Those helpers also fill three
''' form-level ArrayLists, which each routine writes to the log it opened with CreateLog once its
''' loop ends. All work runs on the UI thread, so DoEvents calls inside the loops let the Cancel and
''' Exit buttons set blnCancelled, which the outer loops test on each pass.
''' </summary>
Public Class frmImportStatus
    ''' <summary>
    ''' Set by the Cancel button, or by Exit while an import still runs. The outer loop of each
    ''' import routine tests it on every pass, so a cancel takes effect at the next item rather than
    ''' at once.
    ''' </summary>
    Dim blnCancelled As Boolean = False
    ''' <summary>
    ''' Set by Exit while Cancel is still enabled. Load closes the form only after Import returns
    ''' and the log has been written.
    ''' </summary>
    Dim blnExit As Boolean = False
    ''' <summary>
    ''' Shown in the Imported frame caption. The lyrics helper adds one per song, while the music
    ''' and image helper adds one only for each album or file header line.
    ''' </summary>
    Dim intNoImported As Integer = 0
    ''' <summary>
    ''' Incremented by both lyrics not-imported helpers, so songs whose lyrics were found but not
    ''' saved share this count with songs that had no lyrics found.
    ''' </summary>
    Dim intNoNotImported As Integer = 0
    ''' <summary>
    ''' Lines for the Imported section of the log. Lyrics entries are appended in processing order,
    ''' but AddToImportedMusic inserts at index 0, so music and image entries come out newest first.
    ''' </summary>
    Dim arrImportedLog As New ArrayList
    ''' <summary>
    ''' Filled only by AddToNotImportedButExist, which adds a name line followed by its source line,
    ''' so the log prints each source directly below its song.
    ''' </summary>
    Dim arrNotImportedButExistLog As New ArrayList
    ''' <summary>
    ''' Lines for the Not Imported section. Like arrImportedLog, it is appended for lyrics and
    ''' prepended for music and images.
    ''' </summary>
    Dim arrNotImportedLog As New ArrayList

    ''' <summary>
    ''' Restores the default cursor on close. Load switches to the wait cursor before the connection
    ''' check, so an early close for a missing connection would otherwise leave it set.
    ''' </summary>
    Private Sub frmImportLyricsStatus_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Me.Cursor = Cursors.Default
        Catch Exep As Exception
            ErrorProcess(Exep)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the form while hidden, makes it visible, then runs the whole import synchronously
    ''' inside this handler, so Load does not return until the import ends. The final label reflects
    ''' the first matching state: network failure, then cancellation, otherwise completion.
    ''' </summary>
    Private Sub frmImportLyricsStatus_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Hidden during setup, and made visible only after caption, layout, tooltips and
            ' centring are done.
            Me.Visible = False
            Me.Cursor = Cursors.WaitCursor
            Me.Icon = frmMain.Icon

            ' The caption comes from strImportType, with the selected album, artist or disc name
            ' appended where the job targets one; an unknown type is shown as is. The three lyrics
            ' jobs need a connection, so they close the form and leave Load before any import
            ' starts when IsConnectedToInternet returns False.
            Select Case strImportType
                Case "Import Lyrics For All Songs"
                    Me.Text = "Import Lyrics For All Songs"
                    If IsConnectedToInternet(True) = False Then Me.Close() : Exit Sub
                Case "Import Lyrics For Album"
                    Me.Text = "Import Lyrics For Album - " & clsSelectedAlbum.Name
                    If IsConnectedToInternet(True) = False Then Me.Close() : Exit Sub
                Case "Import Lyrics For Artist"
                    Me.Text = "Import Lyrics For Artist - " & clsSelectedArtist.Name
                    If IsConnectedToInternet(True) = False Then Me.Close() : Exit Sub
                Case "Import Music"
                    Me.Text = "Import Music"
                Case "Import Music For Disc"
                    Me.Text = "Import Music For Disc - " & clsSelectedAlbum.Name & " - " & clsSelectedDisc.Name
                Case "Import Music For Album"
                    Me.Text = "Import Music For Album - " & clsSelectedAlbum.Name
                Case "Import Music For Artist"
                    Me.Text = "Import Music For Artist - " & clsSelectedArtist.Name
                Case "Import Images"
                    Me.Text = "Import Images"
                Case Else
                    Me.Text = strImportType
            End Select

            ' Runs before SizeAndPositionControls, so the explicit sizes and positions set there
            ' take precedence over anything FormatForm sets on the same properties.
            FormatForm(Me)
            Me.SizeAndPositionControls()

            Me.SetTooltipText()
            ' Comes after SizeAndPositionControls, which placed the form at frmMain's top-left
            ' corner. Any centring applied here replaces that position.
            Me.CenterToParent()
            Me.Cursor = Cursors.Default
            ' Becoming visible and pumping messages once lets the form paint before Import
            ' occupies the UI thread for the whole run.
            Me.Visible = True
            My.Application.DoEvents()
            ' Blocks until the chosen routine ends. Cancellation and network failure end the loops
            ' early, but the routine still writes its log afterwards.
            Import() '<------------------------Call the main process

            ' blnNetworkFailiure is shared outside this form and is cleared here after being
            ' reported. Otherwise the next lyrics import would find it still set, and its loop
            ' condition would stop at once.
            If blnNetworkFailiure Then
                Me.lblProgress.Text = "Network Faliure"
                blnNetworkFailiure = False
            ElseIf blnCancelled = True Then
                Me.lblProgress.Text = "Cancelled"
            Else
                Me.lblProgress.Text = "Complete"
            End If

            ' Completes an Exit pressed during the import. btnExit_Click only sets the flags while
            ' Cancel is enabled, so the actual close happens here, after the routine has written
            ' its log.
            If blnExit Then Me.Close()

        Catch Exep As Exception
            ErrorProcess(Exep)
        End Try
    End Sub

    ''' <summary>
    ''' Lays out every control in pixels from the client size downward. The status frame fills the
    ''' client area above the button row, the progress bar and label sit at its top, and the two
    ''' list frames split the remaining height side by side. With a client width of 770, the status
    ''' frame is 756 wide, the bar and label 742, and each list frame (756 - 21) / 2 = 367.5, which
    ''' the conversion to Integer rounds to 368.
    ''' </summary>
    Private Sub SizeAndPositionControls()
        Try
            ' Twice BorderSize and the system caption height are subtracted from 736, so the
            ' client height shrinks as those window metrics grow while the width stays 770.
            Me.ClientSize = New Size(770, 736 - (2 * BorderSize) - SystemInformation.CaptionHeight)
            ' Starts at frmMain's top-left; Load calls CenterToParent afterwards.
            Me.Left = frmMain.Left
            Me.Top = frmMain.Top

            Me.fraImportStatus.Width = Me.ClientSize.Width - 14
            ' Leaves 7 pixels of side margins in total, 3 at the top and 24 for the button row
            ' below. With client height H, the frame is H - 41 tall.
            Me.fraImportStatus.Height = Me.ClientSize.Height - 14 - 3 - 24
            Me.fraImportStatus.Left = 7
            Me.fraImportStatus.Top = 3

            Me.pbrImportProgress.Top = 15
            Me.pbrImportProgress.Left = 7
            Me.pbrImportProgress.Width = fraImportStatus.Width - 14
            Me.lblProgress.Width = fraImportStatus.Width - 14
            Me.lblProgress.Height = 21
            Me.lblProgress.Left = 7
            ' The label sits 7 pixels under the bar, whatever height the bar was given.
            Me.lblProgress.Top = Me.pbrImportProgress.Top + Me.pbrImportProgress.Height + 7
            Me.lblProgress.TextAlign = ContentAlignment.MiddleRight

            ' The 21 pixels are three 7-pixel gaps: the left margin, the gap between the two
            ' frames and the right margin.
            Me.fraImported.Width = (fraImportStatus.Width - 21) / 2
            Me.fraImported.Top = Me.lblProgress.Top + Me.lblProgress.Height + 7
            Me.fraImported.Left = 7
            ' Fills the frame height below the label and keeps a 7-pixel bottom margin.
            Me.fraImported.Height = fraImportStatus.Height - Me.fraImported.Top - 7
            Me.rtbImported.Width = Me.fraImported.Width - 14
            ' 20 pixels leave room for the frame caption at the top, and 7 more form the bottom
            ' margin inside the frame.
            Me.rtbImported.Height = Me.fraImported.Height - 20 - 7
            Me.rtbImported.Left = 7
            Me.rtbImported.Top = 20

            Me.fraNotImported.Width = (fraImportStatus.Width - 21) / 2
            Me.fraNotImported.Top = Me.lblProgress.Top + Me.lblProgress.Height + 7
            ' Placed 7 pixels to the right of the Imported frame.
            Me.fraNotImported.Left = Me.fraImported.Left + Me.fraImported.Width + 7
            ' Uses fraImported.Top, which has the same value as fraNotImported.Top set above, so
            ' both list frames end up the same height.
            Me.fraNotImported.Height = fraImportStatus.Height - Me.fraImported.Top - 7
            Me.rtbNotImported.Width = Me.fraNotImported.Width - 14
            Me.rtbNotImported.Height = Me.fraNotImported.Height - 20 - 7
            Me.rtbNotImported.Left = 7
            Me.rtbNotImported.Top = 20

            Me.btnCancel.Width = 57
            Me.btnCancel.Height = 24
            Me.btnExit.Width = 57
            Me.btnExit.Height = 24

            ' Hidden until an import finishes; ShowViewLogButton then shows it if logging is
            ' enabled.
            Me.btnViewLog.Visible = False

            ' 171 is three 57-pixel buttons and 40 is two 20-pixel gaps, so the row of Cancel,
            ' Exit and View Log is centred on the form's outer width, even while View Log is still
            ' hidden.
            Me.btnCancel.Left = (Me.Width - 171 - 40) / 2
            Me.btnExit.Left = btnCancel.Left + btnCancel.Width + 20
            Me.btnViewLog.Left = btnExit.Left + btnExit.Width + 20

            ' The button row starts 7 pixels below the status frame, inside the 24 pixels reserved
            ' for it.
            Me.btnCancel.Top = fraImportStatus.Top + fraImportStatus.Height + 7
            Me.btnExit.Top = btnCancel.Top
            Me.btnViewLog.Top = btnExit.Top

        Catch Exep As Exception
            ErrorProcess(Exep)
        End Try
    End Sub

    ''' <summary>
    ''' Assigns hover text to the three buttons through ttp.
    ''' </summary>
    Private Sub SetTooltipText()
        Try
            ttp.SetToolTip(Me.btnViewLog, "View Log")
            ttp.SetToolTip(Me.btnExit, "Exit")
            ttp.SetToolTip(Me.btnCancel, "Cancel")
        Catch Exep As Exception
            ErrorProcess(Exep)
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches on strImportType to the matching routine, passing the shared selections and
    ''' import settings. Each recognised type then decides the View Log button's visibility. Cancel
    ''' is disabled afterwards whatever the outcome, which is how btnExit_Click tells that no import
    ''' is still running.
    ''' </summary>
    Private Sub Import()
        Try
            Select Case strImportType
                Case "Import Lyrics For All Songs"
                    Call ImportLyricsSongAll()
                    Call ShowViewLogButton()
                Case "Import Lyrics For Album"
                    Call ImportLyricsAlbum(clsSelectedAlbum.ID)
                    Call ShowViewLogButton()
                Case "Import Lyrics For Artist"
                    Call ImportLyricsArtist()
                    Call ShowViewLogButton()
                Case "Import Music For Album"
                    ' The music routines build file paths by appending names straight onto
                    ' strImportDirectory, so it needs a trailing directory separator for those
                    ' paths to resolve.
                    Call ImportMusicAlbum(clsSelectedAlbum.ID, strImportDirectory, strImportMusicFormat)
                    Call ShowViewLogButton()
                Case "Import Music For Disc"
                    Call ImportMusicDisc(clsSelectedDisc.ID, strImportDirectory, strImportMusicFormat)
                    Call ShowViewLogButton()
                Case "Import Music For Artist"
                    Call ImportMusicArtist(clsSelectedArtist.ID, strImportDirectory, strImportMusicFormat, arrImportImageKey)
                    Call ShowViewLogButton()
                Case "Import Music"
                    Call ImportMusic(strImportDirectory, strImportMusicFormat, arrImportImageKey)
                    Call ShowViewLogButton()
                Case "Import Images"
                    Call ImportImages(strImportDirectory, intImportImageNoDigits, arrImportImageKey)
                    Call ShowViewLogButton()
                Case Else
                    ' Reached only for a type with no import routine; Load has already used the
                    ' raw type as the caption.
                    Call DisplayErrorMessageBox("ERROR", "WHY HAVE WE GOT HERE", "WHY HAVE WE GOT HERE", MsgBoxStyle.Critical)
            End Select
            Me.btnCancel.Enabled = False
            Me.Cursor = Cursors.Default
        Catch Exep As Exception
            ErrorProcess(Exep)
        End Try
    End Sub

    ''' <summary>
    ''' Called after each recognised import, so the log can be opened only when isLoggingEnabled
    ''' reports that logging is on.
    ''' </summary>
    Private Sub ShowViewLogButton()
        Try
            If isLoggingEnabled() Then
                Me.btnViewLog.Visible = True
            Else
                Me.btnViewLog.Visible = False
            End If
        Catch Exep As Exception
            ErrorProcess(Exep)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up lyrics for every song whose Lyrics field is empty, highest ID first, and classifies
    ''' each result. GetLyricsArtistUnknown receives the song ID and returns whether it succeeded.
    ''' The list entries are then built from clsSelectedArtist, clsSelectedSong and the shared
    ''' blnLyricsExist, so those globals carry the details of the latest lookup. The log is written
    ''' after the loop from the three form-level lists.
    ''' </summary>
    Private Sub ImportLyricsSongAll()
        Try
            ' Used afterwards only as the index for the three log loops.
            Dim intCountImported As Integer = 0

            'create the log
            Call CreateLog("Lyrics\", My.Application.Info.Title & " Import Lyrics Log.txt")

            'get records
            strSQl = "SELECT * FROM Song WHERE len(Lyrics) = 0 ORDER BY ID DESC"
            rsTemp = SelectGenericSQL(strSQl)

            'set progress bar maximum
            Me.pbrImportProgress.Maximum = rsTemp.RecordCount

            ' Ends on the last song, on Cancel, or when a lookup sets blnNetworkFailiure. Each
            ' pass moves the cursor and the progress bar by exactly one, so a full run leaves the
            ' bar at RecordCount.
            While Not (rsTemp.EOF Or blnCancelled Or blnNetworkFailiure)

                'initialise lyrics fetched call by reference 
                blnLyricsExist = False

                ' Repeats the query's empty-lyrics test on the current row. A row that fails it
                ' gets no list entry but still advances the progress bar.
                If Len(rsTemp.Fields("Lyrics").Value) = 0 Then
                    ' A True result counts as imported. Otherwise blnLyricsExist separates lyrics
                    ' that were located but not saved, which are listed with
                    ' clsSelectedSong.LyricSource, from songs for which nothing was found.
                    If GetLyricsArtistUnknown(CType(rsTemp.Fields("Id").Value, Integer), True, False, False) Then
                        Call AddToImported(rsTemp.Fields("Name").Value, clsSelectedArtist.Name)
                    Else
                        If blnLyricsExist Then
                            Call AddToNotImportedButExist(rsTemp.Fields("Name").Value, clsSelectedArtist.Name, clsSelectedSong.LyricSource)
                        Else
                            Call AddToNotImported(rsTemp.Fields("Name").Value, clsSelectedArtist.Name)
                        End If
                    End If
                End If

                rsTemp.MoveNext()
                Call UpdateProgress()
                My.Application.DoEvents()
                ' Runs after the entry for this song has been added and the UI refreshed, so the
                ' artist is reset only once its name has been used.
                Call ResetArtistClass(clsSelectedArtist)

            End While

            ' The selected song class still holds the last song looked up; it is reset once,
            ' before the log is written.
            Call ResetSongClass(clsSelectedSong)

            ' The wait cursor and the Creating Log label cover the log writing; Load replaces the
            ' label text when Import returns.
            Me.Cursor = Cursors.WaitCursor
            Me.lblProgress.Text = "Creating Log"

            'create log for this import
            Call WriteToLog("")
            ' Three sections follow. Each has a title and an underline, then the matching list in
            ' its stored order, with blank lines between sections and a closing timestamp.
            Call WriteToLog("Lyrics Imported")
            Call WriteToLog("---------------")

            ' When a list is empty the loop runs from 0 to -1 and never executes, leaving the
            ' section title with nothing under it.
            For intCountImported = 0 To arrImportedLog.Count - 1
                Call WriteToLog(arrImportedLog.Item(intCountImported).ToString)
            Next

            Call WriteToLog("")
            Call WriteToLog("Lyrics Found That Cannot Be Imported")
            Call WriteToLog("------------------------------------")

            ' This list holds pairs of lines, name then source, so each source prints directly
            ' below its song.
            For intCountImported = 0 To arrNotImportedButExistLog.Count - 1
                Call WriteToLog(arrNotImportedButExistLog.Item(intCountImported).ToString)
            Next

            Call WriteToLog("")
            Call WriteToLog("Lyrics Not Imported")
            Call WriteToLog("-------------------")

            For intCountImported = 0 To arrNotImportedLog.Count - 1
                Call WriteToLog(arrNotImportedLog.Item(intCountImported).ToString)
            Next

            Call WriteToLog("")
            Call WriteToLog("Finished " & Date.Now)

        Catch Exep As Exception
            ErrorProcess(Exep)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up lyrics for each song track on one album in track sequence, trying every artist
    ''' credited on a track until one lookup succeeds. It works through the shared rsAlbum, rsTrack,
    ''' rsTrackArtist and rsArtist recordsets by setting their Filter, and clears those filters at
    ''' the end so the recordsets are left unfiltered.
    ''' </summary>
    Private Sub ImportLyricsAlbum(ByVal AlbumId As Integer)
        Try
            Dim strFilter As String = ""
            Dim strSort As String = ""
            Dim intTrackRecCount As Integer = 0
            Dim intCountImported As Integer = 0
            ' Set True for each track and turned False only when the song's lyrics are empty. This
            ' lets the outcome step tell an already-filled song apart from a failed lookup.
            Dim blnTrackHasLyrics As Boolean = False
            ' Declared outside the loop and reset at the end of each pass, so a success on one
            ' track cannot mark the next.
            Dim blnLyricsFound As Boolean


            ' The album filter is set only long enough to read the name for the log file name,
            ' with illegal file characters replaced, and is then removed.
            rsAlbum.Filter = "Id = " & AlbumId
            Call CreateLog("Lyrics\", My.Application.Info.Title & " Import Lyrics Log - " & ReplaceIllegalFileCharacters(rsAlbum.Fields("Name").Value) & ".txt")
            rsAlbum.Filter = ADODB.FilterGroupEnum.adFilterNone

            ' FK_SongID > 0 keeps only tracks linked to a song, because each track's song is
            ' loaded by that key.
            strFilter = "FK_AlbumID = " & AlbumId & " and FK_SongID > 0"
            strSort = "Sequence"
            rsTrack.Filter = strFilter
            rsTrack.Sort = strSort
            ' One progress step per track, taken whether or not a lookup happened.
            Me.pbrImportProgress.Maximum = rsTrack.RecordCount

            While Not (rsTrack.EOF Or blnCancelled Or blnNetworkFailiure)
                ' Reset for each track before PopulateSongClass loads the song behind FK_SongID
                ' into clsSelectedSong.
                blnTrackHasLyrics = True

                'initialise lyrics fetched call by reference 
                blnLyricsExist = False

                'populate the song class
                Call PopulateSongClass(clsSelectedSong, rsTrack.Fields("FK_SongID").Value)

                If Len(clsSelectedSong.Lyrics) = 0 Then
                    blnTrackHasLyrics = False

                    ' Limits rsTrackArtist to the artists credited on this track. The inner loop
                    ' stops at the first artist for whom GetLyrics returns True.
                    rsTrackArtist.Filter = "FK_TrackID = " & rsTrack.Fields("ID").Value

                    'fetch the lyrics
                    While Not (rsTrackArtist.EOF Or blnCancelled Or blnNetworkFailiure)
                        ' Positions rsArtist on the credited artist, so its name can be passed to
                        ' GetLyrics and later shown in the list entry.
                        rsArtist.Filter = "ID = " & rsTrackArtist.Fields("FK_ArtistID").Value

                        ' GetLyrics takes the artist name and the song name. A True result is
                        ' followed at once by MaintainSongRecord, which writes the song record.
                        blnLyricsFound = GetLyrics(rsArtist.Fields("Name").Value, clsSelectedSong.Name)
                        If blnLyricsFound Then
                            Call MaintainSongRecord(False, True, Nothing, Nothing)

                            ' Rebuilds rsTrack's filter and sort, which puts it back on the first
                            ' record, then moves forward by the number of tracks already handled.
                            ' For the third track intTrackRecCount is 2, so Move(2) from the first
                            ' record lands on the third again, and the outer loop's MoveNext
                            ' continues with the fourth.
                            rsTrack.Filter = strFilter
                            rsTrack.Sort = strSort
                            rsTrack.Move(intTrackRecCount)

                            Exit While
                        End If


                        ' DoEvents between artists keeps Cancel responsive while a multi-artist
                        ' track is tried artist by artist.
                        My.Application.DoEvents()
                        rsTrackArtist.MoveNext()
                    End While

                End If

                ' The artist shown is the one rsArtist is on after the inner loop: the successful
                ' artist, or the last one tried when every lookup failed.
                If blnLyricsFound Then
                    Call AddToImported(clsSelectedSong.Name, rsArtist.Fields("Name").Value)
                Else
                    If blnLyricsExist Then
                        Call AddToNotImportedButExist(clsSelectedSong.Name, rsArtist.Fields("Name").Value, clsSelectedSong.LyricSource)
                    Else
                        ' The lyrics field was not empty, so no lookup ran, and the song is listed
                        ' as not imported with the note has lyrics.
                        If blnTrackHasLyrics Then
                            Call AddToNotImported(clsSelectedSong.Name, "has lyrics")
                        Else
                            Call AddToNotImported(clsSelectedSong.Name, rsArtist.Fields("Name").Value)
                        End If
                    End If
                End If

                Call UpdateProgress()
                My.Application.DoEvents()
                rsTrack.MoveNext()
                ' Counts handled tracks for the repositioning step after a successful save.
                intTrackRecCount += 1
                blnLyricsFound = False

            End While

            ' Clearing the three filters leaves the shared recordsets unfiltered after this
            ' routine.
            rsTrack.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsTrackArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone

            Call ResetSongClass(clsSelectedSong)

            'create log of this import
            Call WriteToLog("")
            Call WriteToLog("Lyrics Imported")
            Call WriteToLog("---------------")

            For intCountImported = 0 To arrImportedLog.Count - 1
                Call WriteToLog(arrImportedLog.Item(intCountImported).ToString)
            Next

            Call WriteToLog("")
            Call WriteToLog("Lyrics Found That Cannot Be Imported")
            Call WriteToLog("------------------------------------")

            For intCountImported = 0 To arrNotImportedButExistLog.Count - 1
                Call WriteToLog(arrNotImportedButExistLog.Item(intCountImported).ToString)
            Next

            Call WriteToLog("")
            Call WriteToLog("Lyrics Not Imported")
            Call WriteToLog("-------------------")

            For intCountImported = 0 To arrNotImportedLog.Count - 1
                Call WriteToLog(arrNotImportedLog.Item(intCountImported).ToString)
            Next

            Call WriteToLog("")
            Call WriteToLog("Finished " & Date.Now)

        Catch Exep As Exception
            ErrorProcess(Exep)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up lyrics for the selected artist's songs listed in Treeview_Artist_Song_NoLyrics. It
    ''' passes the selected artist's name and each song's name to GetLyrics and saves successful
    ''' results through MaintainSongRecord. Each song lands in one of the three lists, and those
    ''' lists are then written to a log named after the artist, with illegal file characters
    ''' replaced.
    ''' </summary>
    Private Sub ImportLyricsArtist()
        Try
            Dim blnLyricsFound As Boolean = False
            ' A recordset for this run's song list only; it is replaced by the result of
            ' SelectGenericSQL and dropped after the loop.
            Dim rsSongsByArtistNoLyrics As New ADODB.Recordset
            Dim intCountImported As Integer = 0
            ' The artist ID is concatenated into the SQL as a number. The loop reads a SongID
            ' column from each row of this view to load the song.
            Dim strSQL As String = " SELECT * FROM Treeview_Artist_Song_NoLyrics WHERE ArtistID = " & clsSelectedArtist.ID

            'create the log
            Call CreateLog("Lyrics\", My.Application.Info.Title & " Import Lyrics Log - " & ReplaceIllegalFileCharacters(clsSelectedArtist.Name) & ".txt")

            rsSongsByArtistNoLyrics = SelectGenericSQL(strSQL)

            'set progress bar maximum
            Me.pbrImportProgress.Maximum = rsSongsByArtistNoLyrics.RecordCount

            While Not (rsSongsByArtistNoLyrics.EOF Or blnCancelled Or blnNetworkFailiure)

                'initialise lyrics fetched call by reference 
                blnLyricsExist = False

                'populate the song class
                Call PopulateSongClass(clsSelectedSong, rsSongsByArtistNoLyrics.Fields("SongID").Value)

                ' Trimmed, so lyrics made only of spaces still count as missing. A song with real
                ' lyrics gets no lookup; with blnLyricsFound and blnLyricsExist both False, it
                ' ends up in the Not Imported list.
                If Len(Trim(clsSelectedSong.Lyrics)) = 0 Then
                    blnLyricsFound = GetLyrics(clsSelectedArtist.Name, clsSelectedSong.Name)

                    'save the lyrics to the database
                    If blnLyricsFound Then
                        Call MaintainSongRecord(False, True, Nothing, Nothing)
                    End If
                End If

                ' Every entry carries the selected artist's name, not a per-track credit.
                If blnLyricsFound Then
                    Call AddToImported(clsSelectedSong.Name, clsSelectedArtist.Name)
                Else
                    If blnLyricsExist Then
                        Call AddToNotImportedButExist(clsSelectedSong.Name, clsSelectedArtist.Name, clsSelectedSong.LyricSource)
                    Else
                        Call AddToNotImported(clsSelectedSong.Name, clsSelectedArtist.Name)
                    End If
                End If

                Call UpdateProgress()
                My.Application.DoEvents()

                rsSongsByArtistNoLyrics.MoveNext()
                ' Reset after each song so the next song starts without an earlier success.
                blnLyricsFound = False
            End While

            rsSongsByArtistNoLyrics = Nothing

            'create log of this import
            Call WriteToLog("")
            Call WriteToLog("Lyrics Imported")
            Call WriteToLog("---------------")

            For intCountImported = 0 To arrImportedLog.Count - 1
                Call WriteToLog(arrImportedLog.Item(intCountImported).ToString)
            Next

            Call WriteToLog("")
            Call WriteToLog("Lyrics Found That Cannot Be Imported")
            Call WriteToLog("------------------------------------")

            For intCountImported = 0 To arrNotImportedButExistLog.Count - 1
                Call WriteToLog(arrNotImportedButExistLog.Item(intCountImported).ToString)
            Next

            Call WriteToLog("")
            Call WriteToLog("Lyrics Not Imported")
            Call WriteToLog("-------------------")

            For intCountImported = 0 To arrNotImportedLog.Count - 1
                Call WriteToLog(arrNotImportedLog.Item(intCountImported).ToString)
            Next

            Call WriteToLog("")
            Call WriteToLog("Finished " & Date.Now)

        Catch Exep As Exception
            ErrorProcess(Exep)
        End Try
    End Sub

    ''' <summary>
    ''' Links audio files in one directory to the song tracks of one disc by position. When the
    ''' number of files with the chosen extension equals the number of eligible tracks, the files
    ''' sorted by name are paired with the tracks sorted by sequence, and each track's
    ''' MediaDirectory and MediaFileName are set. When the counts differ, no record changes and
    ''' every track is listed as not imported. Results are shown under the selected album's name and
    ''' written to the music log.
    ''' </summary>
    Private Sub ImportMusicDisc(ByVal DiscID As Integer, ByVal strDirectoryToImport As String, ByVal strMusicFormat As String)
        Try
            Dim intFileCounter As Integer = 0
            Dim strNewDirectoryToImport As String = ""
            ' Together with blnReplaceExisiting, makes the replace question appear at most once
            ' per run; the first answer applies to every later track that already has media.
            Dim blnReplaceAsked As Boolean = False
            Dim strYesNo As String = ""
            Dim blnReplaceExisiting As Boolean = False
            Dim arrColImportedMusic As New ArrayList
            Dim arrColNotImportedMusic As New ArrayList
            ' Records whether the music folder can be used. Once the create question has been
            ' answered, which blnCreateMusicDir tracks, that answer stays in force for the
            ' remaining tracks.
            Dim blnCreatedMusicDir As Boolean = False
            Dim blnCreateMusicDir As Boolean = False
            Dim dirInfoImport As IO.DirectoryInfo = Nothing
            Dim arrfileinfoMusicFiles() As IO.FileInfo = Nothing
            Dim arrstrDirectoryToImport() As String = Nothing

            'create the log
            Call CreateLog("Music\", My.Application.Info.Title & " Import Music Log.txt")

            'set progress bar maximum
            dirInfoImport = My.Computer.FileSystem.GetDirectoryInfo(strDirectoryToImport)

            With rsTrack
                ' Only tracks with MultiTrackSequence 0 and a linked song take part, so the track
                ' count compared with the file count covers those rows alone.
                .Filter = "FK_DiscID = " & DiscID & " and MultiTrackSequence = 0 and FK_SongID > 0"
                .Sort = "FK_DiscID, Sequence, Multitracksequence"

                Me.pbrImportProgress.Maximum = rsTrack.RecordCount

                ' The pairing is purely positional, so the counts must match exactly. A disc with
                ' 12 eligible tracks needs exactly 12 files matching * followed by the format
                ' string; with 11 or 13 files, no track is touched.
                If dirInfoImport.GetFiles("*" & strMusicFormat).Length = .RecordCount Then
                    ' File i is later attached to track i, so the files' name order has to follow
                    ' the track order. With unpadded numbers, names 1, 2 up to 10 sort as 1, 10, 2
                    ' under this ordinal comparer, which would give the second track the tenth
                    ' file; zero-padded names such as 01, 02 keep the order.
                    arrfileinfoMusicFiles = dirInfoImport.GetFiles("*" & strMusicFormat).OrderBy(Function(f) f.Name, StringComparer.OrdinalIgnoreCase).ToArray()

                    ' Only this loop checks blnCancelled. A cancel leaves the remaining tracks out
                    ' of both lists.
                    While Not (.EOF Or blnCancelled)

                        'track already has music
                        If Len(Trim(.Fields("MediaDirectory").Value)) > 0 And Len(Trim(.Fields("MediaFilename").Value)) > 0 Then
                            If blnReplaceAsked = False Then
                                strYesNo = DisplayMessagebox("Import Music For Album", "Replace existing music?", MsgBoxStyle.YesNo)
                                If strYesNo = vbYes Then
                                    blnReplaceExisiting = True
                                Else
                                    blnReplaceExisiting = False
                                End If
                                blnReplaceAsked = True
                            End If
                        End If

                        ' Imported when both fields are blank or the user agreed to replace. A
                        ' track with only one of the two fields filled is imported only after a
                        ' Yes to replacing.
                        If (Len(Trim(.Fields("MediaDirectory").Value)) = 0 And Len(Trim(.Fields("MediaFilename").Value)) = 0) Or blnReplaceExisiting Then

                            'if the file locaiton has been specified copy to the music folder before importing
                            If clsReferenceData.CopyImportedMusicToMusicFolder Then

                                'check that the music directroy exisit
                                If IO.Directory.Exists(clsReferenceData.MusicDirectory) Then
                                    ' An existing music folder is used as it is. A missing one can
                                    ' be created only when its drive root exists, and the create
                                    ' question is asked once per run.
                                    blnCreatedMusicDir = True
                                Else

                                    'if drive exists the try to create the directory
                                    If IO.Directory.Exists(IO.Directory.GetDirectoryRoot(clsReferenceData.MusicDirectory)) Then

                                        'ask to create the directory once only
                                        If blnCreateMusicDir = False Then
                                            ' A Yes answer only sets blnCreatedMusicDir; the album
                                            ' folder path is then passed to CreateDir below.
                                            strYesNo = DisplayMessagebox("Import Music For Album", "The music folder does not exist" & vbCrLf & "Create the music folder", MsgBoxStyle.YesNo)
                                            If strYesNo = vbYes Then
                                                blnCreatedMusicDir = True
                                            Else
                                                blnCreatedMusicDir = False
                                            End If
                                            blnCreateMusicDir = True
                                        End If
                                    Else
                                        'if not possible directory does not exisit cannont import
                                        blnCreatedMusicDir = False
                                    End If
                                End If

                                If blnCreatedMusicDir Then
                                    ' The album folder name is the second-to-last element, which
                                    ' relies on the trailing separator. Rips\Album1\ splits into
                                    ' Rips, Album1 and an empty string, so index UBound - 1 gives
                                    ' Album1 and the target becomes MusicDirectory followed by
                                    ' Album1\.
                                    arrstrDirectoryToImport = strDirectoryToImport.Split("\"c, IO.Path.DirectorySeparatorChar)
                                    strNewDirectoryToImport = clsReferenceData.MusicDirectory & arrstrDirectoryToImport(UBound(arrstrDirectoryToImport) - 1) & "\"

                                    ' The copy happens only when CreateDir returns True. A file of
                                    ' the same name already in the target is kept and reused
                                    ' instead of being overwritten.
                                    If CreateDir(strNewDirectoryToImport) Then

                                        'if file not already in music folder add it
                                        If Not IO.File.Exists(strNewDirectoryToImport & arrfileinfoMusicFiles(intFileCounter).Name) Then
                                            ' The source path is the import directory string
                                            ' followed by the file name, so it also relies on the
                                            ' trailing separator.
                                            IO.File.Copy(strDirectoryToImport & arrfileinfoMusicFiles(intFileCounter).Name, strNewDirectoryToImport & arrfileinfoMusicFiles(intFileCounter).Name)
                                        End If
                                    End If
                                End If

                            Else
                                ' Without copying, the track points at the import directory
                                ' itself.
                                strNewDirectoryToImport = strDirectoryToImport
                            End If

                            ' The name is queued for display before the record is written. If
                            ' Update raises, ErrorProcess receives the exception and the rest of
                            ' the routine, log included, does not run.
                            arrColImportedMusic.Add(.Fields("Name").Value)

                            .Fields("MediaDirectory").Value = strNewDirectoryToImport
                            .Fields("MediaFileName").Value = arrfileinfoMusicFiles(intFileCounter).Name
                            .Update()
                            trackMinorUpdate()
                        Else
                            arrColNotImportedMusic.Add(.Fields("Name").Value)
                        End If

                        Call UpdateProgress()
                        ' Advanced on every pass, including skipped tracks, so file i always stays
                        ' paired with track i.
                        intFileCounter += 1
                        rsTrack.MoveNext()

                        My.Application.DoEvents()

                    End While
                Else
                    ' Count mismatch: every eligible track is listed as not imported and advances
                    ' the bar. This loop does not check blnCancelled.
                    While Not rsTrack.EOF
                        arrColNotImportedMusic.Add(.Fields("Name").Value)
                        Call UpdateProgress()
                        rsTrack.MoveNext()
                    End While
                End If

            End With

            'add messages to display in fields
            If arrColImportedMusic.Count > 0 Then
                ' Each line goes on top of the list, so walking the array backwards leaves the
                ' tracks in their original order, and the album name added last ends up above
                ' them. For tracks A, B, C, the lines read album, A, B, C.
                For intFileCounter = arrColImportedMusic.Count - 1 To 0 Step -1
                    Call AddToImportedMusic(vbTab & arrColImportedMusic.Item(intFileCounter), "", False)
                Next

                ' Only this header line passes True, so the Imported count rises by one per disc,
                ' not per track.
                Call AddToImportedMusic(clsSelectedAlbum.Name, "", True)
            End If

            If arrColNotImportedMusic.Count > 0 Then
                For intFileCounter = arrColNotImportedMusic.Count - 1 To 0 Step -1
                    Call AddToNotImportedMusic(vbTab & arrColNotImportedMusic.Item(intFileCounter), "", False)
                Next

                Call AddToNotImportedMusic(clsSelectedAlbum.Name, "", True)
            End If

            'create log for this import
            Me.Cursor = Cursors.WaitCursor
            ' Set before the log is written; Load overwrites it once Import returns.
            Me.lblProgress.Text = "Creating Log"

            ' The section titles say Albums. The lines under them are the album headers and
            ' tab-indented track names stored by the music helpers.
            Call WriteToLog("Albums Imported")
            Call WriteToLog("---------------")

            For intFileCounter = 0 To arrImportedLog.Count - 1
                Call WriteToLog(arrImportedLog.Item(intFileCounter).ToString)
            Next

            Call WriteToLog("")
            Call WriteToLog("Albums Not Imported")
            Call WriteToLog("-------------------")

            For intFileCounter = 0 To arrNotImportedLog.Count - 1
                Call WriteToLog(arrNotImportedLog.Item(intFileCounter).ToString)
            Next

            Call WriteToLog("")
            Call WriteToLog("Finished " & Date.Now)

            ' rsAlbum is not filtered in this routine; both recordsets are left unfiltered.
            rsAlbum.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsTrack.Filter = ADODB.FilterGroupEnum.adFilterNone

        Catch Exep As Exception
            ErrorProcess(Exep)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same positional pairing as the disc import, applied to every eligible track of the
    ''' album across all its discs. Tracks are ordered by disc, then sequence, and the file count in
    ''' the single import directory must equal that track count. A two-disc album of 10 and 8 tracks
    ''' needs 18 files, the first 10 in name order going to the disc whose FK_DiscID sorts first.
    ''' </summary>
    Private Sub ImportMusicAlbum(ByVal AlbumID As Integer, ByVal strDirectoryToImport As String, ByVal strMusicFormat As String)
        Try
            Dim intFileCounter As Integer = 0
            Dim strNewDirectoryToImport As String = ""
            Dim blnReplaceAsked As Boolean = False
            Dim strYesNo As String = ""
            Dim blnReplaceExisiting As Boolean = False
            Dim arrColImportedMusic As New ArrayList
            Dim arrColNotImportedMusic As New ArrayList
            Dim blnCreatedMusicDir As Boolean = False
            Dim blnCreateMusicDir As Boolean = False
            Dim dirInfoImport As IO.DirectoryInfo = Nothing
            Dim arrfileinfoMusicFiles() As IO.FileInfo = Nothing
            Dim arrstrDirectoryToImport() As String = Nothing

            'create the log
            Call CreateLog("Music\", My.Application.Info.Title & " Import Music Log.txt")

            'set progress bar maximum
            dirInfoImport = My.Computer.FileSystem.GetDirectoryInfo(strDirectoryToImport)

            With rsTrack
                ' Selecting by album instead of by disc is the only difference in track selection
                ' from the disc import.
                .Filter = "FK_AlbumId = " & AlbumID & " and MultiTrackSequence = 0 and FK_SongID > 0"
                .Sort = "FK_DiscID, Sequence, Multitracksequence"

                Me.pbrImportProgress.Maximum = rsTrack.RecordCount

                ' On a mismatch, the fallback below lists every track as not imported and leaves
                ' all records unchanged.
                If dirInfoImport.GetFiles("*" & strMusicFormat).Length = .RecordCount Then
                    arrfileinfoMusicFiles = dirInfoImport.GetFiles("*" & strMusicFormat).OrderBy(Function(f) f.Name, StringComparer.OrdinalIgnoreCase).ToArray()

                    While Not (.EOF Or blnCancelled)

                        'track already has music
                        If Len(Trim(.Fields("MediaDirectory").Value)) > 0 And Len(Trim(.Fields("MediaFilename").Value)) > 0 Then
                            ' The question appears at the first track that already has both media
                            ' fields set. Earlier tracks were decided without it, so a track with
                            ' only one field filled before that point is not imported.
                            If blnReplaceAsked = False Then
                                strYesNo = DisplayMessagebox("Import Music For Album", "Replace existing music?", MsgBoxStyle.YesNo)
                                If strYesNo = vbYes Then
                                    blnReplaceExisiting = True
                                Else
                                    blnReplaceExisiting = False
                                End If
                                blnReplaceAsked = True
                            End If
                        End If

                        ' After a No, tracks with existing media keep their values and go to the
                        ' Not Imported list.
                        If (Len(Trim(.Fields("MediaDirectory").Value)) = 0 And Len(Trim(.Fields("MediaFilename").Value)) = 0) Or blnReplaceExisiting Then

                            'if the file locaiton has been specified copy to the music folder before importing
                            If clsReferenceData.CopyImportedMusicToMusicFolder Then

                                'check that the music directroy exisit
                                If IO.Directory.Exists(clsReferenceData.MusicDirectory) Then
                                    blnCreatedMusicDir = True
                                Else

                                    'if drive exists the try to create the directory
                                    If IO.Directory.Exists(IO.Directory.GetDirectoryRoot(clsReferenceData.MusicDirectory)) Then

                                        'ask to create the directory once only
                                        If blnCreateMusicDir = False Then
                                            ' The answer is remembered, and the question is not
                                            ' asked again for the rest of the run.
                                            strYesNo = DisplayMessagebox("Import Music For Album", "The music folder does not exist" & vbCrLf & "Create the music folder", MsgBoxStyle.YesNo)
                                            If strYesNo = vbYes Then
                                                blnCreatedMusicDir = True
                                            Else
                                                blnCreatedMusicDir = False
                                            End If
                                            blnCreateMusicDir = True
                                        End If
                                    Else
                                        'if not possible directory does not exisit cannont import
                                        blnCreatedMusicDir = False
                                    End If
                                End If

                                If blnCreatedMusicDir Then
                                    arrstrDirectoryToImport = strDirectoryToImport.Split("\"c, IO.Path.DirectorySeparatorChar)
                                    ' Uses the import directory's own last folder name, so all
                                    ' files of the album go into a single folder under
                                    ' MusicDirectory, whatever disc they belong to.
                                    strNewDirectoryToImport = clsReferenceData.MusicDirectory & arrstrDirectoryToImport(UBound(arrstrDirectoryToImport) - 1) & "\"

                                    If CreateDir(strNewDirectoryToImport) Then

                                        'if file not already in music folder add it
                                        If Not IO.File.Exists(strNewDirectoryToImport & arrfileinfoMusicFiles(intFileCounter).Name) Then
                                            IO.File.Copy(strDirectoryToImport & arrfileinfoMusicFiles(intFileCounter).Name, strNewDirectoryToImport & arrfileinfoMusicFiles(intFileCounter).Name)
                                        End If
                                    End If
                                End If

                            Else
                                strNewDirectoryToImport = strDirectoryToImport
                            End If

                            ' Names collected here are shown only after the loop, grouped under
                            ' the album name.
                            arrColImportedMusic.Add(.Fields("Name").Value)

                            .Fields("MediaDirectory").Value = strNewDirectoryToImport
                            .Fields("MediaFileName").Value = arrfileinfoMusicFiles(intFileCounter).Name
                            .Update()
                            trackMinorUpdate()
                        Else
                            arrColNotImportedMusic.Add(.Fields("Name").Value)
                        End If

                        Call UpdateProgress()
                        ' Advanced for every track, imported or not, so the file index and the
                        ' track position stay aligned.
                        intFileCounter += 1
                        rsTrack.MoveNext()

                        My.Application.DoEvents()

                    End While
                Else
                    While Not rsTrack.EOF
                        arrColNotImportedMusic.Add(.Fields("Name").Value)
                        Call UpdateProgress()
                        rsTrack.MoveNext()
                    End While
                End If

            End With

            'add messages to display in fields
            If arrColImportedMusic.Count > 0 Then
                ' The reverse walk combined with insertion at the top keeps the track order
                ' beneath the album header.
                For intFileCounter = arrColImportedMusic.Count - 1 To 0 Step -1
                    Call AddToImportedMusic(vbTab & arrColImportedMusic.Item(intFileCounter), "", False)
                Next

                Call AddToImportedMusic(clsSelectedAlbum.Name, "", True)
            End If

            If arrColNotImportedMusic.Count > 0 Then
                For intFileCounter = arrColNotImportedMusic.Count - 1 To 0 Step -1
                    Call AddToNotImportedMusic(vbTab & arrColNotImportedMusic.Item(intFileCounter), "", False)
                Next

                Call AddToNotImportedMusic(clsSelectedAlbum.Name, "", True)
            End If

            'create log for this import
            Me.Cursor = Cursors.WaitCursor
            Me.lblProgress.Text = "Creating Log"

            Call WriteToLog("Albums Imported")
            Call WriteToLog("---------------")

            For intFileCounter = 0 To arrImportedLog.Count - 1
                Call WriteToLog(arrImportedLog.Item(intFileCounter).ToString)
            Next

            Call WriteToLog("")
            Call WriteToLog("Albums Not Imported")
            Call WriteToLog("-------------------")

            For intFileCounter = 0 To arrNotImportedLog.Count - 1
                Call WriteToLog(arrNotImportedLog.Item(intFileCounter).ToString)
            Next

            Call WriteToLog("")
            Call WriteToLog("Finished " & Date.Now)

            rsAlbum.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsTrack.Filter = ADODB.FilterGroupEnum.adFilterNone

        Catch Exep As Exception
            ErrorProcess(Exep)
        End Try
    End Sub

    ''' <summary>
    ''' Links music files to the selected artist's albums one album at a time. For each album it
    ''' finds a folder named after the album under the import directory and pairs that folder's
    ''' files with the album's eligible tracks by position. The album list comes from
    ''' AlbumWithLookupData, filtered by artist and optionally by image keys. Each album advances
    ''' the progress bar once and adds its own header to the lists.
    ''' </summary>
    Private Sub ImportMusicArtist(ByVal ArtistID As Integer, ByVal strDirectoryToImport As String, ByVal strMusicFormat As String, ByVal arrImageKey() As String)
        Try
            Dim blnCreatedMusicDir As Boolean = False
            Dim blnCreateMusicDir As Boolean = False
            Dim arrColImportedMusic As New ArrayList
            Dim arrColNotImportedMusic As New ArrayList
            Dim intFieldCounter As Integer = 0
            Dim intFileCounter As Integer = 0
            Dim strFileNameForLog As String = ""
            Dim blnReplaceAsked As Boolean = False
            Dim strYesNo As String = ""
            Dim blnReplaceExisiting As Boolean = False
            Dim strNewDirectoryToImport As String = ""

            Dim arrdirInfoImportAlbumMusic() As IO.DirectoryInfo = Nothing
            Dim dirInfoImport As IO.DirectoryInfo = Nothing
            Dim dirinfoArtistFolder As IO.DirectoryInfo = Nothing
            Dim arrfileinfoMusicFiles() As IO.FileInfo = Nothing
            Dim intArtistCounter As Integer
            Dim strFilterAlbumStringSQL As String = ""
            Dim strFilterAlbumStringSQLTemp As String = ""
            Dim strArtistMusicDirName As String = ""
            Dim strFileCatagoryMatch As String
            Dim strStringSQL As String = ""
            Dim intViewCounter As Integer

            ' With a missing source, the user is told and the form is closed before any log is
            ' created.
            If Not IO.Directory.Exists(strDirectoryToImport) Then
                Call DisplayMessagebox("Import Music", "The directory to import music from does not exist.", MsgBoxStyle.OkOnly)
                Me.Close()
                Exit Sub
            End If

            strStringSQL = ""
            strFilterAlbumStringSQL = ""
            strFilterAlbumStringSQLTemp = ""

            'create the log
            Call CreateLog("Music\", My.Application.Info.Title & " Import Music Log.txt")

            'setup the query to get the albums for this imported dir specified
            strStringSQL = "SELECT DISTINCT ID, Name, ArtistSortName FROM AlbumWithLookupData Where ArtistID = " & ArtistID
            strFilterAlbumStringSQLTemp = ""

            ' Builds an OR chain of ImageKey tests. Keys a and b give ImageKey = 'a' or ImageKey =
            ' 'b', because the joiner is empty on the first pass and ' or' afterwards. A single
            ' key of <All> adds no filter, while any other single key adds one test. Each key goes
            ' through FormatApostrophe before it is quoted.
            If arrImageKey.Length > 1 Then
                For intFieldCounter = LBound(arrImageKey) To UBound(arrImageKey)
                    strFilterAlbumStringSQLTemp = Trim(strFilterAlbumStringSQLTemp) & strFilterAlbumStringSQL & " ImageKey = '" & FormatApostrophe(arrImageKey(intFieldCounter).ToString) & "'"
                    strFilterAlbumStringSQL = " or"
                Next
            Else
                If arrImageKey(0) <> "<All>" Then
                    strFilterAlbumStringSQLTemp = Trim(strFilterAlbumStringSQLTemp) & strFilterAlbumStringSQL & " ImageKey = '" & FormatApostrophe(arrImageKey(0).ToString) & "'"
                End If
            End If

            If Len(strFilterAlbumStringSQLTemp) > 0 Then
                ' The chain is wrapped in parentheses, so its ORs stay inside the ArtistID
                ' condition.
                strStringSQL = Trim(strStringSQL) & " and (" & strFilterAlbumStringSQLTemp & ") "
            End If

            rsImportFiles = SelectGenericSQL(strStringSQL)
            ' Albums are processed in name order.
            rsImportFiles.Sort = "Name"

            'show the number of albums to impprt in the progress bar
            Me.pbrImportProgress.Maximum = rsImportFiles.RecordCount

            ' This value is replaced for every album inside the loop.
            dirInfoImport = My.Computer.FileSystem.GetDirectoryInfo(strDirectoryToImport)

            While Not (rsImportFiles.EOF Or blnCancelled)
                strFileNameForLog = rsImportFiles.Fields("Name").Value
                ' The shared rsTrack is refiltered for each album, with the same eligibility rule
                ' as the disc and album imports.
                rsTrack.Filter = "FK_AlbumId = " & rsImportFiles.Fields("ID").Value & " and MultiTrackSequence = 0  and FK_SongID > 0"
                rsTrack.Sort = "FK_DiscID, Sequence, Multitracksequence"
                ' Folder names are the trimmed artist sort name and album name, with illegal file
                ' characters replaced.
                strArtistMusicDirName = ReplaceIllegalFileCharacters(Trim(rsImportFiles.Fields("ArtistSortName").Value))
                strFileCatagoryMatch = ReplaceIllegalFileCharacters(Trim(rsImportFiles.Fields("Name").Value))
                ' The first choice is the album folder inside an artist folder, searched from that
                ' artist folder. If it is missing, the album folder directly under the import
                ' directory is used, and the import directory becomes the search root. For artist
                ' Band, album Live and import directory Rips\, Rips\Band\Live\ is tried before
                ' Rips\Live\.
                dirinfoArtistFolder = My.Computer.FileSystem.GetDirectoryInfo(strDirectoryToImport & strArtistMusicDirName & "\" & strFileCatagoryMatch & "\")
                dirInfoImport = My.Computer.FileSystem.GetDirectoryInfo(strDirectoryToImport & strArtistMusicDirName & "\")

                'rectify if there is not (or is) an aritst foler for this album
                If dirinfoArtistFolder.Exists = False Then
                    dirinfoArtistFolder = My.Computer.FileSystem.GetDirectoryInfo(strDirectoryToImport & strFileCatagoryMatch & "\")
                    dirInfoImport = My.Computer.FileSystem.GetDirectoryInfo(strDirectoryToImport)
                End If

                If dirinfoArtistFolder.Exists Then

                    'get all the possible music dirs 
                    arrdirInfoImportAlbumMusic = dirInfoImport.GetDirectories(strFileCatagoryMatch)

                    If arrdirInfoImportAlbumMusic.Length > 0 Then

                        'if some folders mathc the album name select the first one that does
                        For intArtistCounter = 0 To arrdirInfoImportAlbumMusic.Length - 1
                            ' The first candidate whose file count equals the track count is used,
                            ' and the For loop exits after the pairing. A candidate with the wrong
                            ' count is passed over.
                            dirinfoArtistFolder = My.Computer.FileSystem.GetDirectoryInfo(arrdirInfoImportAlbumMusic(intArtistCounter).FullName)

                            'only add the music for non multi-disc, non multi-track songs
                            If dirinfoArtistFolder.GetFiles("*" & strMusicFormat).Length = rsTrack.RecordCount Then
                                ' Sorted as in the other music imports, so file i pairs with track
                                ' i; intFileCounter restarts at 0 for each album.
                                arrfileinfoMusicFiles = dirinfoArtistFolder.GetFiles("*" & strMusicFormat).OrderBy(Function(f) f.Name, StringComparer.OrdinalIgnoreCase).ToArray()
                                intFileCounter = 0

                                'add the music file to a dir
                                While Not rsTrack.EOF

                                    'track already has music
                                    If Len(Trim(rsTrack.Fields("MediaDirectory").Value)) > 0 And Len(Trim(rsTrack.Fields("MediaFilename").Value)) > 0 Then
                                        ' The replace answer is kept across albums, so one
                                        ' question covers the artist's whole run.
                                        If blnReplaceAsked = False Then
                                            strYesNo = DisplayMessagebox("Import Music For Artist", "Replace existing music?", MsgBoxStyle.YesNo)
                                            If strYesNo = vbYes Then
                                                blnReplaceExisiting = True
                                            Else
                                                blnReplaceExisiting = False
                                            End If
                                            blnReplaceAsked = True
                                        End If
                                    End If

                                    If (Len(Trim(rsTrack.Fields("MediaDirectory").Value)) = 0 And Len(Trim(rsTrack.Fields("MediaFilename").Value)) = 0) Or blnReplaceExisiting Then

                                        'if the file locaiton has been specified copy to the music folder before importing
                                        If clsReferenceData.CopyImportedMusicToMusicFolder Then

                                            'check that the music directroy exisit
                                            If IO.Directory.Exists(clsReferenceData.MusicDirectory) Then
                                                blnCreatedMusicDir = True
                                            Else

                                                'if drive exists the try to create the directory
                                                If IO.Directory.Exists(IO.Directory.GetDirectoryRoot(clsReferenceData.MusicDirectory)) Then

                                                    'ask to create the directory once only
                                                    If blnCreateMusicDir = False Then
                                                        strYesNo = DisplayMessagebox("Import Music For Album", "The music folder does not exist" & vbCrLf & "Create the music folder", MsgBoxStyle.YesNo)
                                                        If strYesNo = vbYes Then
                                                            blnCreatedMusicDir = True
                                                        Else
                                                            blnCreatedMusicDir = False
                                                        End If
                                                        blnCreateMusicDir = True
                                                    End If
                                                Else
                                                    'if not possible directory does not exisit cannont import
                                                    blnCreatedMusicDir = False
                                                End If
                                            End If

                                            If blnCreatedMusicDir Then
                                                ' The destination is a folder named after the
                                                ' candidate album folder, under MusicDirectory.
                                                strNewDirectoryToImport = clsReferenceData.MusicDirectory & arrdirInfoImportAlbumMusic(intArtistCounter).Name & "\"

                                                If CreateDir(strNewDirectoryToImport) Then

                                                    'if file not already in music folder add it
                                                    If Not IO.File.Exists(strNewDirectoryToImport & arrfileinfoMusicFiles(intFileCounter).Name) Then
                                                        ' Copies from the candidate folder, joined with an
                                                        ' explicit separator. A file of the same name
                                                        ' already at the destination is reused.
                                                        IO.File.Copy(arrdirInfoImportAlbumMusic(intArtistCounter).FullName & "\" & arrfileinfoMusicFiles(intFileCounter).Name, strNewDirectoryToImport & arrfileinfoMusicFiles(intFileCounter).Name)
                                                    End If
                                                End If
                                            Else
                                                ' If the music folder cannot be used, the track
                                                ' points at the file where it already is.
                                                strNewDirectoryToImport = arrdirInfoImportAlbumMusic(intArtistCounter).FullName & "\"
                                            End If

                                        Else
                                            strNewDirectoryToImport = arrdirInfoImportAlbumMusic(intArtistCounter).FullName & "\"
                                        End If

                                        rsTrack.Fields("MediaDirectory").Value = strNewDirectoryToImport
                                        rsTrack.Fields("MediaFileName").Value = arrfileinfoMusicFiles(intFileCounter).Name
                                        rsTrack.Update()
                                        ' Added after the update, so a failing Update leaves the
                                        ' name off the list.
                                        arrColImportedMusic.Add(rsTrack.Fields("Name").Value)
                                    Else
                                        arrColNotImportedMusic.Add(rsTrack.Fields("Name").Value)
                                    End If

                                    intFileCounter += 1
                                    rsTrack.MoveNext()
                                End While

                                'added all music to the dir so exit this loop
                                Exit For
                            Else
                                ' Tracks are listed as not imported only once the last candidate
                                ' has also failed the count test, so they appear once rather than
                                ' once per candidate.
                                If intArtistCounter = arrdirInfoImportAlbumMusic.Length - 1 Then
                                    While Not rsTrack.EOF
                                        arrColNotImportedMusic.Add(rsTrack.Fields("Name").Value)
                                        rsTrack.MoveNext()
                                    End While
                                End If
                            End If
                        Next
                    Else
                        ' No folder matched the album name pattern, so all tracks are listed as
                        ' not imported.
                        While Not rsTrack.EOF
                            arrColNotImportedMusic.Add(rsTrack.Fields("Name").Value)
                            rsTrack.MoveNext()
                        End While
                    End If
                Else
                    ' Neither possible album folder exists.
                    While Not rsTrack.EOF
                        arrColNotImportedMusic.Add(rsTrack.Fields("Name").Value)
                        rsTrack.MoveNext()
                    End While

                End If

                'get next album to import
                Call UpdateProgress()

                ' The per-album lists become display lines under the album name, with the newest
                ' album at the top, and are then cleared for the next album.
                If arrColImportedMusic.Count > 0 Then
                    For intFileCounter = arrColImportedMusic.Count - 1 To 0 Step -1
                        Call AddToImportedMusic(vbTab & arrColImportedMusic.Item(intFileCounter), "", False)
                    Next

                    Call AddToImportedMusic(strFileNameForLog, "", True)
                End If

                If arrColNotImportedMusic.Count > 0 Then
                    For intFileCounter = arrColNotImportedMusic.Count - 1 To 0 Step -1
                        Call AddToNotImportedMusic(vbTab & arrColNotImportedMusic.Item(intFileCounter), "", False)
                    Next

                    Call AddToNotImportedMusic(strFileNameForLog, "", True)
                End If

                arrColImportedMusic.Clear()
                arrColNotImportedMusic.Clear()

                My.Application.DoEvents()

                rsImportFiles.MoveNext()
            End While

            'create log for this import
            Me.Cursor = Cursors.WaitCursor
            Me.lblProgress.Text = "Creating Log"

            Call WriteToLog("Albums Imported")
            Call WriteToLog("---------------")

            For intViewCounter = 0 To arrImportedLog.Count - 1
                Call WriteToLog(arrImportedLog.Item(intViewCounter).ToString)
            Next

            Call WriteToLog("")
            Call WriteToLog("Albums Not Imported")
            Call WriteToLog("-------------------")

            For intViewCounter = 0 To arrNotImportedLog.Count - 1
                Call WriteToLog(arrNotImportedLog.Item(intViewCounter).ToString)
            Next

            Call WriteToLog("")
            Call WriteToLog("Finished " & Date.Now)

            ''clean up memory
            rsAlbum.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsTrack.Filter = ADODB.FilterGroupEnum.adFilterNone
            ' Closed after its last use in this run; ImportMusic and ImportImages each assign it
            ' afresh.
            rsImportFiles.Close()

        Catch Exep As Exception
            ErrorProcess(Exep)
        End Try
    End Sub


    ''' <summary>
    ''' Scans the whole library for albums that still have tracks without a media directory, and
    ''' links music to them the same way the artist import does. The difference is that a track with
    ''' existing media is never replaced, and no replace question is asked.
    ''' </summary>
    Private Sub ImportMusic(ByVal strDirectoryToImport As String, ByVal strMusicFormat As String, ByVal arrImageKey() As String)
        Try
            Dim blnCreatedMusicDir As Boolean = False
            Dim blnCreateMusicDir As Boolean = False
            Dim arrColImportedMusic As New ArrayList
            Dim arrColNotImportedMusic As New ArrayList
            Dim intFieldCounter As Integer = 0
            Dim intFileCounter As Integer = 0
            Dim strFileNameForLog As String = ""
            Dim strYesNo As String = ""
            Dim strNewDirectoryToImport As String = ""

            Dim arrdirInfoImportAlbumMusic() As IO.DirectoryInfo = Nothing
            Dim dirInfoImport As IO.DirectoryInfo = Nothing
            Dim dirinfoArtistFolder As IO.DirectoryInfo = Nothing
            Dim arrfileinfoMusicFiles() As IO.FileInfo = Nothing
            Dim intArtistCounter As Integer
            Dim strFilterAlbumStringSQL As String = ""
            Dim strFilterAlbumStringSQLTemp As String = ""
            Dim strArtistMusicDirName As String = ""
            Dim strFileCatagoryMatch As String
            Dim strStringSQL As String = ""
            Dim intViewCounter As Integer

            ' With a missing source, the user is told and the form is closed, with no log created.
            If Not IO.Directory.Exists(strDirectoryToImport) Then
                Call DisplayMessagebox("Import Music", "The directory to import music from does not exist.", MsgBoxStyle.OkOnly)
                Me.Close()
                Exit Sub
            End If

            strStringSQL = ""
            strFilterAlbumStringSQL = ""
            strFilterAlbumStringSQLTemp = ""

            'create the log
            Call CreateLog("Music\", My.Application.Info.Title & " Import Music Log.txt")

            'setup the query to get the albums for this imported dir specified
            strStringSQL = "SELECT DISTINCT ID, Name, ArtistSortName FROM AlbumWithLookupData WHERE ID IN (SELECT FK_ALBUMID FROM track WHERE len(trim(mediadirectory)) = 0 AND MultiTrackSequence = 0)"
            strFilterAlbumStringSQLTemp = ""

            ' Uses the same ImageKey chain as the artist import, joined to the album condition
            ' with AND.
            If arrImageKey.Length > 1 Then
                For intFieldCounter = LBound(arrImageKey) To UBound(arrImageKey)
                    strFilterAlbumStringSQLTemp = Trim(strFilterAlbumStringSQLTemp) & strFilterAlbumStringSQL & " ImageKey = '" & FormatApostrophe(arrImageKey(intFieldCounter).ToString) & "'"
                    strFilterAlbumStringSQL = " or"
                Next
            Else
                If arrImageKey(0) <> "<All>" Then
                    strFilterAlbumStringSQLTemp = Trim(strFilterAlbumStringSQLTemp) & strFilterAlbumStringSQL & " ImageKey = '" & FormatApostrophe(arrImageKey(0).ToString) & "'"
                End If
            End If

            If Len(strFilterAlbumStringSQLTemp) > 0 Then
                strStringSQL = Trim(strStringSQL) & " AND (" & strFilterAlbumStringSQLTemp & ") "
            End If

            rsImportFiles = SelectGenericSQL(strStringSQL)
            rsImportFiles.Sort = "Name"

            'show the number of albums to impprt in the progress bar
            Me.pbrImportProgress.Maximum = rsImportFiles.RecordCount

            ' Only this outer loop checks blnCancelled, so an album already started is finished
            ' before the loop ends.
            While Not (rsImportFiles.EOF Or blnCancelled)
                strFileNameForLog = rsImportFiles.Fields("Name").Value
                rsTrack.Filter = "FK_AlbumId = " & rsImportFiles.Fields("ID").Value & " and MultiTrackSequence = 0 and FK_SongID > 0"
                rsTrack.Sort = "FK_DiscID, Sequence, Multitracksequence"
                strArtistMusicDirName = ReplaceIllegalFileCharacters(Trim(rsImportFiles.Fields("ArtistSortName").Value))
                strFileCatagoryMatch = ReplaceIllegalFileCharacters(Trim(rsImportFiles.Fields("Name").Value))
                dirinfoArtistFolder = My.Computer.FileSystem.GetDirectoryInfo(strDirectoryToImport & strArtistMusicDirName & "\" & strFileCatagoryMatch & "\")
                dirInfoImport = My.Computer.FileSystem.GetDirectoryInfo(strDirectoryToImport & strArtistMusicDirName & "\")

                'rectify if there is not (or is) an aritst foler for this album
                If dirinfoArtistFolder.Exists = False Then
                    dirinfoArtistFolder = My.Computer.FileSystem.GetDirectoryInfo(strDirectoryToImport & strFileCatagoryMatch & "\")
                    dirInfoImport = My.Computer.FileSystem.GetDirectoryInfo(strDirectoryToImport)
                End If

                If dirinfoArtistFolder.Exists Then

                    'get all the possible music dirs 
                    arrdirInfoImportAlbumMusic = dirInfoImport.GetDirectories(strFileCatagoryMatch)

                    If arrdirInfoImportAlbumMusic.Length > 0 Then

                        'if some folders mathc the album name select the first one that does
                        For intArtistCounter = 0 To arrdirInfoImportAlbumMusic.Length - 1
                            dirinfoArtistFolder = My.Computer.FileSystem.GetDirectoryInfo(arrdirInfoImportAlbumMusic(intArtistCounter).FullName)

                            'only add the music for non multi-disc, non multi-track songs
                            If dirinfoArtistFolder.GetFiles("*" & strMusicFormat).Length = rsTrack.RecordCount Then
                                arrfileinfoMusicFiles = dirinfoArtistFolder.GetFiles("*" & strMusicFormat).OrderBy(Function(f) f.Name, StringComparer.OrdinalIgnoreCase).ToArray()
                                intFileCounter = 0

                                'add the music file to a dir
                                While Not rsTrack.EOF

                                    ' Only tracks with both fields blank get a file. The file
                                    ' counter still advances for the others, so positions stay
                                    ' aligned.
                                    If Len(Trim(rsTrack.Fields("MediaDirectory").Value)) = 0 And Len(Trim(rsTrack.Fields("MediaFilename").Value)) = 0 Then


                                        'if the file locaiton has been specified copy to the music folder before importing
                                        If clsReferenceData.CopyImportedMusicToMusicFolder Then

                                            'check that the music directroy exisit
                                            If IO.Directory.Exists(clsReferenceData.MusicDirectory) Then
                                                blnCreatedMusicDir = True
                                            Else

                                                'if drive exists the try to create the directory
                                                If IO.Directory.Exists(IO.Directory.GetDirectoryRoot(clsReferenceData.MusicDirectory)) Then

                                                    'ask to create the directory once only
                                                    If blnCreateMusicDir = False Then
                                                        ' Asked once per run; the answer applies to all
                                                        ' remaining albums.
                                                        strYesNo = DisplayMessagebox("Import Music For Album", "The music folder does not exist" & vbCrLf & "Create the music folder", MsgBoxStyle.YesNo)
                                                        If strYesNo = vbYes Then
                                                            blnCreatedMusicDir = True
                                                        Else
                                                            blnCreatedMusicDir = False
                                                        End If
                                                        blnCreateMusicDir = True
                                                    End If
                                                Else
                                                    'if not possible directory does not exisit cannont import
                                                    blnCreatedMusicDir = False
                                                End If
                                            End If

                                            If blnCreatedMusicDir Then
                                                strNewDirectoryToImport = clsReferenceData.MusicDirectory & arrdirInfoImportAlbumMusic(intArtistCounter).Name & "\"

                                                If CreateDir(strNewDirectoryToImport) Then

                                                    'if file not already in music folder add it
                                                    If Not IO.File.Exists(strNewDirectoryToImport & arrfileinfoMusicFiles(intFileCounter).Name) Then
                                                        ' The copy source is the candidate album folder, not
                                                        ' the import root.
                                                        IO.File.Copy(arrdirInfoImportAlbumMusic(intArtistCounter).FullName & "\" & arrfileinfoMusicFiles(intFileCounter).Name, strNewDirectoryToImport & arrfileinfoMusicFiles(intFileCounter).Name)
                                                    End If
                                                End If
                                            Else
                                                strNewDirectoryToImport = arrdirInfoImportAlbumMusic(intArtistCounter).FullName & "\"
                                            End If

                                        Else
                                            strNewDirectoryToImport = arrdirInfoImportAlbumMusic(intArtistCounter).FullName & "\"
                                        End If

                                        rsTrack.Fields("MediaDirectory").Value = strNewDirectoryToImport
                                        rsTrack.Fields("MediaFileName").Value = arrfileinfoMusicFiles(intFileCounter).Name
                                        rsTrack.Update()
                                        arrColImportedMusic.Add(rsTrack.Fields("Name").Value)
                                    Else
                                        arrColNotImportedMusic.Add(rsTrack.Fields("Name").Value)
                                    End If

                                    intFileCounter += 1
                                    rsTrack.MoveNext()
                                End While

                                'added all music to the dir so exit this loop
                                Exit For
                            Else
                                If intArtistCounter = arrdirInfoImportAlbumMusic.Length - 1 Then
                                    While Not rsTrack.EOF
                                        arrColNotImportedMusic.Add(rsTrack.Fields("Name").Value)
                                        rsTrack.MoveNext()
                                    End While
                                End If
                            End If
                        Next
                    Else
                        While Not rsTrack.EOF
                            arrColNotImportedMusic.Add(rsTrack.Fields("Name").Value)
                            rsTrack.MoveNext()
                        End While
                    End If
                Else
                    While Not rsTrack.EOF
                        arrColNotImportedMusic.Add(rsTrack.Fields("Name").Value)
                        rsTrack.MoveNext()
                    End While

                End If

                'get next album to import
                Call UpdateProgress()

                If arrColImportedMusic.Count > 0 Then
                    For intFileCounter = arrColImportedMusic.Count - 1 To 0 Step -1
                        Call AddToImportedMusic(vbTab & arrColImportedMusic.Item(intFileCounter), "", False)
                    Next

                    Call AddToImportedMusic(strFileNameForLog, "", True)
                End If

                If arrColNotImportedMusic.Count > 0 Then
                    For intFileCounter = arrColNotImportedMusic.Count - 1 To 0 Step -1
                        Call AddToNotImportedMusic(vbTab & arrColNotImportedMusic.Item(intFileCounter), "", False)
                    Next

                    Call AddToNotImportedMusic(strFileNameForLog, "", True)
                End If

                arrColImportedMusic.Clear()
                arrColNotImportedMusic.Clear()

                My.Application.DoEvents()

                rsImportFiles.MoveNext()
            End While

            'create log for this import
            Me.Cursor = Cursors.WaitCursor
            Me.lblProgress.Text = "Creating Log"

            Call WriteToLog("Albums Imported")
            Call WriteToLog("---------------")

            For intViewCounter = 0 To arrImportedLog.Count - 1
                Call WriteToLog(arrImportedLog.Item(intViewCounter).ToString)
            Next

            Call WriteToLog("")
            Call WriteToLog("Albums Not Imported")
            Call WriteToLog("-------------------")

            For intViewCounter = 0 To arrNotImportedLog.Count - 1
                Call WriteToLog(arrNotImportedLog.Item(intViewCounter).ToString)
            Next

            Call WriteToLog("")
            Call WriteToLog("Finished " & Date.Now)

            ''clean up memory
            rsAlbum.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsTrack.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsImportFiles.Close()

        Catch Exep As Exception
            ErrorProcess(Exep)
        End Try
    End Sub

    ''' <summary>
    ''' Moves picture files from the import directory into per-artist image folders and links them
    ''' to albums whose name matches the file's base name. Each file name is normalised first: a
    ''' trailing number is removed and the file renamed, with a size test deciding whether it
    ''' becomes a thumbnail, while a name ending in the thumbnail suffix is taken as a thumbnail.
    ''' The base name then selects albums with empty picture or thumbnail fields, optionally
    ''' narrowed by image keys. When those albums have different first artists,
    ''' frmImportChooseArtists is opened and only albums whose first artist is in arrChosenID are
    ''' linked.
    ''' </summary>
    Private Sub ImportImages(ByVal strDirectoryToImport As String, ByVal intNumberDigits As Integer, ByVal arrImageKey() As String)
        Try
            Dim arrfiles() As String = Nothing

            ' Unlike the music imports, the form stays open, and no log is created when the
            ' directory is missing.
            If Not IO.Directory.Exists(strDirectoryToImport) Then
                DisplayMessagebox("Import Images", "The directory to import images from does not exist.", MsgBoxStyle.OkOnly)
                Exit Sub
            Else
                ' Every file is listed, including non-image files, and the progress maximum counts
                ' all of them.
                arrfiles = IO.Directory.GetFiles(strDirectoryToImport)
            End If

            Dim intFieldCounter As Integer = 0
            Dim strFilterAlbumStringSQLTemp As String = ""
            Dim strAlbumRecordsFilter As String = ""
            Dim strArtistRecordsFilter As String = ""
            Dim strFilterAlbumStringSQL As String = ""
            Dim strImageFile As String = ""
            Dim strTmpImageFileName As String = ""
            Dim strArtistSortName As String = ""
            Dim strPictureThumbnailFileName As String = ""
            Dim strImageFileName As String = ""
            Dim blnPictureThumbnailExists As Boolean = False
            Dim blnArtistAlreadyChosen As Boolean = False
            Dim intFileCounter As Integer = 0
            Dim intAlbumViewCounter As Integer = 0
            Dim intViewCounter As Integer = 0
            Dim intImportArtistID As Integer = 0
            Dim blnMultiArtistAlbum As Boolean = False
            Dim blnArtistChosen As Boolean = False
            Dim strExtension As String = ""
            Dim arrColImportedFiles As New ArrayList
            Dim intNumberDigitsExt As Integer
            Dim intNumberDigitsThumb As Integer
            Dim intThumbnailSuffixlength As Integer
            Dim intAlbumID As Integer

            Call CreateLog("Images\", My.Application.Info.Title & " Import Images Log.txt")

            'show the number of albums to impprt in the progress bar
            Me.pbrImportProgress.Maximum = arrfiles.Length

            'loop through the directroy files, validating that they have valid file extensions
            For Each strImageFile In arrfiles
                ' Checked before each file; the album loop for the current file also stops on it.
                If blnCancelled Then Exit For

                'the file extension
                strExtension = strImageFile.Substring(strImageFile.LastIndexOf("."c) + 1)

                ' Compared in upper case, so JPG, jpg and Jpg all pass. Other files only advance
                ' the progress bar.
                If UCase(strExtension) = "JPG" Or UCase(strExtension) = "BMP" Or UCase(strExtension) = "CUR" Or UCase(strExtension) = "ICO" Or UCase(strExtension) = "GIF" Then
                    ' Per-file state is reset here: the image-key joiner, the artist tracking and
                    ' the multi-artist flag.
                    strFilterAlbumStringSQL = ""
                    intImportArtistID = 0
                    blnMultiArtistAlbum = False
                    blnArtistAlreadyChosen = False

                    Dim f As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(strImageFile)
                    ' Split on both separator characters, so the last element is the bare file
                    ' name.
                    Dim arrFilePath() As String = strImageFile.Split("\"c, IO.Path.DirectorySeparatorChar)
                    Dim fileImportName As Object = arrFilePath(UBound(arrFilePath))
                    ' f.Extension includes the dot, so .jpg gives 3.
                    intNumberDigitsExt = Len(f.Extension) - 1
                    ' The length of the numeric tail: the digits, plus one for the dot, plus the
                    ' extension. With 2 digits and .jpg the tail covers 6 characters, as in
                    ' 01.jpg.
                    intNumberDigitsThumb = intNumberDigits + 1 + intNumberDigitsExt
                    ' A name shorter than that tail shrinks it to the dot and extension, which
                    ' keeps Mid's start position at 1 or more. The digit test then starts at the
                    ' dot and does not pass.
                    If Len(fileImportName) < intNumberDigitsThumb Then intNumberDigitsThumb = 1 + intNumberDigitsExt

                    ' Matches a name ending in intNumberDigits digits right before the extension,
                    ' whose first character is not a space or control character. Tracing
                    ' Cover01.jpg with 2 digits: the length is 11 and the tail 6, Mid from
                    ' position 6 for 2 characters gives 01, and the base name is the first 5
                    ' characters, Cover.
                    If IsNumeric(Mid(CType(fileImportName, String), Len(fileImportName) - (intNumberDigitsThumb - 1), intNumberDigits)) And Mid(fileImportName, Len(fileImportName) - (intNumberDigitsThumb - 1), 1) > " " Then
                        strTmpImageFileName = Mid(fileImportName, 1, Len(fileImportName) - intNumberDigitsThumb)
                        Dim fileSize As Long = f.Length
                        ' Files below ThumbnailPictureMaxSize times 1024 bytes become thumbnails:
                        ' the digits are replaced by the thumbnail suffix, so Cover01.jpg is
                        ' renamed to Cover, then the suffix, then .jpg. Larger files only lose the
                        ' digits and become Cover.jpg.
                        If CType(fileSize.ToString, Double) < (clsReferenceData.ThumbnailPictureMaxSize * 1024) Then
                            strPictureThumbnailFileName = Mid(fileImportName, 1, Len(fileImportName) - intNumberDigitsThumb) & clsReferenceData.PictureThumbnailFileNameSuffix & Mid(fileImportName, Len(fileImportName) - intNumberDigitsExt)
                            ' strImageFileName is the path the file is moved from later. It joins
                            ' the directory string and the name directly, so it relies on a
                            ' trailing separator.
                            strImageFileName = strDirectoryToImport & strPictureThumbnailFileName
                            ' The rename is skipped when a file with the target name already
                            ' exists. strImageFileName then names that existing file, and that
                            ' file is the one moved later.
                            If Not System.IO.File.Exists(strImageFileName) Then
                                My.Computer.FileSystem.RenameFile(strImageFile, strPictureThumbnailFileName)
                                blnPictureThumbnailExists = True
                            End If
                        Else
                            strPictureThumbnailFileName = Mid(fileImportName, 1, Len(fileImportName) - intNumberDigitsThumb) & Mid(fileImportName, Len(fileImportName) - intNumberDigitsExt)
                            strImageFileName = strDirectoryToImport & strPictureThumbnailFileName
                            If Not System.IO.File.Exists(strImageFileName) Then
                                My.Computer.FileSystem.RenameFile(strImageFile, strPictureThumbnailFileName)
                                blnPictureThumbnailExists = False
                            End If
                        End If
                    Else
                        ' No numeric tail: the file keeps its name, and the thumbnail flag comes
                        ' from the name itself.
                        strPictureThumbnailFileName = CType(fileImportName, String)
                        strImageFileName = strDirectoryToImport & fileImportName
                        intThumbnailSuffixlength = Len(clsReferenceData.PictureThumbnailFileNameSuffix)
                        ' A name too short to hold the suffix before the extension is treated as a
                        ' full picture, with the name minus its extension as the base name.
                        If Len(fileImportName) <= intThumbnailSuffixlength + intNumberDigitsExt Then
                            strTmpImageFileName = Mid(fileImportName, 1, Len(fileImportName) - (1 + intNumberDigitsExt))
                            blnPictureThumbnailExists = False
                        Else
                            ' Compares the characters just before the dot with the suffix. With a
                            ' suffix S of length s, CoverS.jpg has S right before .jpg, giving
                            ' base name Cover and the thumbnail flag, while Cover.jpg gives Cover
                            ' as a full picture.
                            If Mid(fileImportName, Len(fileImportName) - (intThumbnailSuffixlength + intNumberDigitsExt), intThumbnailSuffixlength) = clsReferenceData.PictureThumbnailFileNameSuffix Then
                                strTmpImageFileName = Mid(fileImportName, 1, Len(fileImportName) - (intThumbnailSuffixlength + 1 + intNumberDigitsExt))
                                blnPictureThumbnailExists = True
                            Else
                                strTmpImageFileName = Mid(fileImportName, 1, Len(fileImportName) - (1 + intNumberDigitsExt))
                                blnPictureThumbnailExists = False
                            End If
                        End If
                    End If

                    ' Thumbnails look for albums whose two thumbnail fields are both empty
                    ' strings, and full pictures for albums whose two picture fields are. The
                    ' artist query adds ArtistSequence = 1, so each album contributes only its
                    ' first artist.
                    If blnPictureThumbnailExists Then
                        strAlbumRecordsFilter = "SELECT DISTINCT ID FROM AlbumWithLookupData Where Name = '" & FormatApostrophe(strTmpImageFileName) & "' AND PictureThumbnailDirectory = '' AND PictureThumbnailFilename = ''"
                        strArtistRecordsFilter = "SELECT DISTINCT ArtistID, ArtistName FROM AlbumWithLookupData Where Name = '" & FormatApostrophe(strTmpImageFileName) & "' AND ArtistSequence = 1 AND PictureThumbnailDirectory = '' AND PictureThumbnailFilename = ''"
                    Else
                        strAlbumRecordsFilter = "SELECT DISTINCT ID FROM AlbumWithLookupData Where Name = '" & FormatApostrophe(strTmpImageFileName) & "' AND PictureDirectory = '' AND PictureFilename = ''"
                        strArtistRecordsFilter = "SELECT DISTINCT ArtistID, ArtistName FROM AlbumWithLookupData Where Name = '" & FormatApostrophe(strTmpImageFileName) & "' AND ArtistSequence = 1  AND PictureDirectory = '' AND PictureFilename = ''"
                    End If

                    ' The image-key chain is rebuilt for each file; its joiner was reset at the
                    ' start of this file's pass.
                    strFilterAlbumStringSQLTemp = ""

                    If arrImageKey.Length > 1 Then
                        For intFieldCounter = LBound(arrImageKey) To UBound(arrImageKey)
                            strFilterAlbumStringSQLTemp = Trim(strFilterAlbumStringSQLTemp) & strFilterAlbumStringSQL & " ImageKey = '" & FormatApostrophe(arrImageKey(intFieldCounter).ToString) & "'"
                            strFilterAlbumStringSQL = " or"
                        Next
                    Else
                        If arrImageKey(0) <> "<All>" Then
                            strFilterAlbumStringSQLTemp = Trim(strFilterAlbumStringSQLTemp) & strFilterAlbumStringSQL & " ImageKey = '" & FormatApostrophe(arrImageKey(0).ToString) & "'"
                        End If
                    End If

                    If Len(strFilterAlbumStringSQLTemp) > 0 Then
                        ' The same chain narrows both the album query and the artist query.
                        strAlbumRecordsFilter = Trim(strAlbumRecordsFilter) & " and (" & strFilterAlbumStringSQLTemp & ") "
                        strArtistRecordsFilter = Trim(strArtistRecordsFilter) & " and (" & strFilterAlbumStringSQLTemp & ") "
                    End If

                    ' rsImportFiles now holds the IDs of every album matching this file.
                    rsImportFiles = SelectGenericSQL(strAlbumRecordsFilter)

                    'select the correct artist when a multiartist album
                    intAlbumID = 0
                    ' A first pass over the matches compares each album's sequence-1 artist with
                    ' the previous one; any change marks the set as multi-artist. For albums by
                    ' artists 5, 5 and 9, the flag is set at the third. In the single-artist case,
                    ' intAlbumID is left holding that artist's ID, which later filters rsArtist.
                    While Not rsImportFiles.EOF
                        rsAlbumArtist.Filter = "FK_AlbumID = " & rsImportFiles.Fields("Id").Value & " and sequence = 1"

                        If intImportArtistID <> rsAlbumArtist.Fields("FK_ArtistId").Value And intImportArtistID > 0 Then blnMultiArtistAlbum = True
                        intImportArtistID = rsAlbumArtist.Fields("FK_ArtistId").Value
                        intAlbumID = rsAlbumArtist.Fields("FK_ArtistId").Value
                        rsImportFiles.MoveNext()
                    End While

                    ' Rewinds for the linking pass. With no matches the cursor is left alone, and
                    ' the linking loop does nothing.
                    If rsImportFiles.RecordCount > 0 Then rsImportFiles.MoveFirst()

                    ' For multiple artists, intAlbumID is cleared and later filled per album from
                    ' arrChosenID. The artist query result is stored in rsImportFilesArtists
                    ' before frmImportChooseArtists opens.
                    If blnMultiArtistAlbum Then
                        intAlbumID = 0
                        'get the artist id from files to import
                        rsImportFilesArtists = SelectGenericSQL(strArtistRecordsFilter)

                        Call OpenForm(frmImportChooseArtists)
                    End If

                    ' Second pass: links each matching album, stopping early on Cancel.
                    Do While Not (rsImportFiles.EOF Or blnCancelled)

                        'if a multiartist album get the artist id selected by the user in the dropdown
                        If blnMultiArtistAlbum Then
                            blnArtistChosen = False

                            ' An album is linked only if its sequence-1 artist equals one of the
                            ' IDs in arrChosenID; intAlbumID takes that matching ID. The filter is
                            ' set for every chosen ID, but it always names the same album.
                            For intFieldCounter = 0 To UBound(arrChosenID)
                                rsAlbumArtist.Filter = "FK_AlbumID = " & rsImportFiles.Fields("Id").Value & " and sequence = 1"
                                If rsAlbumArtist.Fields("FK_ArtistId").Value = arrChosenID(intFieldCounter) Then
                                    blnArtistChosen = True
                                    intAlbumID = arrChosenID(intFieldCounter)
                                End If
                            Next
                        Else
                            ' In the single-artist case, every matching album is linked.
                            blnArtistChosen = True
                        End If

                        If blnArtistChosen Then

                            ' rsAlbum is filtered to the current album so its picture fields can
                            ' be written.
                            rsAlbum.Filter = "Id = " & rsImportFiles.Fields("ID").Value

                            ' The file is moved only once. For the first linked album, the
                            ' artist's image folders are created and the file moved there; later
                            ' albums sharing the name reuse the moved file's path, so the first
                            ' artist resolved decides the folder for all of them.
                            If blnArtistAlreadyChosen = False Then

                                rsArtist.Filter = "Id = " & intAlbumID

                                'get the artist sort name so to create the path to store the image
                                strArtistSortName = ReplaceIllegalFileCharacters(rsArtist.Fields("SortName").Value)

                                'make the dir to store the images in
                                CreateDir(clsReferenceData.ImageDirectory & strArtistSortName)
                                ' Creates the album-art subfolder inside the artist folder created
                                ' just before; the existence check that follows decides whether
                                ' the move can go ahead.
                                CreateDir(clsReferenceData.ImageDirectory & strArtistSortName & clsReferenceData.AlbumArtSubDirecoty)

                                ' If the destination already holds a file of the same name,
                                ' nothing is moved and blnArtistAlreadyChosen stays False. This
                                ' album is then not linked, and the next matching album tries
                                ' again.
                                If System.IO.Directory.Exists(clsReferenceData.ImageDirectory & strArtistSortName & clsReferenceData.AlbumArtSubDirecoty) Then
                                    'picture does not already exist
                                    If Not System.IO.File.Exists(clsReferenceData.ImageDirectory & strArtistSortName & clsReferenceData.AlbumArtSubDirecoty & strPictureThumbnailFileName) Then
                                        'move the file
                                        System.IO.File.Move(strImageFileName, clsReferenceData.ImageDirectory & strArtistSortName & clsReferenceData.AlbumArtSubDirecoty & strPictureThumbnailFileName)
                                        intFileCounter += 1
                                        blnArtistAlreadyChosen = True
                                    End If
                                End If
                            End If

                            ' Reached for the album whose move succeeded, and for every later
                            ' album of this file.
                            If blnArtistAlreadyChosen Then

                                'record is correct
                                If blnPictureThumbnailExists Then
                                    ' The album is filled in only when its thumbnail directory is
                                    ' blank, so an existing thumbnail link is not overwritten.
                                    If Len(Trim(rsAlbum.Fields("PictureThumbnailDirectory").Value)) = 0 Then
                                        rsAlbum.Fields("PictureThumbnailDirectory").Value = clsReferenceData.ImageDirectory & strArtistSortName & clsReferenceData.AlbumArtSubDirecoty
                                        rsAlbum.Fields("PictureThumbnailFileName").Value = strPictureThumbnailFileName
                                        intViewCounter += 1

                                        Call albumMinorUpdate()
                                    End If
                                Else
                                    ' Full pictures also get a picture record through
                                    ' MaintainPictureRecord, with the base name passed along;
                                    ' thumbnails only update the album fields.
                                    If Len(Trim(rsAlbum.Fields("PictureDirectory").Value)) = 0 Then
                                        rsAlbum.Fields("PictureDirectory").Value = clsReferenceData.ImageDirectory & strArtistSortName & clsReferenceData.AlbumArtSubDirecoty
                                        rsAlbum.Fields("PictureFileName").Value = strPictureThumbnailFileName
                                        Call MaintainPictureRecord(0, CInt(rsAlbum.Fields("ID").Value), "Album", clsReferenceData.ImageDirectory & strArtistSortName & clsReferenceData.AlbumArtSubDirecoty, strPictureThumbnailFileName, strTmpImageFileName, "", 0, True)
                                        intAlbumViewCounter += 1

                                        Call albumMinorUpdate()
                                    End If
                                End If

                                ' The display line is the album name followed by its media type
                                ' name in brackets, reached through FK_MediaID and then
                                ' FK_MediaTypeID. It is added whenever this point is reached, even
                                ' if the field had already been filled.
                                rsMedia.Filter = "ID = " & rsAlbum.Fields("FK_MediaID").Value
                                rsMediaType.Filter = "ID = " & rsMedia.Fields("FK_MediaTypeID").Value
                                arrColImportedFiles.Add(rsAlbum.Fields("Name").Value & " (" & rsMediaType.Fields("Name").Value & ")")
                            End If
                        End If

                        My.Application.DoEvents()

                        rsImportFiles.MoveNext()

                    Loop

                    ' A file that linked no album is listed under Not Imported by its final name.
                    ' Otherwise its albums are listed, in their original order, under the file
                    ' name.
                    If arrColImportedFiles.Count > 0 Then
                        For intFieldCounter = arrColImportedFiles.Count - 1 To 0 Step -1
                            Call AddToImportedMusic(vbTab & arrColImportedFiles.Item(intFieldCounter), "", False)
                        Next

                        Call AddToImportedMusic(strPictureThumbnailFileName, "", True)
                    Else
                        Call AddToNotImportedMusic(strPictureThumbnailFileName, "", True)
                    End If

                End If

                ' Every file, image or not, advances the progress bar once, which matches the
                ' maximum set from the file count.
                Call UpdateProgress()
                arrColImportedFiles.Clear()
                My.Application.DoEvents()
            Next

            'create log for this import
            Me.Cursor = Cursors.WaitCursor
            Me.lblProgress.Text = "Creating Log"

            Call WriteToLog("Images Imported")
            Call WriteToLog("---------------")

            For intFieldCounter = 0 To arrImportedLog.Count - 1
                Call WriteToLog(arrImportedLog.Item(intFieldCounter).ToString)
            Next

            Call WriteToLog("")
            Call WriteToLog("Images Not Imported")
            Call WriteToLog("-------------------")

            For intFieldCounter = 0 To arrNotImportedLog.Count - 1
                Call WriteToLog(arrNotImportedLog.Item(intFieldCounter).ToString)
            Next

            Call WriteToLog("")
            Call WriteToLog("Finished " & Date.Now)

            ''clean up memory
            rsAlbum.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsAlbumArtist.Filter = ADODB.FilterGroupEnum.adFilterNone

            rsImportFiles = New ADODB.Recordset
            rsImportFilesArtists = New ADODB.Recordset
            rsMedia.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsMediaType.Filter = ADODB.FilterGroupEnum.adFilterNone

        Catch Exep As Exception
            ErrorProcess(Exep)
        End Try
    End Sub


    ''' <summary>
    ''' Shows a lyrics result at the top of the Imported list and counts it. Only entries with a
    ''' second text get the bracketed form and go into the log: Song with Band appears as Song
    ''' (Band), while an empty second text shows Song on screen but keeps it out of arrImportedLog.
    ''' </summary>
    Private Sub AddToImported(ByVal Text1 As String, ByVal Text2 As String)
        Try
            If Len(Text2) > 0 Then
                Text1 = Text1 & " (" & Text2 & ")"
                arrImportedLog.Add(Text1)
            End If
            ' Each new line is prepended, so the newest result sits at the top.
            If Len(Me.rtbImported.Text) > 0 Then
                Me.rtbImported.Text = Text1 & vbCrLf & Me.rtbImported.Text
            Else
                Me.rtbImported.Text = Text1
            End If
            ' Counted once per call, whether or not the entry was logged.
            intNoImported += 1
            Me.fraImported.Text = "Imported (" & intNoImported & ")"
        Catch Exep As Exception
            ErrorProcess(Exep)
        End Try
    End Sub

    ''' <summary>
    ''' Lists a song whose lyrics were located but not saved. In the log, the bracketed name is
    ''' followed by a separate line holding sourceURL, while the screen shows only the name. Both
    ''' log lines depend on a non-empty second text.
    ''' </summary>
    Private Sub AddToNotImportedButExist(ByVal Text1 As String, ByVal Text2 As String, ByVal sourceURL As String)
        Try
            If Len(Text2) > 0 Then
                Text1 = Text1 & " (" & Text2 & ")"
                arrNotImportedButExistLog.Add(Text1)
                arrNotImportedButExistLog.Add(sourceURL)
            End If
            If Len(Me.rtbNotImported.Text) > 0 Then
                Me.rtbNotImported.Text = Text1 & vbCrLf & Me.rtbNotImported.Text
            Else
                Me.rtbNotImported.Text = Text1
            End If
            ' Shares the Not Imported counter with AddToNotImported.
            intNoNotImported += 1
            Me.fraNotImported.Text = "Not Imported (" & intNoNotImported & ")"
        Catch Exep As Exception
            ErrorProcess(Exep)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same rules as AddToImported, but for the Not Imported list, arrNotImportedLog
    ''' and the Not Imported counter.
    ''' </summary>
    Private Sub AddToNotImported(ByVal Text1 As String, ByVal Text2 As String)
        Try
            If Len(Text2) > 0 Then
                Text1 = Text1 & " (" & Text2 & ")"
                arrNotImportedLog.Add(Text1)
            End If
            If Len(Me.rtbNotImported.Text) > 0 Then
                Me.rtbNotImported.Text = Text1 & vbCrLf & Me.rtbNotImported.Text
            Else
                Me.rtbNotImported.Text = Text1
            End If
            intNoNotImported += 1
            Me.fraNotImported.Text = "Not Imported (" & intNoNotImported & ")"
        Catch Exep As Exception
            ErrorProcess(Exep)
        End Try
    End Sub

    ''' <summary>
    ''' Used by the music and image imports for both item lines and their header. Each line is
    ''' inserted at the top of both the log list and the screen. The count rises only when the
    ''' caller passes True, which the callers do only for the header line.
    ''' </summary>
    Private Sub AddToImportedMusic(ByVal Text1 As String, ByVal Text2 As String, ByVal IncrmentNoImported As Boolean)
        Try
            arrImportedLog.Insert(0, Text1)

            If Len(Me.rtbImported.Text) > 0 Then
                Me.rtbImported.Text = Text1 & vbCrLf & Me.rtbImported.Text
            Else
                Me.rtbImported.Text = Text1
            End If
            If IncrmentNoImported Then
                intNoImported += 1
            End If
            ' The caption is refreshed even when the count did not change.
            Me.fraImported.Text = "Imported (" & intNoImported & ")"
        Catch Exep As Exception
            ErrorProcess(Exep)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors AddToImportedMusic for the Not Imported list, arrNotImportedLog and the Not Imported
    ''' counter.
    ''' </summary>
    Private Sub AddToNotImportedMusic(ByVal Text1 As String, ByVal Text2 As String, ByVal IncrmentNoImported As Boolean)
        Try
            arrNotImportedLog.Insert(0, Text1)
            If Len(Me.rtbNotImported.Text) > 0 Then
                Me.rtbNotImported.Text = Text1 & vbCrLf & Me.rtbNotImported.Text
            Else
                Me.rtbNotImported.Text = Text1
            End If
            If IncrmentNoImported Then
                intNoNotImported += 1
            End If
            Me.fraNotImported.Text = "Not Imported (" & intNoNotImported & ")"
        Catch Exep As Exception
            ErrorProcess(Exep)
        End Try
    End Sub

    ''' <summary>
    ''' Advances the bar by one and shows value/maximum, such as 3/10 after three steps of ten. Each
    ''' routine sets Maximum to the number of steps its loop takes, so the bar ends full when the
    ''' loop runs to the end.
    ''' </summary>
    Private Sub UpdateProgress()
        Try
            pbrImportProgress.Value += 1
            lblProgress.Text = pbrImportProgress.Value & "/" & pbrImportProgress.Maximum
        Catch Exep As Exception
            ErrorProcess(Exep)
        End Try
    End Sub

    ''' <summary>
    ''' Handles link clicks from both lists by passing the clicked link text to xdg-open as its
    ''' argument.
    ''' </summary>
    Private Sub rtbLyrics_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles rtbImported.LinkClicked, rtbNotImported.LinkClicked
        Try
            System.Diagnostics.Process.Start("xdg-open", e.LinkText)
        Catch Exep As Exception
            ErrorProcess(Exep)
        End Try
    End Sub

    ''' <summary>
    ''' Only sets the flag. The running loop sees it at its next pass, because the import routines
    ''' call DoEvents, which lets this click be handled while they run.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            blnCancelled = True
        Catch Exep As Exception
            ErrorProcess(Exep)
        End Try
    End Sub

    ''' <summary>
    ''' While Cancel is enabled an import is still running inside Load, so Exit cancels and leaves
    ''' the close to Load once the routine returns; after the import has finished, Exit closes at
    ''' once.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            If Me.btnCancel.Enabled Then
                blnCancelled = True
                blnExit = True
            Else
                Me.Close()
            End If
        Catch Exep As Exception
            ErrorProcess(Exep)
        End Try
    End Sub

    ''' <summary>
    ''' Splits strLogFileLocation at its last backslash. Logs\Lyrics\run.txt gives the file name
    ''' run.txt and the folder Logs\Lyrics\, trailing backslash included, and both are handed to
    ''' ViewLogFile.
    ''' </summary>
    Private Sub btnViewLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnViewLog.Click
        Try
            'variables used
            Dim arrstrargs() As String = Nothing
            Dim strFilenameTemp As String = ""
            Dim strFilePathTemp As String = ""

            arrstrargs = Split(strLogFileLocation, "\")
            strFilenameTemp = arrstrargs(UBound(arrstrargs))
            strFilePathTemp = Mid(strLogFileLocation, 1, Len(strLogFileLocation) - Len(strFilenameTemp))
            Call ViewLogFile(strFilePathTemp, strFilenameTemp)
        Catch Exep As Exception
            ErrorProcess(Exep)
        End Try
    End Sub

End Class
