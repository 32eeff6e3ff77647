' Manages the application's music features: reading track lengths from an audio CD, attaching
' media files to tracks, building and driving a Windows Media Player playlist on frmMain, and
' importing track data from an iTunes library XML file or a folder tree of MP3 and WMA files.
' Playback state lives in module fields. Playlist is rebuilt by PopulatePlaylist whenever it is
' Nothing, blnCDPlaying sends PlayMusic to PlayCD, and the chosen selection is saved in
' My.Settings so LoadSavedMusicPlaylist can restore it. Folder import runs LoadMP3Folder, which
' walks the folders, reads each file's tags into the shared tag objects and stages them in
' rsMP3Tags. SaveMP3TagsToDatabase then copies the staged rows into rsMP3Track and groups
' consecutive rows into album rows. The iTunes import follows the same pattern: parse, store
' tracks, then group the new tracks into albums.
#Region "Imports"

Imports System.IO
Imports ADODB
Imports WMPLib

#End Region

Module modMusic


#Region "Declarations"
    ''' <summary>
    ''' True only while LoadSavedMusicPlaylist runs PopulatePlaylist. PopulatePlaylist then leaves
    ''' the toolbar labels alone, and LoadSavedMusicPlaylist fills them from the first playlist
    ''' entry.
    ''' </summary>
    Private blnFromSavedPlaylist As Boolean = False
    ''' <summary>
    ''' The playlist built by PopulatePlaylist. Nothing means there is no usable playlist, and
    ''' PlayMusic rebuilds it on its next call. StopMusic, and PlayMusic with ResetPlaylist, set it
    ''' back to Nothing.
    ''' </summary>
    Private Playlist As IWMPPlaylist = Nothing
    ''' <summary>
    ''' A separate player object used only to read CD track counts and durations. ImportTrackTimes
    ''' creates a fresh one before use and releases it afterwards. UpdateTrackTimesToThoseOnCd reads
    ''' through it, so it must be live when that method runs.
    ''' </summary>
    Private CDAudio As New WMPLib.WindowsMediaPlayer
    ''' <summary>
    ''' Set by PlayCD when a CD starts and cleared by StopMusic. While it is True, PlayMusic resumes
    ''' the CD instead of the file playlist.
    ''' </summary>
    Public blnCDPlaying As Boolean = False
    ''' <summary>
    ''' Drive position that PlayMusic passes back to PlayCD while a CD is playing; StopMusic returns
    ''' it to 0.
    ''' </summary>
    Public intPlayingCDDriveNo As Integer = 0
    ''' <summary>
    ''' Matches the signature of LoadItunesLibrary and LoadMP3Folder: each takes the progress form
    ''' that reports its steps and returns Nothing.
    ''' </summary>
    Public Delegate Function MusicLoadItunesMp3Handler(ByVal frmProgressActual As frmProgress) As Object
    ''' <summary>
    ''' Working buffer for one MP3 file. ReadMP3ID3V2, AddID3V2_3DataToMP3Class and ReadMP3ID3V1
    ''' fill it, AddMP3TagToRs copies it into rsMP3Tags, and ReadMP3AndWMATags then resets it for
    ''' the next file.
    ''' </summary>
    Private clsSelectedMP3Tag As New clsMP3Tag
    ''' <summary>
    ''' Working buffer for one WMA file, filled by clsWMAID3Tag.ReadTag or by the file-name
    ''' fallbacks, copied by AddWMATagToRs and then reset.
    ''' </summary>
    Private clsSelectedWMATag As New clsWMAID3Tag
    ''' <summary>
    ''' Staging rows for one folder import. LoadMP3Folder builds and opens it, SaveMP3TagsToDatabase
    ''' sorts it and copies it into rsMP3Track, and LoadMP3Folder closes it at the end.
    ''' </summary>
    Private rsMP3Tags As New ADODB.Recordset
    ''' <summary>
    ''' Position of the current audio file within its folder, counting from 1. It is the fallback
    ''' track number for any file whose tags give none. RecurseThroughSubDirectories returns it to 0
    ''' after each folder's own files.
    ''' </summary>
    Private intNextMP3TrackNo As Integer = 0
#End Region

#Region "Import Music"


    ''' <summary>
    ''' Returns True once times are written. A CD matches when its number of audio items equals
    ''' rsTracksToGetTimeFor.RecordCount. For example, with 12 tracks in the recordset, a drive
    ''' holding a 12-track disc matches and one holding 10 tracks does not. intNoRetries is 0 on the
    ''' first call and grows by one on each retry.
    ''' </summary>
    Public Function ImportTrackTimes(ByVal rsTracksToGetTimeFor As Recordset, ByVal intNoRetries As Integer) As Object

        ImportTrackTimes = False

        Try

            Dim intProgressBarValue As Integer = 0

            Dim strActiveCDDrive As String = ""
            Dim intNoCdsWithAudioCDs As Integer = 0

            Dim intTotalTracksMatched As Integer = 0
            Dim intCurrentDrive As Integer = 0
            Dim intTotalDrivesProcessed As Integer = 0
            Dim strMessage As String = ""

            Dim arrCdDrives As New ArrayList


            ' Only ready CD-ROM drives are listed. Left(name, 2) turns a name like "D:\" into
            ' "D:", the form passed to getByDriveSpecifier.
            For Each oDrive As IO.DriveInfo In My.Computer.FileSystem.Drives
                If oDrive.DriveType = IO.DriveType.CDRom Then
                    If oDrive.IsReady Then
                        arrCdDrives.Add(Left(oDrive.Name, 2))
                    End If
                End If
            Next

            'find the cd drive

            CDAudio = New WindowsMediaPlayer
            ' intTotalTracksMatched counts matching drives, not tracks. intTotalDrivesProcessed
            ' counts drives that hold any audio items, and it decides which prompt text is shown
            ' when nothing matches.
            For intCurrentDrive = 0 To arrCdDrives.Count - 1
                If CDAudio.cdromCollection.getByDriveSpecifier(arrCdDrives(intCurrentDrive)).Playlist.count > 0 Then
                    If CDAudio.cdromCollection.getByDriveSpecifier(arrCdDrives(intCurrentDrive)).Playlist.count = rsTracksToGetTimeFor.RecordCount Then
                        strActiveCDDrive = arrCdDrives(intCurrentDrive)
                        intTotalTracksMatched += 1
                    End If
                    intTotalDrivesProcessed += 1
                End If
            Next

            ' One matching drive is used directly. With several, SelectCDDrive lets the user
            ' choose, and intSelectedCDDrive is read as an index into arrCdDrives. A value of -1
            ' means no choice, and the result then stays False.
            If intTotalTracksMatched = 1 Then
                UpdateTrackTimesToThoseOnCd(rsTracksToGetTimeFor, strActiveCDDrive)
                ImportTrackTimes = True
            ElseIf intTotalTracksMatched > 1 Then
                SelectCDDrive(arrCdDrives)
                If intSelectedCDDrive > -1 Then
                    UpdateTrackTimesToThoseOnCd(rsTracksToGetTimeFor, arrCdDrives(intSelectedCDDrive))
                    ImportTrackTimes = True
                End If
            Else
                Dim blnDisplayMessagebox As Boolean = False

                ' The first miss (intNoRetries 0) retries once without asking. Every later miss
                ' asks Retry or Cancel, and Cancel ends with False.
                If intNoRetries >= 1 Then
                    'check whether user wants to disply message again

                    If intTotalDrivesProcessed = 0 Then
                        strMessage = "Please insert an audio CD into the CD-drive"
                    Else
                        strMessage = "Please insert the correct audio CD into the CD-drive"
                    End If

                    Dim strResponse As String = DisplayMessagebox("Import Track Lengths From CD", strMessage, MsgBoxStyle.RetryCancel)
                    If strResponse = vbRetry Then
                        blnDisplayMessagebox = True
                    End If

                Else
                    blnDisplayMessagebox = True
                End If

                If blnDisplayMessagebox Then
                    ' The recordset is rewound before the recursive call so that
                    ' UpdateTrackTimesToThoseOnCd starts at the first track. The retry's result
                    ' becomes this call's result. The recursion ends only when a drive matches,
                    ' the user cancels, or the recordset is empty.
                    If rsTracksToGetTimeFor.RecordCount > 0 Then
                        rsTracksToGetTimeFor.MoveFirst()
                        ImportTrackTimes = ImportTrackTimes(rsTracksToGetTimeFor, intNoRetries + 1)
                    End If
                End If
            End If

            ' Releases the CD reader. This must stay after the update calls, because
            ' UpdateTrackTimesToThoseOnCd reads through CDAudio.
            CDAudio = Nothing

        Catch ex As Exception
            ErrorProcess(ex)
        End Try


    End Function


    ''' <summary>
    ''' Pairs tracks with CD items by position. Reading starts at the recordset's current row, and
    ''' the n-th row read gets the duration of the n-th item on the disc in strCDDriveLetter, so the
    ''' recordset must be in disc order. Relies on CDAudio having been created by the caller.
    ''' </summary>
    Public Sub UpdateTrackTimesToThoseOnCd(ByVal rsTracksToGetTimeFor As Recordset, ByVal strCDDriveLetter As String)

        Try

            Dim intCurrentTrack As Integer = 0
            Dim intDuration As Integer = 0
            Dim Prompted As Boolean = False
            Dim strResponse As String = ""
            Dim blnReplaceTimes As Boolean = False

            Do While rsTracksToGetTimeFor.EOF = False

                ' rsTrack is narrowed to the one track with this ID so that its Length can be read
                ' and written; the filter is cleared after the loop.
                rsTrack.Filter = "ID = " & rsTracksToGetTimeFor.Fields("Id").Value
                'Check track length 
                'If the length is not zero, ask if the user wants to update the track length
                If rsTrack.Fields("Length").Value > 0 Then
                    ' The user is asked at most once per call, at the first track that already has
                    ' a length. That answer is reused for every later track with a length, while
                    ' tracks whose length is zero are always filled.
                    If Prompted = False Then
                        strResponse = DisplayMessagebox("Import Track Lengths From CD", "Replace existing track lengths?", MsgBoxStyle.YesNo)
                        If strResponse = vbYes Then
                            blnReplaceTimes = True
                        Else
                            blnReplaceTimes = False

                        End If

                        Prompted = True
                    Else
                        blnReplaceTimes = (strResponse = vbYes)
                    End If
                Else
                    blnReplaceTimes = True
                End If

                If blnReplaceTimes Then

                    ' The CD item's duration is in seconds; ConvertSecondsToSaveTime turns it into
                    ' the stored Length form, and trackMinorUpdate follows each change.
                    intDuration = ConvertSecondsToSaveTime(CDAudio.cdromCollection.getByDriveSpecifier(strCDDriveLetter).Playlist.Item(intCurrentTrack).duration)
                    rsTrack.Fields("Length").Value = intDuration
                    trackMinorUpdate()

                End If


                ' Update runs for every track, including those whose length was kept.
                rsTrack.Update()

                rsTracksToGetTimeFor.MoveNext()
                intCurrentTrack += 1
            Loop
            rsTrack.Filter = ADODB.FilterGroupEnum.adFilterNone

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user pick a media file for one track and stores its folder and file name through
    ''' MaintainTrackMusicRecord. Returns True only when the dialog ends with OK.
    ''' </summary>
    Public Function ImportMusicFile(ByVal TrackID As Integer) As Boolean

        Try

            ImportMusicFile = False

            Dim strDir As String = ""
            Dim strFile As String = ""
            Dim dlgOpen As New OpenFileDialog
            Dim strArray() As String

            Dim strFilter As String = ""
            Dim strFilterExtension As String = ""

            ' Builds the dialog filter from every music format sorted by name: one "Name|*ext"
            ' pair per format, then a final "All Music Files" entry joining all the patterns with
            ' semicolons. With formats MP3 (".mp3") and WMA (".wma") the result is
            ' "MP3|*.mp3|WMA|*.wma|All Music Files|*.mp3;*.wma".
            rsMusicFormat.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsMusicFormat.Sort = "Name"

            While rsMusicFormat.EOF = False
                If Len(strFilter) > 0 Then
                    strFilter = Trim(strFilter) & "|" & rsMusicFormat!Name & "|*" & rsMusicFormat!FileExtension
                Else
                    strFilter = rsMusicFormat!Name & "|*" & rsMusicFormat!FileExtension
                End If
                If Len(strFilterExtension) > 0 Then
                    strFilterExtension = Trim(strFilterExtension) & ";*" & rsMusicFormat!FileExtension
                Else
                    strFilterExtension = "*" & rsMusicFormat!FileExtension

                End If
                rsMusicFormat.MoveNext()
            End While

            strFilterExtension = "All Music Files|" & Trim(strFilterExtension)

            dlgOpen.Filter = Trim(strFilter) & "|" & Trim(strFilterExtension)

            dlgOpen.FileName = ""
            ' The track and its album are located by filter; both filters are cleared before
            ' returning.
            rsTrack.Filter = "ID = " & TrackID
            rsAlbum.Filter = "ID = " & rsTrack.Fields("FK_AlbumID").Value
            ' The dialog starts in the import folder plus the album name when that folder exists.
            ' If only the drive root exists, it starts in GetExistingDirectory of the import
            ' folder.
            strDir = Trim(clsReferenceData.ImportMusic_DirectoryToImport) & Trim(rsAlbum.Fields("Name").Value) & "\"
            If Directory.Exists(Directory.GetDirectoryRoot(strDir)) Then

                If Directory.Exists(strDir) Then
                    dlgOpen.InitialDirectory = strDir
                Else
                    dlgOpen.InitialDirectory = GetExistingDirectory(clsReferenceData.ImportMusic_DirectoryToImport)
                End If
            Else
                'root drive doesnt exist
                dlgOpen.InitialDirectory = 0
            End If


            If dlgOpen.ShowDialog() = DialogResult.OK Then

                ' The directory passed on is the full path minus the file name, so it keeps its
                ' trailing backslash. For "C:\Music\A\song.mp3" the directory is "C:\Music\A\" and
                ' the file is "song.mp3".
                strArray = dlgOpen.FileName.Split("\"c, IO.Path.DirectorySeparatorChar)
                strFile = strArray(UBound(strArray))

                'Maintain Track Music Record (clear existing media marked with this filename)
                MaintainTrackMusicRecord(TrackID, Mid(dlgOpen.FileName, 1, Len(dlgOpen.FileName) - Len(strFile)), strFile)
                ImportMusicFile = True

            End If

            rsTrack.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsAlbum.Filter = ADODB.FilterGroupEnum.adFilterNone


        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function

#End Region

#Region "Remove Music"

    ''' <summary>
    ''' Clears the media folder and file name of every track on the given disc that has a folder
    ''' set, calling trackMinorUpdate after each row. The track rows themselves stay.
    ''' </summary>
    Public Sub RemoveMusic(ByVal AlbumID As Integer, ByVal DiscID As Integer)

        Try
            rsTemp = SelectGenericSQL("SELECT * FROM Track WHERE(FK_DiscID = " & DiscID & " And Len(Trim(MediaDirectory)) > 0)")

            While rsTemp.EOF = False
                rsTemp.Fields("MediaDirectory").Value = ""
                rsTemp.Fields("MediaFileName").Value = ""
                rsTemp.Update()
                trackMinorUpdate()
                rsTemp.MoveNext()

            End While

            ' Replaces the shared rsTemp with an empty recordset once the rows are cleared.
            rsTemp = New Recordset


        Catch ex As Exception
            ErrorProcess(ex)
        End Try


    End Sub

#End Region

#Region "Rename Music Directorys"

    ''' <summary>
    ''' Renames music directories 
    ''' The function prompts the user as to whether
    ''' the change should be made.
    ''' </summary>
    ''' <param name="OldDirectory">The old directory location.</param>
    ''' <param name="NewDirectory">The new directory location.</param>
    ''' <param name="FolderChanged">The directory that is changed.</param>
    ''' <remarks></remarks>
    Public Sub RenameMusicDirectories(ByVal OldDirectory As String, ByVal NewDirectory As String, ByVal FolderChanged As String)

        Try

            Dim strResponse As String

            'if the old and new directories are different
            'prompt the user whether the new directory
            'should replace the old.
            '
            If OldDirectory <> NewDirectory Then
                strResponse = ""
                strResponse = DisplayMessagebox(FolderChanged & " Changed", "The " & FolderChanged & " has changed from" + vbCrLf + vbCrLf + OldDirectory + vbCrLf + vbCrLf + "To" + vbCrLf + vbCrLf + NewDirectory + vbCrLf + vbCrLf + "Modify saved location of music in the old folder to be within the new folder?", MsgBoxStyle.YesNo)

                ' Only a Yes answer changes any data; the dialog's title and text are built from
                ' FolderChanged.
                If strResponse = vbYes Then
                    'update track music records maches
                    rsTrack.Filter = "MediaDirectory like '" & FormatApostrophe(OldDirectory) & "*'"

                    ' The filter matches every track whose MediaDirectory begins with the old
                    ' directory, with * as the wildcard after that prefix.
                    While rsTrack.EOF = False

                        ' Replace swaps every occurrence of OldDirectory in the stored path. With
                        ' old "C:\Music\" and new "D:\Audio\", the path "C:\Music\Rock\" becomes
                        ' "D:\Audio\Rock\". trackMinorUpdate follows each row.
                        rsTrack.Fields("MediaDirectory").Value = Replace(rsTrack.Fields("MediaDirectory").Value, OldDirectory, NewDirectory)
                        rsTrack.Update()

                        trackMinorUpdate()

                        rsTrack.MoveNext()

                    End While

                    ' The filter is cleared so that other code sees all tracks again.
                    rsTrack.Filter = ADODB.FilterGroupEnum.adFilterNone

                End If

            End If


        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#End Region

#Region "Load music playlist and populate music player"


    ''' <summary>
    ''' Rebuilds the playlist saved in My.Settings without starting playback and shows its first
    ''' track in the toolbar. All-zero saved IDs, as StopMusic stores them, leave nothing to show.
    ''' </summary>
    Public Sub LoadSavedMusicPlaylist()

        Try

            blnFromSavedPlaylist = True

            With frmMain

                ' autoStart is turned off so that assigning the new playlist inside
                ' PopulatePlaylist does not start playing.
                .MusicPlayer.settings.autoStart = False
                PopulatePlaylist(My.Settings.MediaPlayerPlaylistArtistID, My.Settings.MediaPlayerPlaylistMediaTypeId, My.Settings.MediaPlayerPlaylistAlbumID, My.Settings.MediaPlayerPlaylistDiscID, My.Settings.MediaPlayerPlaylistTrackID, .MusicPlayer)

                ' currentMedia is Nothing when no file was added. Otherwise entry 0 of
                ' arrMusicPlaylistDetails describes the first playlist item, because
                ' PopulatePlaylist appends both lists in step.
                If .MusicPlayer.currentMedia Is Nothing Then
                Else
                    Dim clsPlaylistDetails As clsMusicPlaylistDetails = arrMusicPlaylistDetails(0)
                    .tbrMusicPlayerlblTrack.Text = clsPlaylistDetails.TrackDetails
                    .tbrMusicPlayerlblAlbumDetails.Text = clsPlaylistDetails.AlbumDetails
                    .tbrMusicPlayerlblLength.Text = UpdateCurrentMediaLengthPlayed(.MusicPlayer.Ctlcontrols.currentPosition, .MusicPlayer.Ctlcontrols.currentItem.duration)
                End If
            End With

            ' The flag is reset so that later PopulatePlaylist calls show the loading message
            ' again; the saved mute state is then applied.
            blnFromSavedPlaylist = False
            frmMain.MusicPlayer.settings.mute = clsReferenceData.MusicPlayerVolumeMuted

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the playlist details, saves the selection to My.Settings and picks one query from the
    ''' IDs. Each track whose media file exists on disk is appended to both Playlist and
    ''' arrMusicPlaylistDetails. The player's playlist is replaced only when at least one file was
    ''' added; otherwise Playlist is set to Nothing.
    ''' </summary>
    Public Sub PopulatePlaylist(ByVal ArtistID As Integer, ByVal MediaTypeId As Integer, ByVal AlbumID As Integer, ByVal DiscID As Integer, ByVal TrackID As Integer, ByRef MediaPlayer As AxWMPLib.AxWindowsMediaPlayer)

        Try
            Dim intLastMpSeq As Integer = 0
            Dim strPreviousAlbum As String = ""
            Dim strArtistName As String = ""
            Dim clsMusicPlaylistDetails As clsMusicPlaylistDetails

            'create new playlist

            Playlist = MediaPlayer.newPlaylist("myPlayList", "")
            arrMusicPlaylistDetails.Clear()

            ' The selection is saved before the query runs, even when nothing ends up playable.
            UpdateApplicationPlaylistSettings(ArtistID, MediaTypeId, AlbumID, DiscID, TrackID)

            strSQl = ""

            ' Each later test overwrites the query, so the most specific nonzero ID wins: TrackID
            ' over DiscID over AlbumID over ArtistID. With AlbumID 5 and DiscID 9, the disc query
            ' runs. MediaTypeId only narrows the artist query. With every ID at 0 no query runs,
            ' and Playlist ends as Nothing.
            If ArtistID > 0 Then
                If MediaTypeId > 0 Then
                    strSQl = "SELECT * FROM TrackWithMediaData WHERE ArtistID = " & ArtistID & " AND MediaTypeID = " & MediaTypeId & " AND TrackNo <> '' AND MultiTrackSequence = 0 ORDER BY AlbumName, FK_AlbumID, DiscSequence, Sequence, MultiTrackSequence"
                Else
                    strSQl = "SELECT * FROM TrackWithMediaData WHERE ArtistID = " & ArtistID & " AND TrackNo <> '' AND MultiTrackSequence = 0 ORDER BY AlbumName, FK_AlbumID, DiscSequence, Sequence, MultiTrackSequence"
                End If
            End If

            ' Every query needs a non-blank TrackNo and MultiTrackSequence 0. The album, disc and
            ' track queries also need ArtistSequence 1.
            If AlbumID > 0 Then
                strSQl = "SELECT * FROM TrackWithMediaData WHERE FK_AlbumID = " & AlbumID & " AND ArtistSequence = 1 AND TrackNo <> '' and MultiTrackSequence = 0 ORDER BY AlbumName,DiscSequence, Sequence, MultiTrackSequence"
            End If

            If DiscID > 0 Then
                strSQl = "SELECT * FROM TrackWithMediaData WHERE FK_DiscID = " & DiscID & " AND ArtistSequence = 1 AND TrackNo <> '' and MultiTrackSequence = 0 ORDER BY AlbumName,DiscSequence, Sequence, MultiTrackSequence"

            End If

            If TrackID > 0 Then
                strSQl = "SELECT * FROM TrackWithMediaData WHERE ID = " & TrackID & " AND ArtistSequence = 1 AND TrackNo <> '' and MultiTrackSequence = 0 ORDER BY AlbumName,DiscSequence, Sequence, MultiTrackSequence"

            End If

            If Len(strSQl) > 0 Then
                rsTemp = SelectGenericSQL(strSQl)
                While rsTemp.EOF = False
                    'add to playlist
                    If Len(Trim(rsTemp.Fields("MediaDirectory").Value)) > 0 And Len(Trim(rsTemp.Fields("MediaFilename").Value)) > 0 Then


                        ' A row is skipped when its folder or file name is blank or its file does
                        ' not exist, so the playlist can hold fewer tracks than the query
                        ' returned.
                        If File.Exists(Trim((rsTemp.Fields("MediaDirectory").Value)) & Trim((rsTemp.Fields("MediaFilename").Value))) Then
                            clsMusicPlaylistDetails = New clsMusicPlaylistDetails

                            clsMusicPlaylistDetails.TrackDetails = Trim((rsTemp.Fields("TrackNo").Value)) & " - " & Trim((rsTemp.Fields("Name").Value))
                            clsMusicPlaylistDetails.SourceURL = Trim((rsTemp.Fields("MediaDirectory").Value)) & Trim((rsTemp.Fields("MediaFilename").Value))
                            ' AlbumDetails combines the album name with the count from
                            ' CalculateNoTracksOnAlbum, giving for example "Album (12 tracks)".
                            clsMusicPlaylistDetails.AlbumDetails = Trim((rsTemp.Fields("AlbumName").Value)) & " (" & CalculateNoTracksOnAlbum(rsTemp.Fields("FK_AlbumId").Value) & " tracks)"
                            arrMusicPlaylistDetails.Add(clsMusicPlaylistDetails)
                            ' The details entry and the media item are appended together, so index
                            ' n of arrMusicPlaylistDetails describes item n of Playlist.
                            Playlist.appendItem(MediaPlayer.newMedia(Trim((rsTemp.Fields("MediaDirectory").Value)) & Trim((rsTemp.Fields("MediaFilename").Value))))
                            intLastMpSeq = intLastMpSeq + 1

                        End If

                    End If

                    rsTemp.MoveNext()

                End While
            End If


            If Playlist.count > 0 Then
                ' For a normal load, the labels are cleared and show a loading message. A
                ' saved-playlist restore leaves the labels to LoadSavedMusicPlaylist.
                If blnFromSavedPlaylist Then
                Else
                    frmMain.tbrMusicPlayerlblTrack.Text = "Loading... Please Wait"
                    frmMain.tbrMusicPlayerlblLength.Text = ""
                    frmMain.tbrMusicPlayerlblAlbumDetails.Text = ""
                End If

                MediaPlayer.currentPlaylist = Playlist
            Else
                Playlist = Nothing
            End If


        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Stores the five selection IDs that LoadSavedMusicPlaylist reads back. StopMusic stores all
    ''' zeros, which leaves nothing to restore.
    ''' </summary>
    Private Sub UpdateApplicationPlaylistSettings(ByVal ArtistID As Integer, ByVal MediaTypeId As Integer, ByVal AlbumID As Integer, ByVal DiscID As Integer, ByVal TrackID As Integer)

        Try
            My.Settings.MediaPlayerPlaylistArtistID = ArtistID
            My.Settings.MediaPlayerPlaylistMediaTypeId = MediaTypeId
            My.Settings.MediaPlayerPlaylistAlbumID = AlbumID
            My.Settings.MediaPlayerPlaylistDiscID = DiscID
            My.Settings.MediaPlayerPlaylistTrackID = TrackID
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#End Region

#Region "Play music"


    ''' <summary>
    ''' While a CD is playing, resumes it through PlayCD without reloading its playlist, and the IDs
    ''' are ignored. Otherwise the file playlist is rebuilt when ResetPlaylist is True or when none
    ''' exists, and playback starts only if the playlist holds tracks.
    ''' </summary>
    Public Sub PlayMusic(ByVal ArtistId As Integer, ByVal MediaTypeId As Integer, ByVal AlbumId As Integer, ByVal DiscID As Integer, ByVal TrackID As Integer, ByVal ResetPlaylist As Boolean)

        Try

            If blnCDPlaying Then
                PlayCD(intPlayingCDDriveNo, False)
            Else

                If ResetPlaylist Then
                    Playlist = Nothing
                End If

                If Playlist Is Nothing Then
                    With frmMain
                        Call PopulatePlaylist(ArtistId, MediaTypeId, AlbumId, DiscID, TrackID, .MusicPlayer)
                    End With
                End If

                If Playlist Is Nothing Then
                Else
                    ' Starting playback also enables tmrMusicPlayer and switches the button to its
                    ' pause icon and tooltip; PauseMusic and StopMusic undo these.
                    frmMain.MusicPlayer.Ctlcontrols.play()
                    frmMain.tmrMusicPlayer.Enabled = True
                    frmMain.tbrMusicPlayerbtnPlayPause.Image = frmMain.imgIcon.Images("MusicPause")
                    frmMain.tbrMusicPlayerbtnPlayPause.ToolTipText = "Pause"
                End If

            End If

            ' The saved mute state is applied again on every call, CD or file.
            frmMain.MusicPlayer.settings.mute = clsReferenceData.MusicPlayerVolumeMuted

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#End Region

#Region "Music Player Controls"

    ''' <summary>
    ''' Discards the file playlist and clears the CD flag and drive number. It then stops the
    ''' player, resets the toolbar labels and button, stores zero IDs so that no playlist is
    ''' restored later, and stops the timer.
    ''' </summary>
    Public Sub StopMusic()

        Try

            Playlist = Nothing
            ' When a CD was playing only the flag is cleared; the player's current playlist is
            ' emptied only for file playback.
            If blnCDPlaying Then
                blnCDPlaying = False
            Else
                frmMain.MusicPlayer.currentPlaylist.clear()
            End If

            intPlayingCDDriveNo = 0
            frmMain.MusicPlayer.Ctlcontrols.stop()
            frmMain.tbrMusicPlayerlblTrack.Text = ""
            frmMain.tbrMusicPlayerlblAlbumDetails.Text = ""
            frmMain.tbrMusicPlayerlblLength.Text = ""
            frmMain.tbrMusicPlayerbtnPlayPause.Image = frmMain.imgIcon.Images("MusicPlay")
            frmMain.tbrMusicPlayerbtnPlayPause.ToolTipText = "Play"
            UpdateApplicationPlaylistSettings(0, 0, 0, 0, 0)
            frmMain.tmrMusicPlayer.Enabled = False

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Public Sub NextTrack()

        Try

            ' Nothing happens when the player has no current media.
            If frmMain.MusicPlayer.currentMedia Is Nothing Then
                Exit Sub
            End If

            If blnCDPlaying Then
                frmMain.MusicPlayer.Ctlcontrols.next()
            Else
                frmMain.MusicPlayer.Ctlcontrols.next()
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Public Sub PreviousTrack()

        Try
            ' Nothing happens when the player has no current media.
            If frmMain.MusicPlayer.currentMedia Is Nothing Then
                Exit Sub
            End If

            If blnCDPlaying Then
                frmMain.MusicPlayer.Ctlcontrols.previous()
            Else
                frmMain.MusicPlayer.Ctlcontrols.previous()
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Pauses without discarding the playlist, so a later PlayMusic resumes from the same place.
    ''' The button shows Play again and the timer stops.
    ''' </summary>
    Public Sub PauseMusic()

        Try
            frmMain.tbrMusicPlayerbtnPlayPause.Image = frmMain.imgIcon.Images("MusicPlay")
            frmMain.tbrMusicPlayerbtnPlayPause.ToolTipText = "Play"
            frmMain.MusicPlayer.Ctlcontrols.pause()
            frmMain.tmrMusicPlayer.Enabled = False

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Returns a time as minutes and seconds. It shows elapsed time when
    ''' MediaPlayer_DisplayLengthPlayed is set; otherwise it shows the time remaining with a leading
    ''' minus. Both inputs are in seconds.
    ''' </summary>
    Public Function UpdateCurrentMediaLengthPlayed(ByVal dblLengthPlayed As Double, ByVal dblDuration As Double) As String

        UpdateCurrentMediaLengthPlayed = ""

        Try
            Dim dblHour As Double = 0
            Dim dblMinute As Double = 0
            Dim dblSeconds As Double = 0
            Dim dblHourMinutes As Double = 0
            Dim dblMinutes As Double = 0

            If clsReferenceData.MediaPlayer_DisplayLengthPlayed Then

            Else
                ' Remaining time is duration minus position; with duration 200 and position 75
                ' this gives 125.
                dblLengthPlayed = dblDuration - dblLengthPlayed
            End If

            ' CLng rounds to a whole number before the integer division. dblHour then holds whole
            ' minutes and dblMinute the leftover seconds, and they are packed into one number as
            ' minutes*100 + seconds so that the format string can place the colon. For 125:
            ' dblHour = 2, dblMinute = 5, dblHourMinutes = 0, dblSeconds = 5, dblMinutes = 205.
            dblHour = CLng(dblLengthPlayed) \ 60
            dblMinute = dblLengthPlayed Mod 60  'remainder of above sum
            dblHourMinutes = CLng(dblHour) \ 60
            dblSeconds = dblMinute - (dblHourMinutes * 60) 'remainder of above sum for time in duration
            dblMinutes = ((dblHour + dblHourMinutes) * 100) + dblSeconds 'sum the time in the duration

            ' Format(205, "#0:00") gives "2:05", and the remaining-time form gives "-2:05".
            If clsReferenceData.MediaPlayer_DisplayLengthPlayed Then
                UpdateCurrentMediaLengthPlayed = Format(dblMinutes, "#0:00")
            Else
                UpdateCurrentMediaLengthPlayed = Format(dblMinutes, "-#0:00")
            End If


        Catch ex As Exception
            ErrorProcess(ex)
        End Try

        Return UpdateCurrentMediaLengthPlayed

    End Function

#End Region

#Region "Play CD"

    ''' <summary>
    ''' Plays the CD at the given position in the player's cdromCollection. With ResetPlaylist False
    ''' the player's current playlist is kept, which is how PlayMusic resumes a paused CD. A drive
    ''' with no audio items stops all playback and shows "No Audio CD Inserted".
    ''' </summary>
    Public Sub PlayCD(ByVal CDDriveNo As Integer, ByVal ResetPlaylist As Boolean)

        Try
            If frmMain.MusicPlayer.cdromCollection.Item(CDDriveNo).Playlist.count > 0 Then
                If ResetPlaylist Then
                    frmMain.MusicPlayer.currentPlaylist = frmMain.MusicPlayer.cdromCollection.Item(CDDriveNo).Playlist
                End If

                frmMain.MusicPlayer.Ctlcontrols.play()
                frmMain.tmrMusicPlayer.Enabled = True
                frmMain.tbrMusicPlayerbtnPlayPause.Image = frmMain.imgIcon.Images("MusicPause")
                frmMain.tbrMusicPlayerbtnPlayPause.ToolTipText = "Pause"
                blnCDPlaying = True
            Else
                ' StopMusic clears the labels, so the message is written after it to stay visible.
                StopMusic()
                frmMain.tbrMusicPlayerlblTrack.Text = "No Audio CD Inserted"
                frmMain.tbrMusicPlayerlblAlbumDetails.Text = ""
                frmMain.tbrMusicPlayerlblLength.Text = ""
            End If


        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#End Region

#Region "Music Player Volume"

    ''' <summary>
    ''' Toggles mute and sets the button's tooltip and icon to the opposite action. The new state is
    ''' saved both to reference data and to clsReferenceData.MusicPlayerVolumeMuted, which PlayMusic
    ''' and LoadSavedMusicPlaylist apply again.
    ''' </summary>
    Public Sub ChangeVolumeMute()

        Try

            If frmMain.MusicPlayer.settings.mute Then
                frmMain.MusicPlayer.settings.mute = False
                frmMain.tbrMusicPlayerbtnVolume.ToolTipText = "Mute"
                frmMain.tbrMusicPlayerbtnVolume.Image = frmMain.imgIcon.Images("MusicVolume")
                MaintainReferenceData("MusicPlayer", "Volume", "Muted", False)
                clsReferenceData.MusicPlayerVolumeMuted = False
            Else
                frmMain.MusicPlayer.settings.mute = True
                frmMain.tbrMusicPlayerbtnVolume.ToolTipText = "Sound"
                frmMain.tbrMusicPlayerbtnVolume.Image = frmMain.imgIcon.Images("MusicVolumeMuted")
                MaintainReferenceData("MusicPlayer", "Volume", "Muted", True)
                clsReferenceData.MusicPlayerVolumeMuted = True
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try


    End Sub

    ''' <summary>
    ''' Handles a click in the volume drop-down. It unchecks every item, checks the clicked one and
    ''' sets the volume to ten times its tag, so a tag of 7 gives 70 on the player's 0 to 100 scale.
    ''' The tag is also saved as the stored volume. Members are reached late-bound through Object,
    ''' and any exception is discarded.
    ''' </summary>
    Public Sub ChangeVolume(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs)
        Try
            Dim menuItem As Object = e.ClickedItem
            frmMain.UncheckMenuItems(sender.dropdownitems, False)
            menuItem.checked = True
            frmMain.MusicPlayer.settings.volume = menuItem.tag * 10
            frmMain.tbrMusicPlayerbtnVolume.ToolTipText = "Mute"
            frmMain.tbrMusicPlayerbtnVolume.Image = frmMain.imgIcon.Images("MusicVolume")
            MaintainReferenceData("MusicPlayer", "Volume", "", menuItem.tag)
            clsReferenceData.MusicPlayerVolume = menuItem.tag
        Catch ex As Exception
        End Try

    End Sub

#End Region

#Region "Import From Itunes"


    ''' <summary>
    ''' Imports the iTunes library XML into ItunesTrack, then groups the newly added tracks into
    ''' ItunesAlbum rows. In append-only mode existing rows stay and only TrackIDs above the last
    ''' loaded one are taken; otherwise both tables are emptied first. Always returns Nothing, and
    ''' failures go to ErrorProcess.
    ''' </summary>
    Public Function LoadItunesLibrary(ByVal frmProgressActual As frmProgress) As Object

        Try

            If clsReferenceData.ItunesMusicLibraryXMlAppendOnly Then

            Else
                'Remove all the existing items in the database
                'and reload the library de novo
                '
                CloseRecordSet(rsItunesAlbum)
                CloseRecordSet(rsItunesTrack)
                ' The recordsets are closed before the tables are emptied and reopened afterwards.
                ' The last loaded TrackID goes back to 0 so that every track in the file is taken.
                strSQl = "DELETE * FROM ItunesTrack"
                mCN.Execute(strSQl)
                strSQl = "DELETE * FROM ItunesAlbum"
                mCN.Execute(strSQl)
                SelectAllRecords(rsItunesAlbum, "ItunesAlbum")
                SelectAllRecords(rsItunesTrack, "ItunesTrack")
                clsReferenceData.ItunesMusicLibraryXMlLastTrackIDLoaded = 0
            End If

            ReadItunesMusicLibraryXML()
            ' The progress form advances one work item after parsing and again after grouping.
            frmProgressActual.moveToNextWorkListItem(0)
            'Create the albums
            '
            rsItunesTrack.Filter = "TrackID > " & clsReferenceData.ItunesMusicLibraryXMlLastTrackIDLoaded
            ' With the filter set above, grouping sees only this run's tracks, in TrackID order.
            rsItunesTrack.Sort = "TrackId"

            Dim strAlbum As String = ""
            Dim strArtist As String = ""
            Dim blnVariousArtists As Boolean = False
            Dim intNoTracks As Integer = 0
            Dim intTracksProcessed As Integer = 0
            Dim intEndTrackNo As Integer = 0

            If rsItunesTrack.EOF Then
            Else
                rsItunesTrack.MoveFirst()

                strAlbum = rsItunesTrack.Fields("Album").Value
                strArtist = rsItunesTrack.Fields("Artist").Value

                ' An album row is opened from the first track; later rows close it and open the
                ' next. Album rows are left pending after AddNew and are saved by the next AddNew,
                ' as ADO does for a record still being added.
                rsItunesAlbum.AddNew()
                rsItunesAlbum.Fields("Name").Value = strAlbum
                rsItunesAlbum.Fields("ReleaseYear").Value = rsItunesTrack.Fields("Year").Value
                rsItunesAlbum.Fields("Genre").Value = rsItunesTrack.Fields("Genre").Value
                rsItunesAlbum.Fields("StartTrackNo").Value = rsItunesTrack.Fields("TrackID").Value
                intNoTracks = rsItunesTrack.Fields("NoTracks").Value
                intTracksProcessed = 1

                While rsItunesTrack.EOF = False
                    ' A new album starts when the album name changes or the count passes the
                    ' album's Track Count. For a 10-track album, the 11th consecutive row with the
                    ' same name has intTracksProcessed 11 and opens a second album. EndTrackNo is
                    ' the TrackID of the last row before the break.
                    If strAlbum <> rsItunesTrack.Fields("Album").Value Or intTracksProcessed > intNoTracks Then
                        'Update EndTrackNo

                        rsItunesAlbum.Fields("EndTrackNo").Value = intEndTrackNo


                        If blnVariousArtists Then
                            rsItunesAlbum.Fields("ArtistName").Value = "Various Artists"
                        Else
                            rsItunesAlbum.Fields("ArtistName").Value = strArtist
                        End If

                        blnVariousArtists = False
                        strAlbum = rsItunesTrack.Fields("Album").Value
                        strArtist = rsItunesTrack.Fields("Artist").Value
                        rsItunesAlbum.AddNew()
                        rsItunesAlbum.Fields("Name").Value = strAlbum
                        rsItunesAlbum.Fields("ReleaseYear").Value = rsItunesTrack.Fields("Year").Value
                        rsItunesAlbum.Fields("Genre").Value = rsItunesTrack.Fields("Genre").Value
                        rsItunesAlbum.Fields("StartTrackNo").Value = rsItunesTrack.Fields("TrackID").Value
                        intNoTracks = rsItunesTrack.Fields("NoTracks").Value
                        intTracksProcessed = 1


                    End If

                    ' Any track in the group whose artist differs from the first track's artist
                    ' marks the album as "Various Artists".
                    If strArtist <> rsItunesTrack.Fields("Artist").Value Then
                        blnVariousArtists = True
                    End If

                    intEndTrackNo = rsItunesTrack.Fields("TrackID").Value

                    rsItunesTrack.MoveNext()
                    intTracksProcessed = intTracksProcessed + 1

                End While

                ' The last open album is closed the same way after the loop.
                rsItunesAlbum.Fields("EndTrackNo").Value = intEndTrackNo

                If blnVariousArtists Then
                    rsItunesAlbum.Fields("ArtistName").Value = "Various Artists"
                Else
                    rsItunesAlbum.Fields("ArtistName").Value = strArtist
                End If

            End If

            ' The highest TrackID among the filtered rows is saved to reference data and to
            ' clsReferenceData, so the next append-only run starts after it. When no new rows were
            ' read, the saved value stays as it was.
            If rsItunesTrack.RecordCount > 0 Then
                rsItunesTrack.Sort = "TrackID"
                rsItunesTrack.MoveLast()
                MaintainReferenceData("Itunes", "ItunesMusicLibraryXML", "LastTrackIDLoaded", rsItunesTrack.Fields("TrackID").Value)
                clsReferenceData.ItunesMusicLibraryXMlLastTrackIDLoaded = rsItunesTrack.Fields("TrackID").Value
                rsItunesTrack.Filter = ADODB.FilterGroupEnum.adFilterNone
            End If

            frmProgressActual.moveToNextWorkListItem(0)

            Return Nothing

        Catch ex As Exception
            ErrorProcess(ex)
            Return Nothing
        End Try


    End Function

    ''' <summary>
    ''' Reads the library file as a stream of text nodes, in which each key's text is followed by
    ''' its value's text. strNodeName holds the previous text, so each value is matched against the
    ''' key before it; after "Artist" comes the artist's name. A track is written to rsItunesTrack
    ''' when its Location value is read.
    ''' </summary>
    Public Sub ReadItunesMusicLibraryXML()

        ' With On Error Resume Next a failing statement is skipped and reading goes on, so a value
        ' that cannot be converted leaves its variable as it was.
        On Error Resume Next

        Dim xmlTR As New Xml.XmlTextReader(clsReferenceData.ItunesMusicLibraryXMlLocation)
        ' With no resolver, external resources such as the document type definition are not
        ' fetched.
        xmlTR.XmlResolver = Nothing

        Dim strNodeName As String = ""
        Dim intTrackID As Integer = 0
        Dim strName As String = ""
        Dim strSongName As String = ""
        Dim strArtist As String = ""
        Dim strComposer As String = ""
        Dim strAlbum As String = ""
        Dim strGenre As String = ""
        Dim strTotalTime As String = ""
        Dim strDiscNo As String = ""
        Dim strTrackNo As String = ""
        Dim strYear As String = ""
        Dim strLocation As String
        Dim intNoTracks As Integer = 0


        Dim strDirectory As Object = ""
        Dim strFileName As Object = ""

        Dim blnMoveNext As Boolean = False

        ' Only text nodes are handled. Element nodes such as key and string are passed over, so
        ' strNodeName changes only on text.
        Do While xmlTR.Read()
            Select Case xmlTR.NodeType
                Case Xml.XmlNodeType.Text
                    Select Case strNodeName
                        Case "Track ID"
                            intTrackID = xmlTR.Value
                        Case "Name"
                            strName = xmlTR.Value
                            strSongName = xmlTR.Value
                        Case "Artist"
                            strArtist = xmlTR.Value
                        Case "Composer"
                            strComposer = xmlTR.Value
                        Case "Album"
                            strAlbum = xmlTR.Value
                        Case "Genre"
                            strGenre = xmlTR.Value
                        Case "Total Time"
                            strTotalTime = xmlTR.Value
                        Case "Disc Number"
                            strDiscNo = xmlTR.Value
                        Case "Track Number"
                            strTrackNo = xmlTR.Value
                        Case "Year"
                            strYear = xmlTR.Value
                        Case "Track Count"
                            intNoTracks = xmlTR.Value
                        Case "Location"
                            strLocation = xmlTR.Value

                            ' Only .mp3 and .wma locations give a directory and file name; other
                            ' files keep the cleared values.
                            If Len(Trim(strLocation)) > 0 Then
                                Dim strExtension As String = ""

                                Dim arrayLocation() As String = Split(strLocation, "/")


                                strExtension = strLocation.Substring(strLocation.LastIndexOf("."c) + 1)

                                If UCase(strExtension) = "MP3" Or UCase(strExtension) = "WMA" Then
                                    strFileName = arrayLocation(UBound(arrayLocation))
                                    strDirectory = Mid(strLocation, 1, Len(strLocation) - Len(strFileName))
                                    strDirectory = Replace(strDirectory, "file://localhost/", "")
                                    strDirectory = Uri.UnescapeDataString(strDirectory)
                                    strFileName = Uri.UnescapeDataString(strFileName)
                                End If
                            End If

                            ' In append-only mode a track is written only if its TrackID is above
                            ' the last loaded one; otherwise every track is written.
                            If clsReferenceData.ItunesMusicLibraryXMlAppendOnly Then
                                If intTrackID > clsReferenceData.ItunesMusicLibraryXMlLastTrackIDLoaded Then
                                    blnMoveNext = True
                                Else
                                    blnMoveNext = False
                                End If
                            Else
                                blnMoveNext = True
                            End If
                            If blnMoveNext Then

                                rsItunesTrack.AddNew()
                                rsItunesTrack.Fields("TrackID").Value = intTrackID
                                ' Text fields are cut to their first 255 characters, and Album to
                                ' its first 100.
                                rsItunesTrack.Fields("Name").Value = Mid(strName, 1, 255)
                                rsItunesTrack.Fields("SongName").Value = Mid(strSongName, 1, 255)
                                rsItunesTrack.Fields("Artist").Value = Mid(strArtist, 1, 255)
                                rsItunesTrack.Fields("Composer").Value = Mid(strComposer, 1, 255)
                                rsItunesTrack.Fields("Album").Value = Mid(strAlbum, 1, 100)
                                rsItunesTrack.Fields("Genre").Value = Mid(strGenre, 1, 255)
                                ' Total Time is in milliseconds, so 215000 becomes 215 seconds
                                ' before ConvertSecondsToSaveTime. The raw value is kept in
                                ' TotalTime.
                                rsItunesTrack.Fields("Length").Value = ConvertSecondsToSaveTime(CDbl(strTotalTime) / 1000)
                                rsItunesTrack.Fields("TotalTime").Value = strTotalTime
                                rsItunesTrack.Fields("DiscNo").Value = strDiscNo
                                rsItunesTrack.Fields("TrackNo").Value = strTrackNo
                                rsItunesTrack.Fields("NoTracks").Value = intNoTracks
                                rsItunesTrack.Fields("Year").Value = strYear
                                rsItunesTrack.Fields("MediaDirectory").Value = strDirectory
                                rsItunesTrack.Fields("MediaFileName").Value = strFileName

                                rsItunesTrack.Update()

                            End If

                            ' The values set to blank here are cleared after each Location,
                            ' whether or not the track was written.
                            intTrackID = 0
                            strName = ""
                            strArtist = ""
                            strComposer = ""
                            strAlbum = ""
                            strGenre = ""
                            strTotalTime = ""
                            strDiscNo = ""
                            strTrackNo = ""
                            strYear = ""
                            strDirectory = ""
                            strFileName = ""
                    End Select

                    ' Every text, key or value, becomes the previous text for the next match.
                    strNodeName = xmlTR.Value

            End Select

        Loop

    End Sub

#End Region

#Region "Import from MP3 folder"

    ''' <summary>
    ''' Scans MP3MusicFolder and its subfolders for MP3 and WMA files, stages their tags in
    ''' rsMP3Tags, then writes tracks and albums through SaveMP3TagsToDatabase. Any exception,
    ''' including one from an unreadable folder, shows an "Unable to Import" message and returns
    ''' Nothing.
    ''' </summary>
    Public Function LoadMP3Folder(ByVal frmProgressActual As frmProgress) As Object

        Try

            ' rsMP3Tags is built by CreateRecordset from rsMP3Track and given two sort columns.
            ' ADO allows fields to be appended only before Open, so this order is required.
            CreateRecordset(rsMP3Track, rsMP3Tags)
            rsMP3Tags.Fields.Append("SortMediaDirectory", ADODB.DataTypeEnum.adVarWChar, 255)
            rsMP3Tags.Fields.Append("SortTrackNo", ADODB.DataTypeEnum.adInteger)
            rsMP3Tags.Open()

            Dim diParent As IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(clsReferenceData.MP3MusicFolder)
            ' The progress bar's maximum is the number of subfolders plus one for the root,
            ' matching one progress update per folder in RecurseThroughSubDirectories.
            frmProgressActual.setProgressBarMax(diParent.GetDirectories("*", SearchOption.AllDirectories).Length + 1)
            RecurseThroughSubDirectories(clsReferenceData.MP3MusicFolder, frmProgressActual)
            SaveMP3TagsToDatabase(frmProgressActual)

            frmProgressActual.moveToNextWorkListItem(0)
            CloseRecordSet(rsMP3Tags)

            Return Nothing


        Catch ex As Exception
            DisplayMessagebox("Unable to Import MP3 / WMA", "The selected folder is not accessible." & vbCrLf & "Please try again.", MsgBoxStyle.OkOnly)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Processes a folder's own audio files first, then records the folder's scan time, then
    ''' descends into each subfolder. DoEvents keeps the window responsive, and blnProgressCancelled
    ''' ends the walk at the next check.
    ''' </summary>
    Private Sub RecurseThroughSubDirectories(ByVal DirectoryName As String, ByVal frmProgressActual As frmProgress)

        Dim strExtension As String = ""
        Dim file As IO.FileInfo
        Dim dirinfo As IO.DirectoryInfo
        Dim files As IO.FileInfo()


        dirinfo = My.Computer.FileSystem.GetDirectoryInfo(DirectoryName)
        files = dirinfo.GetFiles

        For Each file In files
            ' The extension is the text after the last dot, compared without regard to case. A
            ' file name with no dot is taken whole as its extension.
            strExtension = file.FullName.Substring(file.FullName.LastIndexOf("."c) + 1)

            If UCase(strExtension) = "MP3" Or UCase(strExtension) = "WMA" Then
                ' The counter rises before each audio file is read. If its tags give no track
                ' number, the third audio file in a folder is numbered 3.
                intNextMP3TrackNo = intNextMP3TrackNo + 1
                ProcessMP3File(file.FullName, file, DirectoryName)
            End If
            My.Application.DoEvents()
            If blnProgressCancelled Then
                Exit Sub
            End If
        Next
        ' ProcessMP3Directory runs only after every file in the folder has been checked. In
        ' append-only mode, ProcessMP3File compares file creation times with the previous scan
        ' time, which this call then replaces.
        intNextMP3TrackNo = 0
        frmProgressActual.updateProgress("Reading Folder... " & DirectoryName)
        ProcessMP3Directory(DirectoryName)

        For Each subDirectoryName As String In Directory.GetDirectories(DirectoryName)

            RecurseThroughSubDirectories(subDirectoryName, frmProgressActual)
            My.Application.DoEvents()
            If blnProgressCancelled Then
                Exit Sub
            End If
        Next subDirectoryName

    End Sub

    Private Sub ProcessMP3Directory(ByVal DirectoryName As String)

        ' Directories are stored, and looked up here and in ProcessMP3File, with a single
        ' trailing backslash.
        Dim strStoredDirectory As String = Trim(DirectoryName) & If(Mid(DirectoryName, Len(DirectoryName), 1) = "\", "", "\")
        ' A folder without a row gets one. Either way DateLastScanned is set to the current UTC
        ' time, which ProcessMP3File compares with file creation times in UTC.
        rsMP3Directories.Filter = "Directory = '" & FormatApostrophe(strStoredDirectory) & "'"
        If rsMP3Directories.RecordCount = 0 Then
            'add directory

            rsMP3Directories.AddNew()
            rsMP3Directories!Directory = strStoredDirectory

            rsMP3Directories!DateLastScanned = My.Computer.Clock.GmtTime

        Else

            rsMP3Directories!DateLastScanned = My.Computer.Clock.GmtTime

        End If

        rsMP3Directories.Update()
        rsMP3Directories.Filter = ADODB.FilterGroupEnum.adFilterNone


    End Sub


    ''' <summary>
    ''' Decides whether to read a file's tags. Outside append-only mode every file is read. In
    ''' append-only mode a file is skipped only when its folder has a row whose DateLastScanned is
    ''' later than the file's UTC creation time.
    ''' </summary>
    Private Sub ProcessMP3File(ByVal fileName As String, ByVal FileInfo As IO.FileInfo, ByVal directoryName As String)

        Dim blnReadFile As Boolean = False
        Dim FileTimeDateLastScanned As DateTime
        'check whether to open file

        If clsReferenceData.MP3MusicFolderAppendOnly Then

            If Mid(directoryName, Len(directoryName), 1) = "\" Then
                rsMP3Directories.Filter = "Directory = '" & FormatApostrophe(Trim(directoryName)) & "'"
            Else
                rsMP3Directories.Filter = "Directory = '" & FormatApostrophe(Trim(directoryName & "\")) & "'"
            End If

            If rsMP3Directories.RecordCount > 0 Then
                FileTimeDateLastScanned = DateTime.Parse(rsMP3Directories.Fields("DateLastScanned").Value)

                ' A file created before the last scan is skipped, and one created at or after it
                ' is read; a folder with no row yet has all its files read.
                If DateTime.Compare(FileTimeDateLastScanned, FileInfo.CreationTimeUtc) > 0 Then
                    blnReadFile = False
                Else
                    blnReadFile = True
                End If
            Else
                blnReadFile = True
            End If
        Else
            blnReadFile = True
        End If

        If blnReadFile Then
            ReadMP3AndWMATags(fileName)
        End If


    End Sub


    ''' <summary>
    ''' Fills the shared tag object for one file and stages it as a row of rsMP3Tags. For MP3, an
    ''' ID3v2 tag is tried first, then ID3v1. Only if both fail are the file name, "Unknown Album",
    ''' "Unknown Artist" and the folder position used. WMA uses clsWMAID3Tag.ReadTag, with the same
    ''' fallbacks applied to each missing field.
    ''' </summary>
    Private Sub ReadMP3AndWMATags(ByVal FileName As String)
        Dim arrDirectory() As String = Split(FileName, "\")
        Dim strExtension As String = ""
        arrDirectory = Split(FileName, IO.Path.DirectorySeparatorChar)
        strExtension = FileName.Substring(FileName.LastIndexOf("."c) + 1)


        If UCase(strExtension) = "MP3" Then
            ResetMP3TagClass(clsSelectedMP3Tag)
            If ReadMP3ID3V2(FileName) Then
                If Len(Trim(clsSelectedMP3Tag.TrackNo)) > 0 Then
                Else
                    ' A tag without a track number gets the file's position in its folder, and one
                    ' without a title gets "Unknown Track".
                    clsSelectedMP3Tag.TrackNo = intNextMP3TrackNo
                    clsSelectedMP3Tag.SortTrackNo = intNextMP3TrackNo
                End If
                If Len(Trim(clsSelectedMP3Tag.Name)) > 0 Then
                Else
                    clsSelectedMP3Tag.Name = "Unknown Track"
                End If
            Else
                If ReadMP3ID3V1(FileName) Then
                Else
                    ' Without any tag the name is the file name minus its last four characters, so
                    ' "Song.mp3" gives "Song".
                    clsSelectedMP3Tag.Name = Mid(arrDirectory((UBound(arrDirectory))), 1, Len(arrDirectory(UBound(arrDirectory))) - 4)
                    clsSelectedMP3Tag.SongName = Mid(arrDirectory((UBound(arrDirectory))), 1, Len(arrDirectory(UBound(arrDirectory))) - 4)
                    clsSelectedMP3Tag.Album = "Unknown Album"
                    clsSelectedMP3Tag.Artist = "Unknown Artist"
                    clsSelectedMP3Tag.TrackNo = intNextMP3TrackNo
                    clsSelectedMP3Tag.SortTrackNo = intNextMP3TrackNo
                End If

            End If

            ' The folder keeps its trailing backslash. SortMediaDirectory keeps at most the
            ' folder's last 255 characters, to fit the 255-character sort column added in
            ' LoadMP3Folder.
            clsSelectedMP3Tag.MediaFileName = arrDirectory((UBound(arrDirectory)))
            clsSelectedMP3Tag.MediaDirectory = Mid(FileName, 1, Len(FileName) - Len(clsSelectedMP3Tag.MediaFileName))
            clsSelectedMP3Tag.SortMediaDirectory = Right(Mid(FileName, 1, Len(FileName) - Len(clsSelectedMP3Tag.MediaFileName)), 255)

            AddMP3TagToRs()

            ' The buffer is reset after staging so the next file starts empty.
            ResetMP3TagClass(clsSelectedMP3Tag)
        ElseIf UCase(strExtension) = "WMA" Then

            If clsSelectedWMATag.ReadTag(FileName) Then
                If Len(Trim(clsSelectedWMATag.Name)) > 0 Then
                Else
                    clsSelectedWMATag.Name = Mid(arrDirectory((UBound(arrDirectory))), 1, Len(arrDirectory(UBound(arrDirectory))) - 4)
                    clsSelectedWMATag.SongName = Mid(arrDirectory((UBound(arrDirectory))), 1, Len(arrDirectory(UBound(arrDirectory))) - 4)
                End If
                If Len(Trim(clsSelectedWMATag.Album)) > 0 Then
                Else
                    clsSelectedWMATag.Album = "Unknown Album"
                End If
                If Len(Trim(clsSelectedWMATag.Artist)) > 0 Then
                Else
                    clsSelectedWMATag.Artist = "Unknown Artist"
                End If
                If Len(Trim(clsSelectedWMATag.TrackNo)) > 0 Then
                Else
                    clsSelectedWMATag.TrackNo = intNextMP3TrackNo
                    clsSelectedWMATag.SortTrackNo = intNextMP3TrackNo
                End If

            Else

                clsSelectedWMATag.Name = Mid(arrDirectory((UBound(arrDirectory))), 1, Len(arrDirectory(UBound(arrDirectory))) - 4)
                clsSelectedWMATag.SongName = Mid(arrDirectory((UBound(arrDirectory))), 1, Len(arrDirectory(UBound(arrDirectory))) - 4)
                clsSelectedWMATag.Album = "Unknown Album"
                clsSelectedWMATag.Artist = "Unknown Artist"
                clsSelectedWMATag.TrackNo = intNextMP3TrackNo
                clsSelectedWMATag.SortTrackNo = intNextMP3TrackNo

            End If
            clsSelectedWMATag.MediaFileName = arrDirectory((UBound(arrDirectory)))
            clsSelectedWMATag.MediaDirectory = Mid(FileName, 1, Len(FileName) - Len(clsSelectedWMATag.MediaFileName))
            clsSelectedWMATag.SortMediaDirectory = Right(Mid(FileName, 1, Len(FileName) - Len(clsSelectedWMATag.MediaFileName)), 255)
            AddWMATagToRs()
            ResetWMATagClass(clsSelectedWMATag)
        End If


        ReDim arrDirectory(0)

    End Sub


    ''' <summary>
    ''' Reads the 128-byte ID3v1 block at the end of the file into clsSelectedMP3Tag and returns
    ''' True when that block starts with "TAG". Returns False when the file cannot be opened, is not
    ''' longer than 128 bytes, or has no such block.
    ''' </summary>
    Public Function ReadMP3ID3V1(ByVal FileName As String) As Boolean

        ReadMP3ID3V1 = False

        Try
            Dim BRead As BinaryReader
            Dim bytTrackNo As Byte
            Dim chas() As Char
            Dim intCntr As Integer = 0
            Dim strTagInfo As String = ""
            Dim bytGenre As Integer = 0

            Try
                BRead = New BinaryReader(File.Open(FileName, FileMode.Open))
            Catch Ex As Exception
                ReadMP3ID3V1 = False
                Exit Function
            End Try

            If BRead.BaseStream.Length > 128 Then
                BRead.BaseStream.Position = BRead.BaseStream.Length - 128
                chas = BRead.ReadChars(128)
                For intCntr = 0 To 127
                    ' Null characters become spaces, so Trim removes the padding of each
                    ' fixed-width field.
                    If chas(intCntr) = vbNullChar Then
                        strTagInfo = strTagInfo & " "
                    Else
                        strTagInfo = strTagInfo & chas(intCntr)
                    End If

                Next

            End If


            If Mid(strTagInfo, 1, 3) = "TAG" Then

                ' The fixed fields are the title at offset 3, the artist at 33 and the album at
                ' 63, each 30 characters, and the year's 4 characters at 93; Mid counts from 1.
                clsSelectedMP3Tag.Name = Trim(Mid(strTagInfo, 4, 30))
                clsSelectedMP3Tag.SongName = clsSelectedMP3Tag.Name
                clsSelectedMP3Tag.Artist = Trim(Mid(strTagInfo, 34, 30))
                clsSelectedMP3Tag.Album = Trim(Mid(strTagInfo, 64, 30))
                clsSelectedMP3Tag.Year = Trim(Mid(strTagInfo, 94, 4))

                ' In the ID3v1.1 layout a zero byte at offset 125 means the next byte holds the
                ' track number; otherwise the folder position is used.
                BRead.BaseStream.Position = BRead.BaseStream.Length - 3
                bytTrackNo = BRead.ReadByte
                If bytTrackNo = 0 Then

                    clsSelectedMP3Tag.TrackNo = BRead.Read
                    clsSelectedMP3Tag.SortTrackNo = clsSelectedMP3Tag.TrackNo
                Else
                    clsSelectedMP3Tag.TrackNo = intNextMP3TrackNo
                    clsSelectedMP3Tag.SortTrackNo = intNextMP3TrackNo
                End If

                BRead.BaseStream.Position = BRead.BaseStream.Length - 1
                ' The last byte is a genre number, which GetMP3Genre turns into a name.
                bytGenre = BRead.Read

                clsSelectedMP3Tag.Genre = clsSelectedMP3Tag.GetMP3Genre(bytGenre)
                ReadMP3ID3V1 = True

            Else
                ReadMP3ID3V1 = False

            End If

            BRead.Close()

        Catch ex As Exception
            ReadMP3ID3V1 = False
        End Try

    End Function

    ''' <summary>
    ''' Reads frames from an ID3v2 tag of major version 3 or 4 into clsSelectedMP3Tag through
    ''' AddID3V2_3DataToMP3Class. Returns True when frames were read up to the padding or the tag
    ''' end. Returns False when the file cannot be opened, holds no "ID3", has another version, is
    ''' shorter than the tag claims, or has a frame that runs past the tag end.
    ''' </summary>
    Public Function ReadMP3ID3V2(ByVal FileName As String) As Boolean

        ReadMP3ID3V2 = False

        Try
            Dim intTagStart As Integer = -1
            Dim BRead As BinaryReader
            Dim ChasFile() As Char
            Dim ChasBlock() As Char
            Dim BBlock() As Byte
            Dim lgthLenght As Long
            Dim intCntr As Integer = 0
            Dim intMajVersion As Integer = -1
            Dim intTagStartOffset As Integer = -1
            Dim intTagBlockSize As Integer = -1
            Dim strFrameID As String = ""
            Dim lgthFrameSize As Long = -1
            Dim intFrameSize As Integer = -1
            Dim strTagValue As String = ""

            Try

                BRead = New BinaryReader(File.Open(FileName, FileMode.Open))
            Catch Ex As Exception
                ReadMP3ID3V2 = False
                Exit Function
            End Try

            ' The whole file is read as characters and searched for the first "ID3". That index is
            ' then used as the stream position of the tag.
            ChasFile = BRead.ReadChars(BRead.BaseStream.Length)
            For intCntr = 0 To UBound(ChasFile) - 2

                If ChasFile(intCntr) = "I" And ChasFile(intCntr + 1) = "D" And ChasFile(intCntr + 2) = "3" Then
                    intTagStart = intCntr
                    Exit For
                End If
            Next

            If intTagStart > -1 Then
                ' The byte after "ID3" is the major version. After it, two bytes are skipped
                ' before the 4-byte size: the minor version and the flags.
                BRead.BaseStream.Position = intTagStart + 3
                intMajVersion = BRead.Read()
                If intMajVersion < 2 Or intMajVersion > 4 Then
                    ReadMP3ID3V2 = False
                    BRead.Close()
                    Exit Function
                End If
                BRead.BaseStream.Position = BRead.BaseStream.Position + 2
                ' ReadInt32 reads the size's bytes in little-endian order; getSize puts them back
                ' in the order they appear in the file.
                lgthLenght = BRead.ReadInt32
                ' The tag size is syncsafe: 7 bits in each of its 4 bytes.
                intTagBlockSize = getSyncsafeSize(getSize(lgthLenght))
                ' The stream must be longer than the tag's start plus its size, or no frame is
                ' read.
                If BRead.BaseStream.Length > (intTagBlockSize + intTagStart) Then

                    'start reading frames
                    Do While BRead.BaseStream.Position < (intTagBlockSize + intTagStart)

                        ' Each frame header is a 4-character ID, a 4-byte size and 2 flag bytes,
                        ' which are skipped below. Version 2 uses 3-character IDs and is not read
                        ' here.
                        If intMajVersion > 2 Then
                            'Major version <> 2 
                            ChasBlock = BRead.ReadChars(4)
                            strFrameID = ""
                            For intCntr = 0 To 3
                                If ChasBlock(intCntr) = vbNullChar Then
                                    strFrameID = strFrameID & " "
                                Else
                                    strFrameID = strFrameID & ChasBlock(intCntr)
                                End If
                            Next
                            lgthFrameSize = BRead.ReadInt32

                            intFrameSize = getSize(lgthFrameSize)
                            ' Version 4 frame sizes are syncsafe too.
                            If intMajVersion = 4 Then intFrameSize = getSyncsafeSize(intFrameSize)

                            BRead.BaseStream.Position = BRead.BaseStream.Position + 2

                            ' An ID that is all nulls marks the padding after the last frame.
                            ' Reading stops there, and the result stays as the earlier frames set
                            ' it.
                            If Len(Trim(strFrameID)) > 0 Then
                            Else
                                BRead.Close()
                                Exit Function
                            End If
                            ' The tag ends after its 10-byte header and intTagBlockSize bytes.
                            If BRead.BaseStream.Position + intFrameSize > intTagStart + 10 + intTagBlockSize Then
                                ReadMP3ID3V2 = False
                                BRead.Close()
                                Exit Function
                            End If
                            ' Zero bytes are dropped and every other byte becomes one character
                            ' through Chr. This removes a leading encoding byte of 0 along with
                            ' any null terminators.
                            BBlock = BRead.ReadBytes(intFrameSize)
                            strTagValue = ""
                            For intCntr = 0 To UBound(BBlock)
                                If BBlock(intCntr) = 0 Then
                                Else
                                    strTagValue = strTagValue & Chr(BBlock(intCntr))
                                End If
                            Next

                            AddID3V2_3DataToMP3Class(strFrameID, strTagValue)
                            ReDim BBlock(0)
                            strTagValue = ""

                            ReadMP3ID3V2 = True
                        Else
                            ReadMP3ID3V2 = False
                            'not supported (under consideration
                            BRead.Close()
                            Exit Function
                        End If
                    Loop
                Else
                    'no room for tag !!
                    ReadMP3ID3V2 = False
                    BRead.Close()
                    Exit Function
                End If

            Else
                'not an id3.2 tag
                ReadMP3ID3V2 = False
                BRead.Close()
                Exit Function

            End If

            BRead.Close()

        Catch ex As Exception
            ReadMP3ID3V2 = False

        End Try

    End Function

    ''' <summary>
    ''' Reverses the byte order of a 32-bit value, so a big-endian size read with ReadInt32 comes
    ''' out as its value. For example, file bytes 00 00 02 01 are read as &amp;H01020000 and give
    ''' &amp;H00000201 (513). Bit 7 of the top and bottom bytes is moved separately through &amp;H80
    ''' and &amp;H80000000.
    ''' </summary>
    Private Function getSize(ByVal lFromFile) As Long

        getSize = ((lFromFile) And &H7F000000) \ 16777216

        If ((lFromFile) And &H80000000) = &H80000000 Then
            getSize = getSize Or &H80&
        End If

        getSize = getSize Or ((((lFromFile) And &HFF0000) \ 65536) * 256&)

        getSize = getSize Or ((((lFromFile) And &HFF00&) \ 256&) * 65536)

        getSize = getSize Or (((lFromFile) And &H7F&) * 16777216)

        If ((lFromFile) And &H80) = &H80 Then
            getSize = getSize Or &H80000000
        End If

    End Function

    '''<summary>A syncsafe size, as getSize gives it: the low 7 bits of each of its 4 bytes.</summary>
    Private Function getSyncsafeSize(ByVal lSize As Long) As Long
        ' Continuing the example, 513 (&H0201) gives 1 Or (&H0200 \ 2) = 1 + 256 = 257. Each upper
        ' byte drops one bit for every byte below it.
        Return (lSize And &H7F&) Or (lSize And &H7F00&) \ 2 Or (lSize And &H7F0000) \ 4 Or (lSize And &H7F000000) \ 8
    End Function

    ''' <summary>
    ''' Copies one frame's text into the matching field of clsSelectedMP3Tag; unlisted frame IDs
    ''' change nothing. Any exception is discarded, so one bad frame does not stop the frames after
    ''' it.
    ''' </summary>
    Private Sub AddID3V2_3DataToMP3Class(ByVal TagName As String, ByVal TagValue As String)
        Try
            Dim intPos As Integer = 0
            Dim TempOut As String
            Dim MyChar As Char

            Select Case TagName
                Case "PCNT"
                    'play count
                Case "TRCK" 'Track Number/Position in set
                    If Len(Trim(TagValue)) > 0 Then
                        ' For "3/12", TrackNo and SortTrackNo become "3" and NoTracks becomes
                        ' "12". Without a slash the whole value is the track number, and an empty
                        ' value falls back to the folder position.
                        intPos = InStr(TagValue, "/")
                        If intPos > 0 Then
                            clsSelectedMP3Tag.TrackNo = Mid(TagValue, 1, intPos - 1)
                            clsSelectedMP3Tag.SortTrackNo = Mid(TagValue, 1, intPos - 1)
                            clsSelectedMP3Tag.NoTracks = Mid(TagValue, intPos + 1, Len(TagValue) - intPos + 1)
                        Else
                            clsSelectedMP3Tag.TrackNo = TagValue
                            clsSelectedMP3Tag.SortTrackNo = TagValue
                        End If
                    Else
                        clsSelectedMP3Tag.TrackNo = intNextMP3TrackNo
                        clsSelectedMP3Tag.SortTrackNo = intNextMP3TrackNo
                    End If
                Case "TENC", "WXXX", "TCOP", "TOPE"
                    'not required
                Case "TCOM"
                    'composer
                    clsSelectedMP3Tag.Composer = TagValue
                Case "TCON" 'genre  "(27)Garage"
                    ' Only the digits are kept, so "(27)Garage" gives "27" for GetMP3Genre. A
                    ' text-only genre has no digits and leaves Genre blank.
                    TempOut = ""
                    For Each MyChar In TagValue
                        If IsNumeric(MyChar) = True Then
                            TempOut += MyChar
                        End If
                    Next
                    If IsNumeric(TempOut) = True Then
                        clsSelectedMP3Tag.Genre = clsSelectedMP3Tag.GetMP3Genre(TempOut)
                    Else
                        clsSelectedMP3Tag.Genre = ""
                    End If
                Case "COMM"
                    'comments
                Case "TYER"
                    'year of recording
                    clsSelectedMP3Tag.Year = TagValue
                Case "TIT2"
                    'title 
                    clsSelectedMP3Tag.Name = TagValue
                    clsSelectedMP3Tag.SongName = TagValue
                Case "TPE1"
                    'Lead Performer(s)/Soloist(s)
                    clsSelectedMP3Tag.Artist = TagValue
                Case "TALB" 'album
                    clsSelectedMP3Tag.Album = TagValue
                Case "TLEN"
                    'length in milliseconds
                    If Len(Trim(TagValue)) > 0 Then
                        ' TLEN is in milliseconds; it is divided by 1000 for
                        ' ConvertSecondsToSaveTime and kept raw in TotalTime.
                        clsSelectedMP3Tag.Length = ConvertSecondsToSaveTime(TagValue / 1000)
                        clsSelectedMP3Tag.TotalTime = TagValue
                    Else
                        clsSelectedMP3Tag.Length = ""
                        clsSelectedMP3Tag.TotalTime = ""
                    End If
                Case "WOAF", "WOAR", "WCOM"
                    'Official audio file webpage 
                    ' Official artist/performer webpage
                    'Commercial information
                Case "USLT"
                    'lyrics
            End Select

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Stages one row from clsSelectedMP3Tag in rsMP3Tags; a blank track number is replaced with
    ''' the folder position.
    ''' </summary>
    Private Sub AddMP3TagToRs()
        rsMP3Tags.AddNew()
        rsMP3Tags.Fields("Name").Value = clsSelectedMP3Tag.Name
        rsMP3Tags.Fields("SongName").Value = clsSelectedMP3Tag.SongName
        rsMP3Tags.Fields("Artist").Value = clsSelectedMP3Tag.Artist
        rsMP3Tags.Fields("Album").Value = clsSelectedMP3Tag.Album
        rsMP3Tags.Fields("Year").Value = clsSelectedMP3Tag.Year
        rsMP3Tags.Fields("Genre").Value = clsSelectedMP3Tag.Genre
        rsMP3Tags.Fields("Composer").Value = clsSelectedMP3Tag.Composer
        rsMP3Tags.Fields("Length").Value = clsSelectedMP3Tag.Length
        rsMP3Tags.Fields("MediaDirectory").Value = clsSelectedMP3Tag.MediaDirectory
        rsMP3Tags.Fields("SortMediaDirectory").Value = clsSelectedMP3Tag.SortMediaDirectory
        rsMP3Tags.Fields("MediaFileName").Value = clsSelectedMP3Tag.MediaFileName
        rsMP3Tags.Fields("NoTracks").Value = clsSelectedMP3Tag.NoTracks
        rsMP3Tags.Fields("TotalTime").Value = clsSelectedMP3Tag.TotalTime
        If Len(Trim(clsSelectedMP3Tag.TrackNo)) > 0 Then
            rsMP3Tags.Fields("TrackNo").Value = clsSelectedMP3Tag.TrackNo
            rsMP3Tags.Fields("SortTrackNo").Value = clsSelectedMP3Tag.SortTrackNo
        Else
            rsMP3Tags.Fields("TrackNo").Value = intNextMP3TrackNo
            rsMP3Tags.Fields("SortTrackNo").Value = intNextMP3TrackNo
        End If
        rsMP3Tags.Update()
    End Sub

    ''' <summary>
    ''' Same as AddMP3TagToRs, but for clsSelectedWMATag, and SortTrackNo is taken from TrackNo.
    ''' </summary>
    Private Sub AddWMATagToRs()
        rsMP3Tags.AddNew()
        rsMP3Tags.Fields("Name").Value = clsSelectedWMATag.Name
        rsMP3Tags.Fields("SongName").Value = clsSelectedWMATag.SongName
        rsMP3Tags.Fields("Artist").Value = clsSelectedWMATag.Artist
        rsMP3Tags.Fields("Album").Value = clsSelectedWMATag.Album
        rsMP3Tags.Fields("Year").Value = clsSelectedWMATag.Year
        rsMP3Tags.Fields("Genre").Value = clsSelectedWMATag.Genre
        rsMP3Tags.Fields("Composer").Value = clsSelectedWMATag.Composer
        rsMP3Tags.Fields("Length").Value = clsSelectedWMATag.Length
        rsMP3Tags.Fields("MediaDirectory").Value = clsSelectedWMATag.MediaDirectory
        rsMP3Tags.Fields("SortMediaDirectory").Value = clsSelectedWMATag.SortMediaDirectory
        rsMP3Tags.Fields("MediaFileName").Value = clsSelectedWMATag.MediaFileName
        rsMP3Tags.Fields("NoTracks").Value = clsSelectedWMATag.NoTracks
        rsMP3Tags.Fields("TotalTime").Value = clsSelectedWMATag.TotalTime
        If Len(Trim(clsSelectedWMATag.TrackNo)) > 0 Then
            rsMP3Tags.Fields("TrackNo").Value = clsSelectedWMATag.TrackNo
            rsMP3Tags.Fields("SortTrackNo").Value = clsSelectedWMATag.TrackNo
        Else
            rsMP3Tags.Fields("TrackNo").Value = intNextMP3TrackNo
            rsMP3Tags.Fields("SortTrackNo").Value = intNextMP3TrackNo
        End If
        rsMP3Tags.Update()
    End Sub

    ''' <summary>
    ''' Copies the staged rows into rsMP3Track in folder, album and track order, then groups the new
    ''' rows into rsMP3Album entries. Progress is reported as separate work items for the two
    ''' phases.
    ''' </summary>
    Private Sub SaveMP3TagsToDatabase(ByVal frmProgressActual As frmProgress)

        Dim intLastTrackID As Integer = 0
        frmProgressActual.moveToNextWorkListItem(rsMP3Tags.RecordCount)

        ' Sorting by SortMediaDirectory, Album and SortTrackNo keeps each folder's album together
        ' and in track order, which the grouping below depends on.
        rsMP3Tags.Sort = "SortMediaDirectory, Album, SortTrackNo, TrackNo, Year, NoTracks, Artist, Name"
        ' The TrackID of the last existing row marks where this run's rows begin; it is 0 when the
        ' table is empty.
        If rsMP3Track.RecordCount > 0 Then
            rsMP3Track.MoveLast()
            intLastTrackID = rsMP3Track.Fields("TrackID").Value
        Else
            intLastTrackID = 0
        End If

        While rsMP3Tags.EOF = False
            frmProgressActual.updateProgress("Creating Track ... " & rsMP3Tags.Fields("Name").Value)
            rsMP3Track.AddNew()
            rsMP3Track.Fields("TrackNo").Value = rsMP3Tags.Fields("TrackNo").Value
            rsMP3Track.Fields("Name").Value = rsMP3Tags.Fields("Name").Value
            rsMP3Track.Fields("SongName").Value = rsMP3Tags.Fields("SongName").Value
            rsMP3Track.Fields("Artist").Value = rsMP3Tags.Fields("Artist").Value
            rsMP3Track.Fields("Composer").Value = rsMP3Tags.Fields("Composer").Value
            rsMP3Track.Fields("Length").Value = rsMP3Tags.Fields("Length").Value
            rsMP3Track.Fields("Album").Value = rsMP3Tags.Fields("Album").Value
            rsMP3Track.Fields("Genre").Value = rsMP3Tags.Fields("Genre").Value
            rsMP3Track.Fields("Year").Value = rsMP3Tags.Fields("Year").Value
            rsMP3Track.Fields("MediaDirectory").Value = rsMP3Tags.Fields("MediaDirectory").Value
            rsMP3Track.Fields("MediaFileName").Value = rsMP3Tags.Fields("MediaFileName").Value
            rsMP3Track.Fields("NoTracks").Value = rsMP3Tags.Fields("NoTracks").Value
            rsMP3Track.Fields("TotalTime").Value = rsMP3Tags.Fields("TotalTime").Value
            rsMP3Track.Update()
            rsMP3Tags.MoveNext()
        End While

        frmProgressActual.moveToNextWorkListItem(rsMP3Tags.RecordCount)

        'Create the albums
        rsMP3Track.Filter = "TrackID > " & intLastTrackID
        ' Only rows with a TrackID above that mark are grouped, in TrackID order.
        rsMP3Track.Sort = "TrackId"

        Dim strMediaDirectory As String = ""
        Dim strAlbum As String = ""
        Dim strArtist As String = ""
        Dim blnDifferentArtist As Boolean = False
        Dim intNoTracks As Integer = 0
        Dim intTracksProcessed As Integer = 0
        Dim intEndTrackNo As Integer = 0

        If rsMP3Track.EOF Then
        Else
            rsMP3Track.MoveFirst()
            strMediaDirectory = rsMP3Track.Fields("MediaDirectory").Value
            strAlbum = rsMP3Track.Fields("Album").Value
            strArtist = rsMP3Track.Fields("Artist").Value
            rsMP3Album.AddNew()
            rsMP3Album.Fields("Name").Value = strAlbum
            rsMP3Album.Fields("ReleaseYear").Value = rsMP3Track.Fields("Year").Value
            rsMP3Album.Fields("Genre").Value = rsMP3Track.Fields("Genre").Value
            rsMP3Album.Fields("StartTrackNo").Value = rsMP3Track.Fields("TrackID").Value
            ' A blank NoTracks caps the group at 100 tracks.
            If Len(Trim(rsMP3Track.Fields("NoTracks").Value)) > 0 Then
                intNoTracks = rsMP3Track.Fields("NoTracks").Value
            Else
                intNoTracks = 100
            End If
            intTracksProcessed = 1

            While rsMP3Track.EOF = False
                frmProgressActual.updateProgress("Creating Album ... " & strAlbum)


                ' A new album starts when the album name or the folder changes, or when the count
                ' passes NoTracks. Two folders that are both tagged "Greatest Hits" therefore give
                ' two albums. Album rows are saved by the next AddNew, as in LoadItunesLibrary.
                If strAlbum <> rsMP3Track.Fields("Album").Value Or strMediaDirectory <> rsMP3Track.Fields("MediaDirectory").Value Or intTracksProcessed > intNoTracks Then

                    'Update EndTrackNo
                    rsMP3Album.Fields("EndTrackNo").Value = intEndTrackNo


                    If blnDifferentArtist Then
                        rsMP3Album.Fields("ArtistName").Value = "Various Artists"
                    Else
                        rsMP3Album.Fields("ArtistName").Value = strArtist
                    End If

                    blnDifferentArtist = False
                    strMediaDirectory = rsMP3Track.Fields("MediaDirectory").Value
                    strAlbum = rsMP3Track.Fields("Album").Value
                    strArtist = rsMP3Track.Fields("Artist").Value
                    rsMP3Album.AddNew()
                    rsMP3Album.Fields("Name").Value = strAlbum
                    rsMP3Album.Fields("ReleaseYear").Value = rsMP3Track.Fields("Year").Value
                    rsMP3Album.Fields("Genre").Value = rsMP3Track.Fields("Genre").Value
                    rsMP3Album.Fields("StartTrackNo").Value = rsMP3Track.Fields("TrackID").Value
                    If Len(Trim(rsMP3Track.Fields("NoTracks").Value)) > 0 Then
                        intNoTracks = rsMP3Track.Fields("NoTracks").Value
                    Else
                        intNoTracks = 100
                    End If
                    intTracksProcessed = 1

                End If

                ' Any track in the group whose artist differs from the first track's artist marks
                ' the album as "Various Artists".
                If strArtist <> rsMP3Track.Fields("Artist").Value Then
                    blnDifferentArtist = True
                End If

                intEndTrackNo = rsMP3Track.Fields("TrackID").Value
                rsMP3Track.MoveNext()
                intTracksProcessed = intTracksProcessed + 1
            End While

            ' The last open album is closed the same way after the loop.
            rsMP3Album.Fields("EndTrackNo").Value = intEndTrackNo

            If blnDifferentArtist Then
                rsMP3Album.Fields("ArtistName").Value = "Various Artists"
            Else
                rsMP3Album.Fields("ArtistName").Value = strArtist
            End If



        End If
        frmProgressActual.moveToNextWorkListItem(0)

    End Sub

#End Region


End Module
