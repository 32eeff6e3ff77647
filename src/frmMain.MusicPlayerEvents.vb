' Handles the main form's user events for the toolbar context menu, the embedded media player
' control, the help menus and the artist tabs. Button handlers show a wait cursor, pass the work
' to playback routines such as PlayMusic, PauseMusic, StopMusic or PlayCD, and send any exception
' to ErrorProcess. The player's own events and a timer keep the play/pause image, its tooltip and
' the track, album and length labels in step with the control's play state. Toggled settings are
' written back through MaintainReferenceData. The shared SelectedNode, blnCDPlaying and
' arrMusicPlaylistDetails state decides what is played and what is shown.
Option Explicit On
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Toggles a toolbar's menu check, stores the new value under "View"/"Toolbar" keyed by the
    ''' item's Name, then reloads reference data and redraws the toolbars.
    ''' </summary>
    Private Sub cmsToolbar_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsToolbar.ItemClicked
        Try
            Dim myObject As Object = e.ClickedItem
            ' Only menu items are handled, so any other clicked item type leaves the handler
            ' before the cursor changes.
            If myObject.GetType().Name = "ToolStripMenuItem" Then
            Else
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            ' myObject is declared As Object, so Checked and Name are resolved late-bound at run
            ' time, and the flipped value is the one that gets stored.
            myObject.Checked = Not (myObject.Checked)

            'Update reference table
            MaintainReferenceData("View", "Toolbar", myObject.Name, myObject.Checked)

            ' The DisplayToolbars load flag is raised before LoadReferenceData runs and the flags
            ' are cleared afterwards by ResetReferencesToLoadVariables, so the toolbars are
            ' redrawn from the freshly stored values.
            ReferencesToLoad.DisplayToolbars = True
            LoadReferenceData(False)
            DisplayToolbars()

            ResetReferencesToLoadVariables()

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub tscMain_TopToolStripPanel_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tscMain.MouseClick
        Try
            ' Only a right click opens the menu. PopulateToolbarContextMenu rebuilds it first so
            ' its checks match the current toolbars, and the position is read late-bound from the
            ' sender's cursor.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                PopulateToolbarContextMenu()
                cmsToolbar.Show(sender.Cursor.position.x, sender.Cursor.position.y)
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub mnuFileImportMusic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileImportMusic.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ImportMusic()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub tbrMusicPlayerbtnPlayPause_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbrMusicPlayerbtnPlayPause.ButtonClick
        Try
            Me.Cursor = Cursors.WaitCursor

            ' When playing this pauses. Otherwise the letter in SelectedNode.Selected picks which
            ' single ID goes to PlayMusic, with the others zero. For example, "B" with AlbumID 12
            ' calls PlayMusic(0, 0, 12, 0, 0, False). A letter other than A, I, B, C or D plays
            ' nothing.
            If MusicPlayer.playState = WMPLib.WMPPlayState.wmppsPlaying Then
                'Pause
                PauseMusic()
            Else
                'Play
                If SelectedNode.Selected = "A" Then PlayMusic(SelectedNode.ArtistID, 0, 0, 0, 0, False)
                If SelectedNode.Selected = "I" Then PlayMusic(SelectedNode.ArtistID, SelectedNode.MediaTypeID, 0, 0, 0, False)

                If SelectedNode.Selected = "B" Then PlayMusic(0, 0, SelectedNode.AlbumID, 0, 0, False)
                If SelectedNode.Selected = "C" Then PlayMusic(0, 0, 0, SelectedNode.DiscID, 0, False)
                If SelectedNode.Selected = "D" Then PlayMusic(0, 0, 0, 0, SelectedNode.TrackID, False)
            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try


    End Sub

    Private Sub lblLength_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbrMusicPlayerlblLength.Click
        Try
            ' The toggle only acts when the length label already shows text, so clicking an empty
            ' or blank label changes nothing.
            If Len(Trim(tbrMusicPlayerlblLength.Text)) > 0 Then
                Me.Cursor = Cursors.WaitCursor
                ' The setting is flipped and persisted, and the label is redrawn at once from the
                ' current position and duration instead of waiting for the next timer tick.
                If clsReferenceData.MediaPlayer_DisplayLengthPlayed Then
                    clsReferenceData.MediaPlayer_DisplayLengthPlayed = False
                Else
                    clsReferenceData.MediaPlayer_DisplayLengthPlayed = True
                End If

                MaintainReferenceData("MusicPlayer", "DisplayLengthPlayed", "", clsReferenceData.MediaPlayer_DisplayLengthPlayed)

                tbrMusicPlayerlblLength.Text = UpdateCurrentMediaLengthPlayed(MusicPlayer.Ctlcontrols.currentPosition, MusicPlayer.Ctlcontrols.currentItem.duration)

                Me.Cursor = Cursors.Default
            End If


        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Stop, next and previous each wrap a single playback routine in the same wait-cursor and
    ''' ErrorProcess pattern.
    ''' </summary>
    Private Sub tbrMusicPlayerbtnStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbrMusicPlayerbtnStop.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            StopMusic()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub tbrMusicPlayerbtnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbrMusicPlayerbtnNext.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            NextTrack()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub tbrMusicPlayerbtnPrevious_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbrMusicPlayerbtnPrevious.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            PreviousTrack()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub tbrMusicPlayerbtnViewVisualisation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbrMusicPlayerbtnViewVisualisation.Click
        Try
            ' The visualisation opens only when the splitter is visible and media is playing. Any
            ' other case, including a second click while the visualisation shows, restores the
            ' splitter and focuses the tree view. Enabled is changed together with Visible so the
            ' hidden splitter takes no input.
            If sptMain.Visible = True And MusicPlayer.playState = WMPLib.WMPPlayState.wmppsPlaying Then
                'View visualisation
                sptMain.Visible = False
                sptMain.Enabled = False
                MusicPlayer.Visible = True
            Else
                'Close visualisation
                MusicPlayer.Visible = False
                sptMain.Enabled = True
                sptMain.Visible = True
                tvwMain.Focus()
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Polls the player on each tick. While playing it refreshes the length and track name. When
    ''' stopped it restores the play icon and clears all three labels. A paused player leaves the
    ''' labels as they are.
    ''' </summary>
    Private Sub tmrMusicPlayer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMusicPlayer.Tick
        Try
            'If playing
            If MusicPlayer.playState = WMPLib.WMPPlayState.wmppsPlaying Then
                tbrMusicPlayerlblLength.Text = UpdateCurrentMediaLengthPlayed(MusicPlayer.Ctlcontrols.currentPosition, MusicPlayer.Ctlcontrols.currentItem.duration)
                tbrMusicPlayerlblTrack.Text = MusicPlayer.Ctlcontrols.currentItem.name
            End If

            'If stopped
            If MusicPlayer.playState = WMPLib.WMPPlayState.wmppsStopped Then
                tbrMusicPlayerbtnPlayPause.Image = imgIcon.Images("MusicPlay")
                tbrMusicPlayerbtnPlayPause.ToolTipText = "Play"

                tbrMusicPlayerlblLength.Text = ""
                tbrMusicPlayerlblTrack.Text = ""
                tbrMusicPlayerlblAlbumDetails.Text = ""
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs when the player switches media. If no media is loaded it returns. For CD playback it
    ''' shows the media name and clears the album details. Otherwise it takes the track and album
    ''' text from the playlist entry whose trimmed SourceURL matches the player's.
    ''' </summary>
    Private Sub MusicPlayer_MediaChange(ByVal sender As Object, ByVal e As AxWMPLib._WMPOCXEvents_MediaChangeEvent) Handles MusicPlayer.MediaChange
        Try
            Dim intArrayNumber As Integer = 0
            Dim objMusicPlaylistDetails As clsMusicPlaylistDetails
            If MusicPlayer.currentMedia Is Nothing Then
                Exit Sub
            End If

            If blnCDPlaying Then
                tbrMusicPlayerlblTrack.Text = MusicPlayer.currentMedia.name
                tbrMusicPlayerlblAlbumDetails.Text = ""
            Else
                ' This is a linear search that stops at the first match, so with duplicate URLs
                ' the earliest entry is shown. With no match, the track and album labels keep
                ' their previous text.
                For intArrayNumber = 0 To arrMusicPlaylistDetails.Count - 1
                    objMusicPlaylistDetails = arrMusicPlaylistDetails.Item(intArrayNumber)
                    If Trim(objMusicPlaylistDetails.SourceURL) = Trim(MusicPlayer.currentMedia.sourceURL) Then
                        tbrMusicPlayerlblTrack.Text = objMusicPlaylistDetails.TrackDetails
                        tbrMusicPlayerlblAlbumDetails.Text = objMusicPlaylistDetails.AlbumDetails
                        Exit For
                    End If
                Next
            End If

            tbrMusicPlayerlblLength.Text = UpdateCurrentMediaLengthPlayed(MusicPlayer.Ctlcontrols.currentPosition, MusicPlayer.Ctlcontrols.currentItem.duration)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Reads MusicPlayer.playState rather than the event argument. The ended and stopped states
    ''' pass both of the later checks, so they restore the splitter and also reset the button to the
    ''' play icon.
    ''' </summary>
    Private Sub MusicPlayer_PlayStateChange(ByVal sender As Object, ByVal e As AxWMPLib._WMPOCXEvents_PlayStateChangeEvent) Handles MusicPlayer.PlayStateChange
        Try
            'If playing
            If MusicPlayer.playState = WMPLib.WMPPlayState.wmppsPlaying Then
                tbrMusicPlayerbtnPlayPause.Image = imgIcon.Images("MusicPause")
                tbrMusicPlayerbtnPlayPause.ToolTipText = "Pause"
            End If

            'If ended
            If MusicPlayer.playState = WMPLib.WMPPlayState.wmppsMediaEnded Or MusicPlayer.playState = WMPLib.WMPPlayState.wmppsStopped Then
                'Stop double click from starting full screen view 
                MusicPlayer.Visible = False
                sptMain.Enabled = True
                sptMain.Visible = True
                tvwMain.Focus()
            End If

            'If media ended/paused/stopped
            If MusicPlayer.playState = WMPLib.WMPPlayState.wmppsPaused Or MusicPlayer.playState = WMPLib.WMPPlayState.wmppsMediaEnded Or MusicPlayer.playState = WMPLib.WMPPlayState.wmppsStopped Or MusicPlayer.playState = WMPLib.WMPPlayState.wmppsReady Then
                tbrMusicPlayerbtnPlayPause.Image = imgIcon.Images("MusicPlay")
                tbrMusicPlayerbtnPlayPause.ToolTipText = "Play"
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Double clicking the visible player flips it between full-screen and embedded display.
    ''' </summary>
    Private Sub MusicPlayer_DoubleClickEvent(ByVal sender As Object, ByVal e As AxWMPLib._WMPOCXEvents_DoubleClickEvent) Handles MusicPlayer.DoubleClickEvent
        Try
            If MusicPlayer.fullScreen = True Then
                MusicPlayer.fullScreen = False
            Else
                MusicPlayer.fullScreen = True
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The drop-down is rebuilt each time it opens, with one "Play" item per CD drive the player
    ''' reports. The drive index is kept in both Name and Tag. With no drives, the list stays empty.
    ''' </summary>
    Private Sub btnPlayPause_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbrMusicPlayerbtnPlayPause.DropDownOpening
        Try
            Dim intArrayNumber As Integer = 0
            Dim objNewDriveMenuItem As ToolStripMenuItem

            tbrMusicPlayerbtnPlayPause.DropDownItems.Clear()
            For intArrayNumber = 0 To MusicPlayer.cdromCollection.count - 1
                objNewDriveMenuItem = New Windows.Forms.ToolStripMenuItem
                objNewDriveMenuItem.Name = intArrayNumber
                objNewDriveMenuItem.Text = "Play " & MusicPlayer.cdromCollection.Item(intArrayNumber).driveSpecifier
                objNewDriveMenuItem.Tag = intArrayNumber
                tbrMusicPlayerbtnPlayPause.DropDownItems.Add(objNewDriveMenuItem)
            Next

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnPlayPause_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tbrMusicPlayerbtnPlayPause.DropDownItemClicked
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The Tag set in DropDownOpening gives the drive index. It is kept in the form-level
            ' intPlayingCDDriveNo before PlayCD starts that drive.
            intPlayingCDDriveNo = e.ClickedItem.Tag
            PlayCD(intPlayingCDDriveNo, True)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The main volume button goes to ChangeVolumeMute, while picks from its drop-down go to
    ''' ChangeVolume with the original sender and arguments.
    ''' </summary>
    Private Sub tbrMusicPlayerbtnVolume_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbrMusicPlayerbtnVolume.ButtonClick
        Try
            ChangeVolumeMute()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub tbrMusicPlayer_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles tbrMusicPlayer.Layout
        ' Mono leaves an AutoSize ToolStrip in a ToolStripPanel at its designed width, so the track labels went to the overflow.
        tbrMusicPlayer.Size = tbrMusicPlayer.GetPreferredSize(Size.Empty)
    End Sub

    Private Sub tbrMusicPlayerbtnVolume_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tbrMusicPlayerbtnVolume.DropDownItemClicked
        Try
            ChangeVolume(sender, e)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the colour scheme before any formatting call so the form, menus, toolbars and controls
    ''' are styled from it. It then repopulates the tree view last.
    ''' </summary>
    Public Sub ReloadColourScheme()
        Try
            'Reload colour scheme from db and reformat the form
            LoadColourScheme()
            FormatForm(Me)
            FormatMenuAndToolbars()
            FormatControls()
            PopulateTreeview(False, True, False)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the page address to the desktop's xdg-open command so the default browser opens it.
    ''' If the process cannot start, the exception goes to ErrorProcess.
    ''' </summary>
    Private Sub mnuHelpWebsite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpWEbsite.Click
        Try
            System.Diagnostics.Process.Start("xdg-open", "http://www.product.example/default.htm")
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same xdg-open route as the website item, with the donation page address.
    ''' </summary>
    Private Sub mnuHelpPleaseDonate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpPleaseDonate.Click
        Try
            System.Diagnostics.Process.Start("xdg-open", "http://www.product.example/donate/default.htm")
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Once OpenForm returns, a licensed install has the product key menu item disabled so it
    ''' cannot be reopened.
    ''' </summary>
    Private Sub mnuHelpEnterProductKey_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEnterProductKey.Click
        Try
            OpenForm(frmProductKey)

            If isLicenced = True Then mnuEnterProductKey.Enabled = False

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub


    ''' <summary>
    ''' blnDiscographyView records which view the tree shows, and the tree is rebuilt only when that
    ''' view actually changes. blnViewDetailsLoaded is cleared first so the details reload. Any tab
    ''' other than the album tab sets the flag to True, but the tree is repopulated only for the
    ''' discography tab.
    ''' </summary>
    Private Sub tabArtists_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabArtists.SelectedIndexChanged

        If tabArtists.SelectedTab.Name = tabArtistPageAlbum.Name Then
            If blnDiscographyView = True Then
                blnDiscographyView = False
                If tabArtists.SelectedTab.Name = tabArtistPageAlbum.Name Then
                    blnViewDetailsLoaded = False
                    PopulateTreeview(False, False, True)
                End If
            End If
        Else
            If blnDiscographyView = False Then
                blnDiscographyView = True
                If tabArtists.SelectedTab.Name = tabArtistPageDiscography.Name Then
                    blnViewDetailsLoaded = False
                    PopulateTreeview(False, False, True)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' On every repaint, clears the selection in each grid named dgvDiscographyGroup_1 up to
    ''' dgvDiscographyGroup_N, where N is intNumberOfDiscographyGrids, so no row shows as
    ''' highlighted. With zero grids the loop does nothing. Each paint also writes "Paint" to the
    ''' console.
    ''' </summary>
    Private Sub pnlDiscography_Paint(sender As Object, e As PaintEventArgs) Handles pnlDiscography.Paint
        Dim intArrayNumber As Integer = 0
        Dim dgvDiscographyGroup As DataGridView
        Console.WriteLine("Paint")
        For intArrayNumber = 1 To intNumberOfDiscographyGrids
            dgvDiscographyGroup = pnlDiscography.Controls("dgvDiscographyGroup_" & intArrayNumber)
            dgvDiscographyGroup.ClearSelection()
        Next
    End Sub
End Class
