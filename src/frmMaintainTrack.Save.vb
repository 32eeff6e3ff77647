Imports ADODB.FilterGroupEnum

Partial Public Class frmMaintainTrack
    Inherits System.Windows.Forms.Form

    ' Number of Composer Role combo boxes
    ' Concatenate Name field set automatically
    ' Number of Artist Role combo boxes and Format of Track Sub-Numbers
    ' Track Cancelled from Add-on

    Private blnTrackSaveFailed As Boolean

    Private Sub RemoveArtistRoleComboBox(ByVal ArtistRoleNumber As Integer)

        Dim cmbTextBox As ComboBox
        Dim sh As Short
        Dim cmbChangeName As ComboBox

        Try

            sh = 0
            cmbTextBox = New ComboBox

            ' Zero is the first combo, because the combos are named from "cmbArtistRole0"
            ' upward.
            If ArtistRoleNumber = 0 Then
                cmbTextBox = pnlArtists.Controls("cmbArtistRole0")
                pnlArtists.Controls.Remove(cmbTextBox)
                cmbTextBox = Nothing
            Else

                cmbTextBox = pnlArtists.Controls("cmbArtistRole" & CStr(ArtistRoleNumber))
                pnlArtists.Controls.Remove(cmbTextBox)
                cmbTextBox = Nothing

            End If

            ' Now do correct Form move and Name change work
            For sh = CType(ArtistRoleNumber + 1, Int16) To intNumberofArtistRoleCombos - 1
                cmbChangeName = New ComboBox
                cmbChangeName = pnlArtists.Controls("cmbArtistRole" & CStr(sh))
                ' Do Form work
                cmbChangeName.Top = cmbChangeName.Top - 17
                ' Change name
                cmbChangeName.Name = "cmbArtistRole" & CStr(sh - 1)
            Next sh

            intNumberofArtistRoleCombos = intNumberofArtistRoleCombos - 1
            ' The grid is sized to 17 pixels per combo plus 1, so 3 combos give a height of 52. The
            ' row is removed after this call, so the combo count is the new row count.
            dgvArtists.Height = 17 * intNumberofArtistRoleCombos + 1
            dgvArtists.BringToFront()


        Catch exError As Exception
            ErrorProcess(exError)
        End Try

    End Sub

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click, btnSaveAdd.Click

        Dim sh As Short
        Dim intCount As Integer

        Try

            Me.Cursor = Cursors.WaitCursor

            sh = 0
            intCount = 0

            SaveTrack()
            If blnTrackSaveFailed Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            ' Both buttons share this handler and are told apart by name. The call is late-bound,
            ' so a renamed button drops through without doing anything.
            Select Case sender.name
                Case "btnSave"
                    Me.Close()

                Case "btnSaveAdd" ' and add-next
                    strMaintainTrackMode = "Add"
                    ResetTrackVariables()
                    ResetSongClass(clsSelectedSong)
                    txtLength.Text = ""
                    txtName.Text = ""
                    txtTrackNo.Text = ""
                    txtTrackSubNo.Text = ""
                    rtbNotes.Rtf = ""
                    chkAcoustic.Checked = False
                    chkBonusTrack.Checked = False
                    chkDemo.Checked = False
                    chkExtended.Checked = False
                    chkHidden.Checked = False
                    chkInstrumental.Checked = False
                    chkLive.Checked = False
                    chkMono.Checked = False
                    chkRemastered.Checked = False
                    chkRemix.Checked = False
                    chkSingle.Checked = False
                    chkVideo.Checked = False
                    txtSongName.Text = ""
                    txtComposers.Text = ""

                    ' Delete additional Composer combo boxes 
                    intCount = intNumberOfComposerRoleCombos
                    For sh = 0 To intCount - 1
                        ' only ever need to call it with first combo box
                        Call RemoveComposerRoleComboBox(0)
                    Next sh

                    ' Delete Additional Composers Grid
                    dgvAdditionalComposers.Rows.Clear()

                    ' Delete Multi-Track Grid
                    dgvMultiTrack.Rows.Clear()
                    Call EnableMultiTrackGridButtons()

                    ' Delete additional Artist combo boxes 
                    intCount = intNumberofArtistRoleCombos
                    ' This runs once for each artist combo, so 3 combos gives 3
                    ' calls; the counter is then forced to zero.
                    For sh = 0 To intCount - 1
                        Call RemoveArtistRoleComboBox(0)
                    Next sh
                    ' Delete Additional Artists Grid
                    dgvArtists.Rows.Clear()
                    intNumberofArtistRoleCombos = 0

                    ' Passing -1 reloads the whole track grid on the disc form so the track just
                    ' saved appears there.
                    If blnMaintainDiscSource Then
                        Call frmMaintainDisc.PopulateTrackGrid(-1) ' pass -1 as track ID to populate whole grid
                    End If

                    ' Add a new empty track
                    AddNewTrack()

                    ' Disable the SaveXXXX buttons till some data on screen
                    EnableSaveButtons()

                    If blnTrackMainSong Then
                        txtLength.Focus()
                        txtLength.SelectionStart = Len(txtName.Text)
                    Else
                        txtName.Focus()
                        txtName.SelectionStart = Len(txtName.Text)
                    End If


            End Select

            Me.Cursor = Cursors.Default

        Catch exError As Exception
            ErrorProcess(exError)
        End Try

    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click

        Try

            Me.Cursor = Cursors.WaitCursor

            blnCancelled = True
            ' Clearing this tells the disc form that no track was added when the window closes.
            blnTrackAdded = False

            Me.Close()

            Me.Cursor = Cursors.Default

        Catch exError As Exception
            ErrorProcess(exError)
        End Try

    End Sub

    Private Sub EnableSaveButtons()

        Try

            ' SaveAdd and Save buttons are disabled until Track Name is NOT blank and Artist Grid >= one row
            If dgvArtists.RowCount > 0 And Len(Trim(txtName.Text)) > 0 Then
                btnSaveAdd.Enabled = True
                btnSave.Enabled = True
            Else
                btnSaveAdd.Enabled = False
                btnSave.Enabled = False
            End If

        Catch exError As Exception
            ErrorProcess(exError)
        End Try

    End Sub

    Private Sub AddNewTrack()

        Try

            ' For a main-song track the song is chosen first, before the other fields take their
            ' defaults.
            If blnTrackMainSong Then
                Call ChangeSong(btnChangeSong.Name)
            End If

            ' Clear Track class
            SelectedTrack.ID = 0
            SelectedTrack.FK_AlbumID = clsSelectedAlbum.ID
            SelectedTrack.FK_DiscID = clsSelectedDisc.ID

            ' Calculate next track number
            CalculateTrackNumber(clsSelectedDisc.ID)

            ' Default Track Numbers
            txtTrackNo.Text = SelectedTrack.TrackNo
            txtTrackSubNo.Text = SelectedTrack.TrackSubNo

            ' Default Live, Mono and Remastered to Album values
            chkLive.Checked = clsSelectedAlbum.Live
            chkMono.Checked = clsSelectedAlbum.Mono
            chkRemastered.Checked = clsSelectedAlbum.Remastered

            ' Cycle through AlbumArtist recordset
            rsAlbumArtist.Filter = "FK_AlbumID = " & clsSelectedAlbum.ID
            rsAlbumArtist.Sort = "Sequence"

            ' Add Combo Box for Role - default to same number of roles as Album - AlbumArtist.Sequence = Artist Role.Sequence
            Call AddArtistRoleComboBoxesToForm(intNumberofArtistRoleCombos, rsAlbumArtist.RecordCount)

            Do While Not rsAlbumArtist.EOF

                ' Default artists
                rsArtist.Filter = "id =" & rsAlbumArtist.Fields("FK_ArtistID").Value
                dgvArtists.Rows.Add(rsAlbumArtist.Fields("FK_ArtistID").Value, rsArtist.Fields("Name").Value)
                ' A role ID of 0 means no role, so the combo is left unselected.
                If rsAlbumArtist.Fields("FK_ArtistRoleID").Value > 0 Then
                    rsArtistRole.Filter = "ID = " & rsAlbumArtist.Fields("FK_ArtistRoleID").Value
                    Call SelectArtistRoleComboBoxItem((dgvArtists.RowCount - 1), rsArtistRole.Fields("Name").Value)
                End If

                rsAlbumArtist.MoveNext()
            Loop


            If dgvArtists.RowCount > 0 Then
                dgvArtists.Rows(0).Selected = True
                dgvArtists.Rows(0).Cells(1).Selected = True
            End If

            ' The filters are cleared so later code sees the full recordsets; an exception before
            ' this point skips the reset.
            rsArtistRole.Filter = adFilterNone
            rsArtist.Filter = adFilterNone
            rsAlbumArtist.Filter = adFilterNone

        Catch exError As Exception
            ErrorProcess(exError)
        End Try

    End Sub

    Private Sub btnImportMusic_Click(sender As System.Object, e As System.EventArgs) Handles btnImportMusic.Click

        Try

            ' The caption doubles as the button's state. It must match the exact strings set when
            ' importing, removing and loading, including the "&" mnemonic.
            If btnImportMusic.Text = "&Import Music" Then
                ' Import Music file
                If SelectedTrack.ID = 0 Then
                    ' Save Track so we have a track ID to assign Music filename to
                    Call SaveTrack()
                End If
                If ImportMusicFile(SelectedTrack.ID) Then
                    btnImportMusic.Text = "&Remove Music"
                End If

            Else
                ' Remove Music file
                SelectedTrack.MediaDirectory = ""
                SelectedTrack.MediaFilename = ""
                btnImportMusic.Text = "&Import Music"
            End If


        Catch exError As Exception
            ErrorProcess(exError)
        End Try

    End Sub

    Private Sub SaveTrack()

        Dim arrArtistRoleID() As Integer
        Dim arrComposerRoleID() As Integer

        Try

            blnTrackSaveFailed = False

            ' With no combos this is ReDim to -1, which gives an empty array and not an error.
            ReDim arrArtistRoleID(intNumberofArtistRoleCombos - 1)
            ReDim arrComposerRoleID(intNumberOfComposerRoleCombos - 1)

            ' populate values on Form into class
            SelectedTrack.TrackNo = txtTrackNo.Text
            SelectedTrack.TrackSubNo = txtTrackSubNo.Text
            SelectedTrack.Name = Trim(txtName.Text)

            ' A blank length is stored as 0, and PopulateFieldsMaintainMode shows 0 as blank
            ' again.
            If Len(Trim(txtLength.Text)) = 0 Then
                SelectedTrack.Length = 0
            Else
                SelectedTrack.Length = Trim(txtLength.Text)
            End If

            ' The check uses Text, not Rtf, because the Rtf of an empty box still holds header
            ' markup; the markup is kept only when there is visible text.
            If Len(Trim(rtbNotes.Text)) > 0 Then
                SelectedTrack.Notes = Trim(rtbNotes.Rtf)
            Else
                SelectedTrack.Notes = ""
            End If
            SelectedTrack.Acoustic = chkAcoustic.Checked
            SelectedTrack.BonusTrack = chkBonusTrack.Checked
            SelectedTrack.Demo = chkDemo.Checked
            SelectedTrack.Extended = chkExtended.Checked
            SelectedTrack.Hidden = chkHidden.Checked
            SelectedTrack.Instrumental = chkInstrumental.Checked
            SelectedTrack.Live = chkLive.Checked
            SelectedTrack.Mono = chkMono.Checked
            SelectedTrack.Remastered = chkRemastered.Checked
            SelectedTrack.Remix = chkRemix.Checked
            SelectedTrack.SingleTrack = chkSingle.Checked
            SelectedTrack.Video = chkVideo.Checked

            ' Populate Artist Role numbers array
            Call PopulateintArtistRole(pnlArtists, arrArtistRoleID, intNumberofArtistRoleCombos)

            ' Populate Composer Role numbers array
            Call PopulateintComposerRole(pnlAdditionalComposers, arrComposerRoleID, intNumberOfComposerRoleCombos)

            ' Populate Artists ID array
            Call PopulateArrID(dgvArtists, SelectedTrack.arrArtistID)

            ' Save record 
            Call MaintainTrackRecord(arrArtistRoleID, SelectedTrack.arrArtistID, arrComposerRoleID, dgvAdditionalComposers, dgvMultiTrack, False)

            ' Flag to tell maintain disc that a track has been added
            blnTrackAdded = True

        Catch exError As Exception
            ErrorProcess(exError)
            blnTrackSaveFailed = True
        End Try

    End Sub

    Private Sub PopulateFieldsMaintainMode()

        Dim strComposers As String

        Try

            strComposers = ""

            If blnTrackMainSong And SelectedTrack.FK_SongID > 0 Then

                ' Get original song name in Maintain Track mode
                rsSong.Filter = "Id = " & SelectedTrack.FK_SongID
                txtSongName.Text = rsSong.Fields("Name").Value

                rsSong.Filter = adFilterNone

                strComposers = FormatSongComposers(clsSelectedSong.ID, 0, "Name")

                If Len(strComposers) > 0 Then
                    txtComposers.Text = "(" & strComposers & ")"
                End If

                ' The song class is reset once its composers have been read, so the details do not
                ' carry over to another track.
                ResetSongClass(clsSelectedSong)
            End If

            ' Populate Artists grid
            Call AddArtistsToDataGrid()

            ' Track No, Track Sub-No for the Selected Track
            txtTrackNo.Text = SelectedTrack.TrackNo
            txtTrackSubNo.Text = SelectedTrack.TrackSubNo

            txtName.Text = SelectedTrack.Name

            ' A stored length of 0 is shown as an empty box, matching the way SaveTrack stores a
            ' blank length.
            If SelectedTrack.Length = 0 Then
                txtLength.Text = ""
            Else
                txtLength.Text = SelectedTrack.Length
            End If

            chkAcoustic.Checked = SelectedTrack.Acoustic
            chkBonusTrack.Checked = SelectedTrack.BonusTrack
            chkDemo.Checked = SelectedTrack.Demo
            chkExtended.Checked = SelectedTrack.Extended
            chkHidden.Checked = SelectedTrack.Hidden
            chkInstrumental.Checked = SelectedTrack.Instrumental
            chkLive.Checked = SelectedTrack.Live
            chkMono.Checked = SelectedTrack.Mono
            chkRemastered.Checked = SelectedTrack.Remastered
            chkRemix.Checked = SelectedTrack.Remix
            chkSingle.Checked = SelectedTrack.SingleTrack
            chkVideo.Checked = SelectedTrack.Video

            ' keep versions of databases from failing due to ole-bin data
            Try
                ' If the stored notes are not valid RTF, setting Rtf throws, so the notes are
                ' shown as plain text instead.
                rtbNotes.Rtf = SelectedTrack.Notes
            Catch exError As Exception
                ' If problem converting data to rich text, show as normal text instead - less data, but no error showing
                rtbNotes.Rtf = ""
                rtbNotes.Font = fntNormalSize
                rtbNotes.Text = SelectedTrack.Notes
            End Try

            Call AddComposersToDataGrid()
            ' The sub-songs are the rows on the same disc with the same sequence and
            ' MultiTrackSequence above 0, loaded in MultiTrackSequence order.
            rsTrack.Filter = "FK_DiscID = " & SelectedTrack.FK_DiscID & " and sequence = " & SelectedTrack.Sequence & " and MultiTrackSequence > 0"
            rsTrack.Sort = "MultiTrackSequence"
            Do While Not rsTrack.EOF
                ' rsSong is narrowed to this sub-song only for the grid call and is cleared again
                ' before the next row.
                rsSong.Filter = "Id = " & rsTrack.Fields("Fk_SongID").Value
                Call AddItemToMultiTrackGrid(rsTrack.Fields("Id").Value, rsTrack.Fields("Fk_SongID").Value, rsTrack.Fields("TrackSubNo").Value, rsTrack.Fields("Name").Value, rsTrack.Fields("Length").Value, rsTrack.Fields("Instrumental").Value)
                rsSong.Filter = adFilterNone
                rsTrack.MoveNext()
            Loop
            rsTrack.Filter = adFilterNone

            ' if track name is Multi-track joined names - set flag so names can be joined automatically when needed
            If txtName.Text = ConcatenateMultiTrackName() Then
                blnNameConcatenated = True
            Else
                blnNameConcatenated = False
            End If

            ' if music file name exists - show Remove button
            If Len(SelectedTrack.MediaDirectory) > 0 Then
                btnImportMusic.Text = "&Remove Music"
            End If

        Catch exError As Exception
            ErrorProcess(exError)
        End Try

    End Sub

    Private Function CalculateTrackSubNumber() As String

        Dim strSubNumbering As String

        CalculateTrackSubNumber = ""

        Try

            strSubNumbering = ""

            If dgvMultiTrack.RowCount > 0 Then
                ' Set the Track Sub-Number format as defined for Track 1 when first track added (as a 1 track subsong)
                If Len(dgvMultiTrack.Rows(0).Cells("TrackSubNumber").Value) > 0 Then
                    If dgvMultiTrack.Rows(0).Cells("TrackSubNumber").Value.ToString = "i" Then
                        strTrackSubNumberFormat = "RomanNumerals"
                    ElseIf dgvMultiTrack.Rows(0).Cells("TrackSubNumber").Value.ToString = "a" Then
                        strTrackSubNumberFormat = "Alphabetic"
                    Else
                        strTrackSubNumberFormat = "Numeric"
                    End If
                End If
            Else
                ' With no sub-songs there is no format to follow, so the result is an empty
                ' sub-number.
                strTrackSubNumberFormat = "Unsupported"
            End If

            Select Case strTrackSubNumberFormat
                Case "RomanNumerals"
                    ' More than 25 rows gives no Roman numeral; otherwise the row count indexes
                    ' arrRomanNumerals directly.
                    If dgvMultiTrack.RowCount > 25 Then
                        strSubNumbering = ""
                    Else
                        strSubNumbering = arrRomanNumerals(dgvMultiTrack.RowCount)
                    End If
                Case "Alphabetic"
                    ' Alphabetic takes the letter after the last row, so 2 rows gives position 3,
                    ' "c"; from 26 rows on, Mid returns "" because the start is past the end of
                    ' the string.
                    strSubNumbering = Mid$("abcdefghijklmnopqrstuvwxyz", dgvMultiTrack.RowCount + 1, 1)
                Case "Numeric"
                    ' Numeric is one past the row count, so 2 rows gives "3".
                    strSubNumbering = dgvMultiTrack.RowCount + 1
                Case "Unsupported"
                    strSubNumbering = ""
            End Select

            CalculateTrackSubNumber = strSubNumbering


        Catch exError As Exception
            ErrorProcess(exError)
        End Try

    End Function

End Class
