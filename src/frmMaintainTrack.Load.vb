Partial Public Class frmMaintainTrack
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clearing the song and mode leaves nothing behind for the next opening.
    ''' </summary>
    Private Sub frmMaintainTrack_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            'Reest Song Properties
            ResetSongClass(clsSelectedSong)

            'Reset maintain mode
            strMaintainTrackMode = ""
        Catch exError As Exception
            ErrorProcess(exError)
        End Try
    End Sub

    Private Sub frmMaintainTrack_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            'Load Starting Config
            blnInitalLoad = True
            ' The form stays hidden while controls are built and the track is loaded; it is shown
            ' again near the end of Load.
            Visible = False
            Cursor = Cursors.WaitCursor

            'Add Music Controls
            FormatControls()

            'Reposition Controls
            SizeAndPositionControls()

            'Set the Icon
            Icon = frmMain.Icon

            'Determine working mode
            'Add/Remove one track from the tracks table of the song class...
            Select Case strMaintainTrackMode
                ' In Add mode, FK_SongID is reset to 0 before AddNewTrack and read afterwards, so
                ' 0 means the add was abandoned. Only an abandoned main track closes the form.
                Case Is = "Add"
                    'Set SongID to Zero(0) With Removal/addition of Atelier track where null is not allowed
                    SelectedTrack.FK_SongID = 0

                    'Chec if attempt was aborted
                    AddNewTrack()

                    'Check to See if a add was aborted
                    If SelectedTrack.FK_SongID = 0 Then
                        'Something been canceled so close up shop
                        If blnTrackMainSong Then
                            'Only exit if the main track has been canceled
                            Me.Close()
                        End If
                    End If

                Case Is = "Maintain"
                    'Populate to show all selections that are not avilable form the interface 
                    PopulateFieldsMaintainMode()
            End Select

            'Set Title bar text
            If blnTrackMainSong Then
                ' The mode string goes into the title, so "Add" gives "Add Track", or "Add Track
                ' Text" for a non-main track.
                Me.Text = strMaintainTrackMode & " Track"
            Else
                Me.Text = strMaintainTrackMode & " Track Text"
            End If

            'Set Tooltip for various controls
            SetToolTipText()

            ' These run after the track is loaded so the button states match its data.
            EnableSaveButtons()
            EnableArtistGridButtons()
            EnableAdditionalComposerGridButtons()
            EnableMultiTrackGridButtons()

            CenterToParent()

            Me.Cursor = Cursors.Default
            Me.Visible = True

            'Focus On the Textbox
            If blnTrackMainSong = False And strMaintainTrackMode = "Add" Then
                ' The caret goes to the end of any name already present.
                Me.txtName.Focus()
                Me.txtName.SelectionStart = Len(Me.txtName.Text)
            Else
                Me.txtLength.Focus()
            End If

            'Mark that the initial load is complete
            blnInitalLoad = False

        Catch exError As Exception
            ErrorProcess(exError)
        End Try
    End Sub
End Class
