' Handles the song, notes and additional-composer parts of the track maintenance form, passing
' results through shared form fields rather than return values. Song changes open a selector
' dialog with a flag raised only around the modal call, read the choice from clsSelectedSong, and
' look up song details by filtering the rsSong recordset, clearing the filter after each read.
' Each additional composer is a grid row paired with a role combo box named cmbComposerRole plus
' the row index and stacked 17 pixels apart. Adding, removing and reordering rows must therefore
' keep those names, positions and intNumberOfComposerRoleCombos in step with the grid. Length
' input is checked by two validators that show a message box and return False on bad input.
Partial Public Class frmMaintainTrack
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "Main Form Buttons"

    ''' <summary>Change Song button clicked</summary>
    ''' <remarks>Sets up song flags and opens the Select Song form</remarks>
    Private Sub ChangeSong(ByVal Source As String)
        ' Source picks where the chosen song goes: the name of btnChangeSong updates the track's
        ' own song fields, and any other value writes into the selected row of dgvMultiTrack. On
        ' the grid path nothing is written unless clsSelectedSong.ID is above zero after the
        ' dialog closes.
        Try
            Dim strNewComposer As String = "", strOldSong As String = ""
            ' This flag is True only for the duration of the OpenForm call below and is lowered as
            ' soon as it returns.
            blnSelectSongOkButton = True
            'set up trackback for origin of the open of form call in the select song code
            If blnInitalLoad = True Then
                blnTrackTextButton = True
            Else
                blnTrackTextButton = False
            End If
            ' The current song name is captured before the dialog so it can later be swapped out
            ' of txtName. With no song linked, strOldSong stays empty.
            If SelectedTrack.FK_SongID > 0 Then
                ' Filtering the recordset to one Id makes Fields read that song. The filter is
                ' cleared straight after so later code sees every song again.
                rsSong.Filter = "Id = " & SelectedTrack.FK_SongID
                strOldSong = rsSong.Fields("Name").Value
                rsSong.Filter = ADODB.FilterGroupEnum.adFilterNone
            End If
            OpenForm(frmSelectSong)
            blnSelectSongOkButton = False

            'is called from two different buttons and depending on that selects diff source
            If Source = "btnChangeSong" Then
                If clsSelectedSong.ID > 0 Then
                    ' Linking the new song and raising blnTrackMainSong mark the track as having a
                    ' main song.
                    SelectedTrack.FK_SongID = clsSelectedSong.ID
                    blnTrackMainSong = True
                    'change selected track project
                    rsSong.Filter = "ID = " & SelectedTrack.FK_SongID
                    ' Only the old song's name is replaced, so other text in the track name
                    ' survives. With old name Song A, new name Song B and txtName "Song A (live)",
                    ' the result is "Song B (live)". With no previous song, the whole name is
                    ' overwritten.
                    If Len(strOldSong) > 0 Then
                        'if user orignally had selected a song
                        txtName.Text = Replace(txtName.Text, strOldSong, rsSong.Fields("Name").Value)
                    Else
                        'if user originally did not select a song
                        txtName.Text = rsSong.Fields("Name").Value
                    End If

                    txtSongName.Text = rsSong.Fields("Name").Value
                    chkInstrumental.Checked = rsSong.Fields("Instrumental").Value
                    rsSong.Filter = ADODB.FilterGroupEnum.adFilterNone
                    'selected song composers
                    strNewComposer = FormatSongComposers(clsSelectedSong.ID, 0, "Name")
                    ' When the new song has no composers, txtComposers is cleared.
                    If Len(strNewComposer) > 0 Then
                        ' Composer names from FormatSongComposers are shown wrapped in brackets,
                        ' so a result of X, Y displays as (X, Y).
                        txtComposers.Text = "(" & strNewComposer & ")"
                    Else
                        txtComposers.Text = ""
                    End If
                    ' Resetting clsSelectedSong after its values are copied leaves no stale ID for
                    ' the next check of clsSelectedSong.ID.
                    ResetSongClass(clsSelectedSong)
                Else
                    ' No song was chosen. If the track already has one, txtName swaps the name
                    ' captured before the dialog for the name the recordset now holds for that
                    ' same Id.
                    If SelectedTrack.FK_SongID <> Nothing Then
                        rsSong.Filter = "Id = " & SelectedTrack.FK_SongID
                        txtName.Text = Replace(txtName.Text, strOldSong, rsSong.Fields("Name").Value)
                        rsSong.Filter = ADODB.FilterGroupEnum.adFilterNone
                    End If
                End If
                ' Layout is recomputed, and focus moves to the end of the length text so typing
                ' continues there.
                SizeAndPositionControls()
                txtLength.Focus()
                txtLength.SelectionStart = Len(txtLength.Text)
            Else
                If clsSelectedSong.ID > 0 Then
                    ' On the multi-track path, the chosen song's Id, name and instrumental mark go
                    ' into the grid's first selected row, so a row must be selected before this
                    ' runs. The instrumental cell gets "a" when the song is instrumental and an
                    ' empty string otherwise.
                    rsSong.Filter = "ID = " & clsSelectedSong.ID
                    dgvMultiTrack.SelectedRows(0).Cells("SongID").Value = clsSelectedSong.ID
                    dgvMultiTrack.SelectedRows(0).Cells("Name").Value = rsSong.Fields("Name").Value
                    If rsSong.Fields("Instrumental").Value = True Then
                        dgvMultiTrack.SelectedRows(0).Cells("TrackInstrumental").Value = "a"
                    Else
                        dgvMultiTrack.SelectedRows(0).Cells("TrackInstrumental").Value = ""
                    End If
                    rsSong.Filter = ADODB.FilterGroupEnum.adFilterNone
                    ResetSongClass(clsSelectedSong)
                End If
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>Maintain song button clicked</summary>
    ''' <remarks>Maintain the selected song</remarks>
    Private Sub btnMaintainSong_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaintainSong.Click

        Try
            Cursor = Cursors.WaitCursor
            Dim strOldSong As String = "", strNewComposer As String = ""

            ' The song's name before editing is read by Id so it can be replaced in txtName once
            ' MaintainSong returns. After that, clsSelectedSong supplies the edited name,
            ' instrumental flag and ID.
            rsSong.Filter = "Id = " & SelectedTrack.FK_SongID
            strOldSong = rsSong.Fields("Name").Value
            rsSong.Filter = ADODB.FilterGroupEnum.adFilterNone

            MaintainSong(SelectedTrack.FK_SongID, False)
            txtName.Text = Replace(txtName.Text, strOldSong, clsSelectedSong.Name)
            chkInstrumental.Checked = clsSelectedSong.Instrumental
            txtSongName.Text = clsSelectedSong.Name
            strNewComposer = FormatSongComposers(clsSelectedSong.ID, 0, "Name")
            ' Composer text is replaced only when the edited song has composers. Otherwise
            ' txtComposers keeps what it showed before.
            If Len(strNewComposer) > 0 Then
                txtComposers.Text = "(" & strNewComposer & ")"

            End If
            ResetSongClass(clsSelectedSong)
            txtLength.Focus()
            txtLength.SelectionStart = Len(txtLength.Text)
            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>Maintain Song Lyrics button clicked</summary>
    ''' <remarks>Maintain lyrics for selected song</remarks>
    Private Sub btnMaintainLyrics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaintainLyrics.Click
        Try
            Cursor = Cursors.WaitCursor
            MaintainSongLyrics(SelectedTrack.FK_SongID)
            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>Convert To multi button clicked</summary>
    ''' <remarks>Converts multi track form to single and vice versa</remarks>
    Private Sub btnConvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConvert.Click
        Try
            Dim intMultiCounter As Short = 0, intResizeCounter As Integer = 0
            Cursor = Cursors.WaitCursor
            ' The combo count is copied first because each RemoveComposerRoleComboBox call lowers
            ' intNumberOfComposerRoleCombos. Removing index 0 every time works because that call
            ' renames the remaining combos down by one, so the first is always cmbComposerRole0.
            ' With three combos the loop runs three times and leaves none.
            intResizeCounter = intNumberOfComposerRoleCombos
            'remove composer role combo boxes
            For intMultiCounter = 0 To (intResizeCounter - 1)
                RemoveComposerRoleComboBox(0)
            Next
            'empty grid to recreate based on sort order
            dgvAdditionalComposers.Rows.Clear()
            intResizeCounter = intNumberofArtistRoleCombos

            ' The caption decides direction. "&Add Song" (the & marks the access key) goes through
            ' ChangeSong on the main-track path. Otherwise the song link is cleared and
            ' blnTrackMainSong lowered before the form is laid out again.
            If btnConvert.Text = "&Add Song" Then
                ChangeSong(btnChangeSong.Name)
                blnTrackMainSong = True
            Else
                SelectedTrack.FK_SongID = Nothing
                blnTrackMainSong = False
                SizeAndPositionControls()
            End If
            ' Save button state is refreshed on both paths, since the song link and the composer
            ' grid have both changed.
            EnableSaveButtons()
            txtLength.Focus()
            txtLength.SelectionStart = Len(txtLength.Text)
            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>Validate Seconds from length text box</summary>
    ''' <param name="length">Length from text box</param>
    ''' <returns>Boolean value indicating is second numbers are valid or not</returns>
    Private Function ValidateSeconds(ByVal Length As String) As Boolean
        ' The result starts as False, so an exception from CDbl on non-digit text, caught below,
        ' also returns False.
        ValidateSeconds = False
        Try
            ' to remove dots
            Length = Replace(Length, ":", "")

            ' blnSecondsValidated is set True on every call that reaches this line, whether or not
            ' the seconds then pass.
            blnSecondsValidated = True
            ' With colons removed, the last two characters are the seconds. "3:45" becomes "345",
            ' and "45" passes. "3:75" gives "75", which is above 59 and is rejected with a
            ' message. An empty or one-character value always passes.
            If Len(Length) > 1 Then
                If CDbl(Mid(Length, (Len(Length) - 1), 2)) > 59 Then
                    DisplayMessagebox(strMaintainTrackMode & " Track", "The seconds entered are invalid", MsgBoxStyle.OkOnly)
                    ValidateSeconds = False
                Else
                    ValidateSeconds = True
                End If
            Else
                ValidateSeconds = True
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function

    ''' <summary>Validate time</summary>
    ''' <returns>Boolean value indicating is time numbers are valid or not</returns>
    Private Function ValidateTime(ByVal Length As String) As Boolean
        ValidateTime = False

        Try
            ' Input is expected as mmss without separators, so anything longer than four
            ' characters, such as "12345", is rejected at once. Each rejection shows the same
            ' message and leaves the result False.
            If Len(Length) > 4 Then
                DisplayMessagebox(strMaintainTrackMode & " Track", "The length entered is invalid" & vbCrLf & "Length is formatted mmss", MsgBoxStyle.OkOnly)
                Exit Function
            End If

            ' Only numeric text that converts to zero or more is accepted: "0330" returns True,
            ' "-12" fails the sign check and "3m" fails IsNumeric. Seconds above 59 are not
            ' checked here; ValidateSeconds covers that.
            If IsNumeric(Length) = True Then
                If CInt(Length) < 0 Then
                    DisplayMessagebox(strMaintainTrackMode & " Track", "The length entered is invalid" & vbCrLf & "Length is formatted mmss", MsgBoxStyle.OkOnly)
                    Exit Function
                Else
                    ValidateTime = True
                    Exit Function
                End If
            Else
                DisplayMessagebox(strMaintainTrackMode & " Track", "The length entered is invalid" & vbCrLf & "Length is formatted mmss", MsgBoxStyle.OkOnly)
                Exit Function
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function

#End Region

#Region "Context Menu and Re Edit code"

    ''' <summary>Handle click event of context menu items</summary>
    ''' <remarks>perform selected edit menu action</remarks>
    Private Sub cmsRichTextBox_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsRichTextBox.ItemClicked
        Try
            ' Separators and other non-menu items in the strip are ignored. Only menu items reach
            ' EditContextMenuItemCliked, which receives the item name and rtbNotes as its target.
            If e.ClickedItem.GetType.Name <> "ToolStripMenuItem" Then Exit Sub
            Cursor = Cursors.WaitCursor
            EditContextMenuItemCliked(cmsRichTextBox, e.ClickedItem.Name, rtbNotes)
            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>Handles right-button mouse click events</summary>
    ''' <remarks>Handle right mouse clicks</remarks>
    Private Sub rtbNotes_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rtbNotes.MouseUp
        Try
            ' The menu is rebuilt for the current selection's font before each display and shown
            ' at the mouse's screen position.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                PopulateEditContextMenu(cmsRichTextBox, rtbNotes.SelectionFont)
                cmsRichTextBox.Show(MousePosition.X, MousePosition.Y)
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Key presses in the notes box are passed to KeyDownEdit with the original sender and
    ''' arguments.
    ''' </summary>
    Private Sub rtbNotes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rtbNotes.KeyDown
        Try
            KeyDownEdit(sender, e)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Links in the notes are opened by running xdg-open with the link text, which hands it to the
    ''' desktop's default handler. A failure to start the process goes to ErrorProcess.
    ''' </summary>
    Private Sub rtbNotes_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles rtbNotes.LinkClicked
        Try
            Process.Start("xdg-open", e.LinkText)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
#End Region

#Region "Additional Composers"

#Region "composer roles"

    ''' <summary>Add composer role combo boxes to multi track form based on selected composers</summary>
    Private Sub AddComposerRoleComboBoxesToForm(ByVal NumberComposerRoleComboBoxes As Integer, ByVal NumberOfComposers As Integer)
        ' This routine only ever adds combos. When there are already more combos than composers,
        ' none are removed, though the grid is still resized below. New combos take indexes from
        ' the current count upward so names stay contiguous: with one combo and three composers it
        ' creates cmbComposerRole1 and cmbComposerRole2.
        Try
            Dim i As Short = 0

            'if number of composer role combo boxes is the same then return
            If NumberComposerRoleComboBoxes = NumberOfComposers Then
                Exit Sub
                'if number of composer role combo boxes is less means a composer added so add a combo box
            ElseIf NumberComposerRoleComboBoxes < NumberOfComposers Then
                For i = NumberComposerRoleComboBoxes To (NumberOfComposers - 1)
                    Dim cmbComposerRole As New ComboBox
                    FormatComboBox(cmbComposerRole)
                    cmbComposerRole.Name = "cmbComposerRole" & i
                    cmbComposerRole.Width = 100
                    cmbComposerRole.ItemHeight = 12
                    cmbComposerRole.Left = 0
                    cmbComposerRole.TabStop = False
                    'if this is the first row then looping doesnt calculate the top so set top manually
                    If i = 0 Then
                        cmbComposerRole.Top = 0
                    Else
                        ' Each combo sits one 17-pixel grid row lower, measured from the grid's
                        ' top, so index 2 goes at dgvAdditionalComposers.Top + 34.
                        cmbComposerRole.Top = dgvAdditionalComposers.Top + (i * 17)
                    End If

                    Call PopulateComposerRoleComboBox(cmbComposerRole)
                    ' Items are owner-drawn through cmb_DrawItem, and RemoveComposerRoleComboBox
                    ' detaches this handler before disposing the combo. The counter below rises
                    ' once per combo created, keeping it equal to the number on the panel.
                    AddHandler cmbComposerRole.DrawItem, AddressOf cmb_DrawItem
                    pnlAdditionalComposers.Controls.Add(cmbComposerRole)
                    'increment number of composer role combo box
                    intNumberOfComposerRoleCombos = intNumberOfComposerRoleCombos + 1
                    cmbComposerRole.BringToFront()
                Next
            End If

            'resize grid and panel to hold new record within bounds
            dgvAdditionalComposers.Height = (17 * NumberOfComposers) + 1
            dgvAdditionalComposers.BringToFront()
            'fix up scroll bar to reflect proper scroll length
            pnlAdditionalComposers.VerticalScroll.Maximum = 17 * NumberOfComposers
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>Remove Composer Role Combo box</summary>
    ''' <remarks>Remove composer role from track screen</remarks>
    Private Sub RemoveComposerRoleComboBox(ByVal ComposerRoleNumber As Integer)
        Try
            Dim i As Short = 0
            Dim cmbrecord As New ComboBox

            ' Combos are found by name, so each name must match its grid row index. The
            ' ControlCollection string indexer returns Nothing when no control has that name, and
            ' the check below guards the handler removal and Dispose in that case.
            cmbrecord = pnlAdditionalComposers.Controls("cmbComposerRole" & ComposerRoleNumber)
            pnlAdditionalComposers.Controls.Remove(cmbrecord)
            If cmbrecord IsNot Nothing Then
                RemoveHandler cmbrecord.DrawItem, AddressOf cmb_DrawItem
                cmbrecord.Dispose()
            End If
            cmbrecord = Nothing

            ' Every later combo moves up one 17-pixel row and takes the next lower name. Removing
            ' index 1 of four renames cmbComposerRole2 and 3 to 1 and 2, matching the grid rows
            ' once the row itself is removed. Callers must therefore call this while the row index
            ' still names the right combo.
            For i = (ComposerRoleNumber + 1) To (intNumberOfComposerRoleCombos - 1)
                Dim cmbExisting As New ComboBox
                cmbExisting = pnlAdditionalComposers.Controls("cmbComposerRole" & i)
                cmbExisting.Top = cmbExisting.Top - 17
                cmbExisting.Name = "cmbComposerRole" & i - 1
            Next

            ' The count drops by one whether or not a combo was found. With two combos left, the
            ' grid becomes 35 pixels high.
            intNumberOfComposerRoleCombos = intNumberOfComposerRoleCombos - 1

            'resize grid and panel to hold new record within bounds
            dgvAdditionalComposers.Height = (17 * intNumberOfComposerRoleCombos) + 1
            dgvAdditionalComposers.BringToFront()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>Populate composer role combo box with roles</summary>
    ''' <remarks>Populate composer role combo box with roles</remarks>
    Private Sub PopulateComposerRoleComboBox(ByVal cmbComposerRole As ComboBox)
        Try
            ' The qualified module call fills the combo. Without the qualifier, the name would
            ' resolve to this form's own method and call itself.
            modPopulateControls.PopulateComposerRoleComboBox(cmbComposerRole)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A single DrawItem handler serves every composer role combo and delegates the painting to
    ''' DrawComboBoxItems.
    ''' </summary>
    Private Sub cmb_DrawItem(sender As Object, e As DrawItemEventArgs)
        Try
            DrawComboBoxItems(sender, e)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
#End Region

#Region "datagrid"

    ''' <summary>Perform reselectdatagridrow for composer grid</summary>
    Private Sub dgv_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvAdditionalComposers.CellMouseDoubleClick, dgvAdditionalComposersHeading.CellMouseDoubleClick, dgvMultiTrack.CellMouseDoubleClick
        Try
            ' One handler serves the composer grid, its heading grid and the multi-track grid,
            ' passing whichever grid was double-clicked.
            ReselectDataGridRow(sender)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the index of the selected row in intCtrlSelectedRow when a mouse button goes down in
    ''' any of the three grids. Sender is accessed late-bound, and an empty grid or one with no
    ''' selection leaves the stored index unchanged.
    ''' </summary>
    Private Sub dgv_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvAdditionalComposers.CellMouseDown, dgvAdditionalComposersHeading.CellMouseDown, dgvMultiTrack.CellMouseDown
        Try
            If sender.rowcount > 0 Then
                If sender.SelectedRows.count > 0 Then
                    intCtrlSelectedRow = sender.SelectedRows(0).Index
                End If
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub dgv_RowPrePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) Handles dgvAdditionalComposers.RowPrePaint, dgvAdditionalComposersHeading.RowPrePaint, dgvMultiTrack.RowPrePaint, dgvArtistsHeading.RowPrePaint, dgvArtists.RowPrePaint
        Try
            ' Every grid on the form, including both artist grids, is painted through
            ' PaintRowWithoutFocusRectangle.
            PaintRowWithoutFocusRectangle(sender, e)
        Catch ex As System.Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>Perform add composer to track</summary>
    Private Sub btnComposerAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnComposerAdd.Click
        Try
            Cursor = Cursors.WaitCursor
            Dim drNewComposer As New DataGridViewRow
            ' The lookup dialog's choice arrives in intSelectedItemID and strSelectedItemName,
            ' which this handler clears at the end along with strSelectGenericType. The OK flag is
            ' True only during OpenForm.
            blnSelectLookupDataOkButton = True
            strSelectGenericType = "Composer"
            OpenForm(frmSelectGenericSingleColumn)
            blnSelectLookupDataOkButton = False

            ' Rows are walked from last to first so removing one does not shift indexes still to
            ' be visited. Each composer still found in rsComposer gets its SortName refreshed. A
            ' row whose Id has no match has its role combo removed first, while its index still
            ' names that combo, and then the row.
            For intRowIndex As Integer = dgvAdditionalComposers.RowCount - 1 To 0 Step -1
                drNewComposer = dgvAdditionalComposers.Rows(intRowIndex)
                rsComposer.Filter = "ID = " & drNewComposer.Cells("Id").Value
                If rsComposer.RecordCount > 0 Then
                    drNewComposer.Cells("SortName").Value = rsComposer.Fields("SortName").Value
                Else
                    RemoveComposerRoleComboBox(drNewComposer.Index)
                    dgvAdditionalComposers.Rows.RemoveAt(drNewComposer.Index)
                End If
                rsComposer.Filter = ADODB.FilterGroupEnum.adFilterNone
            Next

            ' A positive Id means a composer was chosen. It is appended as Id and name, selected,
            ' and given a role combo by raising the combo count to the new row count. The lookup
            ' name differs in capitalisation, which still matches because ControlCollection key
            ' lookups ignore case.
            If intSelectedItemID > 0 Then
                rsComposer.Filter = "Id = " & intSelectedItemID
                dgvAdditionalComposers.Rows.Add(intSelectedItemID, strSelectedItemName)

                dgvAdditionalComposers.Rows(dgvAdditionalComposers.RowCount - 1).Selected = True
                dgvAdditionalComposers.Rows(dgvAdditionalComposers.RowCount - 1).Cells(1).Selected = True
                rsComposer.Filter = ADODB.FilterGroupEnum.adFilterNone

                AddComposerRoleComboBoxesToForm(intNumberOfComposerRoleCombos, dgvAdditionalComposers.RowCount)
                Dim cmbComposerRole As New ComboBox
                cmbComposerRole = pnlAdditionalComposers.Controls("CmbComposerRole" & intNumberOfComposerRoleCombos - 1)
                cmbComposerRole.Focus()
            End If

            ' Button and save states are refreshed even when nothing was chosen, since rows may
            ' have been removed above.
            EnableAdditionalComposerGridButtons()
            EnableSaveButtons()
            intSelectedItemID = Nothing
            strSelectedItemName = ""
            strSelectGenericType = ""
            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>Perform move additonal composer up</summary>
    Private Sub btncomposerMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnComposerMoveUp.Click
        Try
            Cursor = Cursors.WaitCursor
            ' The move helper receives the combo name prefix as well as the grid and its SortName
            ' column. The buttons are then reset for the row's new position, and focus returns to
            ' the length field.
            DataGridRowMoveUp(dgvAdditionalComposers, "SortName", "cmbComposerRole")
            EnableAdditionalComposerGridButtons()
            txtLength.Focus()
            txtLength.SelectionStart = Len(txtLength.Text)
            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>Perform move additional composer down</summary>
    Private Sub btnComposerMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnComposerMoveDown.Click
        Try
            Cursor = Cursors.WaitCursor
            ' As with moving up, the helper gets the grid, its SortName column and the combo name
            ' prefix, and the buttons are reset afterwards.
            DataGridRowMoveDown(dgvAdditionalComposers, "SortName", "cmbComposerRole")
            EnableAdditionalComposerGridButtons()
            txtLength.Focus()
            txtLength.SelectionStart = Len(txtLength.Text)
            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>Perform remove additional composer from track</summary>
    Private Sub btnComposerRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnComposerRemove.Click
        Try
            Cursor = Cursors.WaitCursor
            ' The combo is removed first, using the current row's index. Removing the row first
            ' would change CurrentRow and lose the index that names the combo.
            RemoveComposerRoleComboBox(dgvAdditionalComposers.CurrentRow.Index)
            dgvAdditionalComposers.Rows.RemoveAt(dgvAdditionalComposers.CurrentRow.Index)
            EnableAdditionalComposerGridButtons()
            txtLength.Focus()
            txtLength.SelectionStart = Len(txtLength.Text)
            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>Enable or disable buttons used to maintain additional composers table</summary>
    ''' <remarks>Enable or disable buttons used to maintain additional composer table</remarks>
    Private Sub EnableAdditionalComposerGridButtons()
        Try
            ' Remove needs at least one row. Move Down is off for the last row and Move Up for the
            ' first, so a single row disables both moves. With three rows and the second current,
            ' all three buttons are enabled.
            If dgvAdditionalComposers.RowCount = 0 Then
                'no composers -- disable all buttons
                btnComposerRemove.Enabled = False
                btnComposerMoveUp.Enabled = False
                btnComposerMoveDown.Enabled = False
            Else
                'composers are entered
                btnComposerRemove.Enabled = True
                'is selected composer last in the list then disable move down button
                If dgvAdditionalComposers.CurrentRow.Index = dgvAdditionalComposers.RowCount - 1 Then
                    btnComposerMoveDown.Enabled = False
                Else
                    btnComposerMoveDown.Enabled = True
                End If
                'is selected composer first in the list then disable move up button
                If dgvAdditionalComposers.CurrentRow.Index = 0 Then
                    btnComposerMoveUp.Enabled = False
                Else
                    btnComposerMoveUp.Enabled = True
                End If
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

#End Region

#End Region

End Class
