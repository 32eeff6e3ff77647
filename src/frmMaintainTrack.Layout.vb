#Region "Imports"

#End Region

Partial Public Class frmMaintainTrack
    Inherits Form
#Region "Methods"

#Region "Private"

#Region "Format form controls"
    ''' <summary>
    ''' Rebuilds the whole layout from fixed pixel sizes on every call. The order matters: later
    ''' positions read sizes set earlier, e.g. the notes height needs fraMaintainTrack.Height and
    ''' the multi track height needs btnSave.Height. Any exception goes to ErrorProcess, leaving the
    ''' layout only partly applied.
    ''' </summary>
    Private Sub SizeAndPositionControls()
        'this routine is called when the form is first loaded and when the form is resized
        'it sets all of the control positions and sizes dependent on what track type we are maintaining
        Dim intWidthOfDataGrid As Integer
        Dim vsbScroller As VScrollBar       'vertical scroll bar to add to the datagrids as being displayed
        '                                   'otherwise they are too wide and the scroll bar blocks the data
        '                                   'displayed in the datagrid
        Try
            intWidthOfDataGrid = 0
            ' This scroll bar is only measured, never placed. Its default Width is the allowance
            ' for the panel scroll bars in the widths below.
            vsbScroller = New VScrollBar
            ' This fixes the outer form at 1024 by 736 whatever the user drags it to. For example,
            ' a border size of 4 and a caption height of 23 give a client area of 1016 by 705.
            Me.ClientSize = New Size(1024 - (2 * BorderSize), 736 - (2 * BorderSize) - SystemInformation.CaptionHeight) 'disable vertical scroll bar which
            'appeared after pressing the maintain lyrics button in certain cases

            If blnTrackMainSong Then
                txtComposers.Visible = True
                txtSongName.Visible = True
                txtSongName.Top = 3
                txtSongName.Height = 25
                ' Leaves a 7 pixel margin on each side plus the 3D border on both edges of the
                ' form.
                txtSongName.Width = Me.Width - 2 * (7 + SystemInformation.Border3DSize.Width)
                txtSongName.Left = 7
                txtComposers.Top = txtSongName.Top + txtSongName.Height + 7
                txtComposers.Left = txtSongName.Left + 7 'slightly indented from song name
                txtComposers.Width = Me.Width - 2 * (7 + SystemInformation.Border3DSize.Width)
                txtComposers.Height = 21
            Else
                txtComposers.Visible = False
                txtSongName.Visible = False
            End If

            'handle form resizing
            '====================
            '(1) amend top main group box attributes
            fraMaintainTrack.Width = ClientSize.Width - 14         'allowing for borders
            fraMaintainTrack.Left = 7
            If blnTrackMainSong Then
                ' In main song mode the track group box sits under the song name and composers
                ' boxes. Otherwise those are hidden and it moves up to the top.
                fraMaintainTrack.Top = txtComposers.Top + txtComposers.Height + 7
            Else
                fraMaintainTrack.Top = 3
            End If

            '(2) handle the main artist group box
            'first, artist group box
            intWidthOfDataGrid = modDataGrid.CalculateWidthOfDataGrid("dgvArtistsHeading")
            ' The grid width comes from its layout key, so fraArtists grows with the configured
            ' columns.
            fraArtists.Width = intWidthOfDataGrid + 48 + 35 + vsbScroller.Width 'allow for 48 pixel wide button and spacing & artist combo box
            'and a little space and some extra just in case
            fraArtists.Height = 134
            fraArtists.Top = 15
            ' The right edge is pinned at 386, which is also the right edge of txtName and
            ' fraCheckboxes: 96 + 290 = 386. A group wider than 386 would start at a negative
            ' Left.
            fraArtists.Left = 386 - fraArtists.Width   'this links in with the chkbox group box width
            'variable heading panel and variable datagrid control with their own scroll bar on the right hand side
            'are a bit redundant and difficult to use
            btnArtistRoleAdd.Width = 24 'actual size of button is not as wide as width parameter - there are
            'invisible borders else buttons overlap
            btnArtistRoleAdd.Height = 24
            ' Centres the 24 pixel button in the 134 high group, nudged down 3: (134 - 24) / 2 + 3
            ' = 58.
            btnArtistRoleAdd.Top = ((fraArtists.Height - 24) / 2 + 3)
            btnArtistRoleAdd.Left = 7 'allow 13 pixels either side of 24 pixel wide button
            dgvArtistsHeading.Top = 20
            dgvArtistsHeading.Height = 22
            dgvArtistsHeading.Width = intWidthOfDataGrid
            dgvArtistsHeading.Left = btnArtistRoleAdd.Left + btnArtistRoleAdd.Width + 7
            pnlArtists.Width = intWidthOfDataGrid + vsbScroller.Width
            pnlArtists.Height = 86
            pnlArtists.Left = dgvArtistsHeading.Left
            ' Starts one pixel above the heading grid's bottom edge so the two grids share one
            ' border line.
            pnlArtists.Top = dgvArtistsHeading.Top + dgvArtistsHeading.Height - 1
            ' 17 is the row height used by the dgvArtists height formula, so one scroll step moves
            ' exactly one row.
            pnlArtists.VerticalScroll.SmallChange = 17   'one line at a time
            pnlArtists.VerticalScroll.LargeChange = 17   'one line at a time
            intWidthOfDataGrid = modDataGrid.CalculateWidthOfDataGrid("dgvArtists")
            dgvArtists.Top = 0
            dgvArtists.Width = intWidthOfDataGrid
            dgvArtists.Left = 99
            ' Sizes the grid to its rows so the panel, not the grid, scrolls. Five rows give 17 *
            ' 5 + 1 = 86, the panel height, so from the sixth row the grid is taller than the
            ' panel.
            dgvArtists.Height = 17 * dgvArtists.RowCount + 1
            btnArtistAdd.Width = 24
            btnArtistAdd.Height = 24
            ' 117 is four 24 pixel buttons plus three 7 pixel gaps. (134 - 117) / 2 + 3 = 11.5,
            ' which VB rounds to even on the Integer assignment, giving 12.
            btnArtistAdd.Top = ((fraArtists.Height - 117) / 2 + 3)
            btnArtistAdd.Left = fraArtists.Width - 7 - 24
            btnArtistMoveUp.Width = 24
            btnArtistMoveUp.Height = 24
            btnArtistMoveUp.Top = btnArtistAdd.Top + btnArtistAdd.Height + 7
            btnArtistMoveUp.Left = fraArtists.Width - 7 - 24
            btnArtistMoveDown.Width = 24
            btnArtistMoveDown.Height = 24
            btnArtistMoveDown.Top = btnArtistMoveUp.Top + btnArtistMoveUp.Height + 7
            btnArtistMoveDown.Left = fraArtists.Width - 7 - 24
            btnArtistRemove.Width = 24
            btnArtistRemove.Height = 24
            btnArtistRemove.Top = btnArtistMoveDown.Top + btnArtistMoveDown.Height + 7
            btnArtistRemove.Left = fraArtists.Width - 7 - 24
            '(2a) handle track no etc
            lblTrackNo.Top = fraArtists.Top + fraArtists.Height + 7
            lblTrackNo.Left = 7
            lblTrackNo.Width = 82
            lblTrackNo.Height = 21
            lblTrackNo.TextAlign = ContentAlignment.MiddleRight
            txtTrackNo.Top = lblTrackNo.Top
            txtTrackNo.Width = 46
            txtTrackNo.Height = 21
            txtTrackNo.Left = lblTrackNo.Left + lblTrackNo.Width + 7
            ' At most two digits can be typed, so track numbers run up to 99.
            txtTrackNo.MaxLength = 2
            lblTrackSubNo.Top = lblTrackNo.Top + lblTrackNo.Height + 7
            lblTrackSubNo.Left = 7
            lblTrackSubNo.Width = 82
            lblTrackSubNo.Height = 21
            lblTrackSubNo.TextAlign = ContentAlignment.MiddleRight
            txtTrackSubNo.Top = lblTrackSubNo.Top
            txtTrackSubNo.Width = 46
            txtTrackSubNo.Height = 21
            txtTrackSubNo.Left = lblTrackSubNo.Left + lblTrackSubNo.Width + 7
            ' The sub number takes up to four characters; the key press handler only lets letters
            ' through.
            txtTrackSubNo.MaxLength = 4
            lblName.Top = lblTrackSubNo.Top + lblTrackSubNo.Height + 7
            lblName.Left = lblTrackSubNo.Left
            lblName.Width = 82
            lblName.Height = 21
            lblName.TextAlign = ContentAlignment.MiddleRight
            txtName.Top = txtTrackSubNo.Top + txtTrackSubNo.Height + 7
            txtName.Left = lblName.Left + lblName.Width + 7
            txtName.Width = 290
            txtName.Height = 21
            txtName.MaxLength = 255
            lblLength.Top = lblName.Top + lblName.Height + 7
            lblLength.Left = 7
            lblLength.Width = 82
            lblLength.Height = 21
            lblLength.TextAlign = ContentAlignment.MiddleRight
            txtLength.Top = lblLength.Top
            txtLength.Width = 92
            txtLength.Height = 21
            txtLength.Left = lblLength.Left + lblLength.Width + 7
            ' At most four digits, so the largest typed length is 9999.
            txtLength.MaxLength = 4
            '(3) handle checkboxes
            chkLive.Top = 15
            chkLive.Left = 7
            chkLive.Width = 90
            chkMono.Left = chkLive.Left
            chkMono.Top = chkLive.Top + chkLive.Height + 7
            chkMono.Width = 90
            chkRemastered.Left = chkLive.Left
            chkRemastered.Top = chkMono.Top + chkMono.Height + 7
            chkRemastered.Width = 90
            chkBonusTrack.Left = chkLive.Left
            chkBonusTrack.Top = chkRemastered.Top + chkRemastered.Height + 7
            chkBonusTrack.Width = 90
            chkHidden.Top = chkLive.Top
            chkHidden.Left = chkLive.Left + chkLive.Width + 7
            chkHidden.Width = 90
            chkInstrumental.Top = chkMono.Top
            chkInstrumental.Left = chkHidden.Left
            chkInstrumental.Width = 90
            chkExtended.Top = chkRemastered.Top
            chkExtended.Left = chkHidden.Left
            chkExtended.Width = 90
            chkRemix.Top = chkBonusTrack.Top
            chkRemix.Left = chkHidden.Left
            chkRemix.Width = 90
            chkSingle.Top = chkLive.Top
            chkSingle.Left = chkHidden.Left + chkHidden.Width + 7
            chkSingle.Width = 90
            chkAcoustic.Top = chkMono.Top
            chkAcoustic.Left = chkSingle.Left
            chkAcoustic.Width = 90
            chkDemo.Top = chkRemastered.Top
            chkDemo.Left = chkSingle.Left
            chkDemo.Width = 90
            chkVideo.Top = chkBonusTrack.Top
            chkVideo.Left = chkSingle.Left
            chkVideo.Width = 90
            '==================================
            ' resize checkboxes group, shift track no etc to right and middle align to additional composers group
            fraCheckboxes.Height = chkBonusTrack.Top + chkBonusTrack.Height + 7
            fraCheckboxes.Width = chkSingle.Left + chkSingle.Width + 7
            ' Right aligns the checkbox group with txtName. The width is 201 + 90 + 7 = 298, so
            ' Left = 96 - (298 - 290) = 88, and the right edge lands on 386.
            fraCheckboxes.Left = txtName.Left - (fraCheckboxes.Width - txtName.Width)
            fraCheckboxes.Top = lblLength.Top + lblLength.Height + 3
            'need to resize main group box for track data here so that additional composers is vertically middle aligned with it
            fraMaintainTrack.Height = fraCheckboxes.Top + fraCheckboxes.Height + 7
            '====================================
            'position maintain song etc. and convert song etc below here
            btnMaintainSong.Height = 24
            btnMaintainSong.Width = 85
            btnConvert.Height = 24
            btnConvert.Width = 85
            btnMaintainLyrics.Height = 24
            btnMaintainLyrics.Width = 85
            btnChangeSong.Width = 85
            btnChangeSong.Height = 24
            btnImportMusic.Width = 85
            btnImportMusic.Height = 24
            If blnTrackMainSong Then
                intWidthOfDataGrid = modDataGrid.CalculateWidthOfDataGrid("dgvSelectedComposersHeading")
                ' The composers group width is the grid width plus the 24 pixel button column,
                ' gaps and scroll bar allowance.
                fraAdditionalComposers.Width = intWidthOfDataGrid + 24 + 21 + vsbScroller.Width 'allow for 24 pixel wide button
                'and various spacings - assume combo box is displaying composers only
                'and a little space and some extra just in case
                fraAdditionalComposers.Height = 219
                fraAdditionalComposers.Top = 15
                fraAdditionalComposers.Left = txtName.Left + txtName.Width + 7 'position this to the right side of the main group box
                dgvAdditionalComposersHeading.Top = 20
                dgvAdditionalComposersHeading.Height = 22
                dgvAdditionalComposersHeading.Width = intWidthOfDataGrid
                dgvAdditionalComposersHeading.Left = 7
                pnlAdditionalComposers.Width = intWidthOfDataGrid + vsbScroller.Width
                ' 171 is ten 17 pixel rows plus one, so the composers grid starts to scroll at its
                ' eleventh row.
                pnlAdditionalComposers.Height = 171
                pnlAdditionalComposers.Left = 7
                pnlAdditionalComposers.Top = dgvAdditionalComposersHeading.Top + dgvAdditionalComposersHeading.Height - 1
                pnlAdditionalComposers.VerticalScroll.SmallChange = 17   'one line at a time
                pnlAdditionalComposers.VerticalScroll.LargeChange = 17   'one line at a time
                ' The grid here is dgvAdditionalComposers but its layout key is
                ' "dgvSelectedComposers". The same key is used in FormatControls and must stay the
                ' same in both.
                intWidthOfDataGrid = modDataGrid.CalculateWidthOfDataGrid("dgvSelectedComposers")
                dgvAdditionalComposers.Top = 0
                dgvAdditionalComposers.Width = intWidthOfDataGrid
                dgvAdditionalComposers.Left = 99
                dgvAdditionalComposers.Height = 17 * dgvAdditionalComposers.RowCount + 1
                btnComposerAdd.Width = 24
                btnComposerAdd.Height = 24
                ' Same 117 pixel column of four buttons as the artists group: (219 - 117) / 2 =
                ' 51.
                btnComposerAdd.Top = (fraAdditionalComposers.Height - 117) / 2
                btnComposerAdd.Left = fraAdditionalComposers.Width - 7 - 24
                btnComposerMoveUp.Width = 24
                btnComposerMoveUp.Height = 24
                btnComposerMoveUp.Top = btnComposerAdd.Top + btnComposerAdd.Height + 7
                btnComposerMoveUp.Left = fraAdditionalComposers.Width - 7 - 24
                btnComposerMoveDown.Width = 24
                btnComposerMoveDown.Height = 24
                btnComposerMoveDown.Top = btnComposerMoveUp.Top + btnComposerMoveUp.Height + 7
                btnComposerMoveDown.Left = fraAdditionalComposers.Width - 7 - 24
                btnComposerRemove.Width = 24
                btnComposerRemove.Height = 24
                btnComposerRemove.Top = btnComposerMoveDown.Top + btnComposerMoveDown.Height + 7
                btnComposerRemove.Left = fraAdditionalComposers.Width - 7 - 24
                'size notes to remaining width of form
                fraNotes.Width = fraMaintainTrack.Width - 14 - fraAdditionalComposers.Left - fraAdditionalComposers.Width
                fraNotes.Top = 15
                fraNotes.Left = fraAdditionalComposers.Left + fraAdditionalComposers.Width + 7
                ' Depends on fraMaintainTrack.Height, which is set from the checkbox group
                ' earlier, so it must stay after that.
                fraNotes.Height = fraMaintainTrack.Height - 15 - 7
                'center make different buttons
                btnMaintainSong.Left = fraAdditionalComposers.Left + (fraAdditionalComposers.Width - 170 - 20) / 2
                btnMaintainLyrics.Left = btnMaintainSong.Left + btnMaintainSong.Width + 20
                btnChangeSong.Left = fraAdditionalComposers.Left + (fraAdditionalComposers.Width - 170 - 20) / 2
                btnConvert.Left = btnChangeSong.Left + btnChangeSong.Width + 20
                btnChangeSong.Top = fraAdditionalComposers.Top + fraAdditionalComposers.Height + 7
                btnConvert.Top = btnChangeSong.Top
                btnMaintainSong.Top = btnChangeSong.Top + btnChangeSong.Height + 7
                btnMaintainLyrics.Top = btnMaintainSong.Top
                btnImportMusic.Top = btnMaintainSong.Top + btnMaintainSong.Height + 7
                btnImportMusic.Left = btnMaintainSong.Left
                ' The same button is relabelled per mode on every layout pass: Remove Song (Alt+R)
                ' here and Add Song (Alt+A) otherwise.
                btnConvert.Text = "&Remove Song"
                ttp.SetToolTip(btnConvert, "Remove song")
                btnMaintainSong.Visible = True
                btnMaintainLyrics.Visible = True
                btnChangeSong.Visible = True
                fraAdditionalComposers.Visible = True
            Else
                btnMaintainSong.Visible = False
                btnMaintainLyrics.Visible = False
                btnChangeSong.Visible = False
                fraAdditionalComposers.Visible = False
                'size notes to remaining width of form
                fraNotes.Width = fraMaintainTrack.Width - 14 - txtName.Left - txtName.Width
                fraNotes.Top = 15
                fraNotes.Left = txtName.Left + txtName.Width + 7
                ' The extra 7 + 24 leaves room inside the track group for the 24 pixel Add Song
                ' and import buttons under the notes.
                fraNotes.Height = fraMaintainTrack.Height - 15 - 7 - 7 - 24
                'need to reposition add song button
                btnConvert.Top = fraNotes.Top + fraNotes.Height + 7
                btnConvert.Left = fraNotes.Left
                btnConvert.Text = "&Add Song"
                btnImportMusic.Top = btnConvert.Top
                btnImportMusic.Left = btnConvert.Left + btnConvert.Width + 7
                ttp.SetToolTip(btnConvert, "Add song")
            End If
            rtbNotes.Width = fraNotes.Width - 14
            rtbNotes.Height = fraNotes.Height - 20 - 7
            rtbNotes.Left = 7
            rtbNotes.Top = 20
            '(5) handle bottom buttons
            btnSave.Width = 57
            btnSaveAdd.Width = 57
            btnCancel.Width = 57
            btnCancel.Height = 24
            btnSave.Height = 24
            btnSaveAdd.Height = 24
            ' Only the exact string "Add" gets the three button row. Any other mode hides Save/Add
            ' and centres two buttons.
            If strMaintainTrackMode = "Add" Then
                'position buttons
                btnSave.Left = (Me.Width - ((3 * 57) + (2 * 20))) / 2
                btnSaveAdd.Left = btnSave.Left + 57 + 20
                btnCancel.Left = btnSave.Left + (2 * 57) + (2 * 20)
            Else
                btnSaveAdd.Visible = False
                'position buttons
                btnSave.Left = (Me.Width - ((2 * 57) + (1 * 20))) / 2
                btnCancel.Left = btnSave.Left + 57 + 20
            End If
            ' Anchors the bottom row 7 pixels above the client bottom. fraMultiTrack's height is
            ' worked out from this.
            btnSave.Top = ClientSize.Height - 7 - btnSave.Height    'cope with resizing
            btnSaveAdd.Top = btnSave.Top
            btnCancel.Top = btnSave.Top
            '(6) handle multi track stuff
            'size fraMultiTrack
            intWidthOfDataGrid = modDataGrid.CalculateWidthOfDataGrid("dgvMultiTrack")
            ' 76 = 7 + 24 + 7 + 24 + 7 + 7: grid margin, two 24 pixel button columns with their
            ' gaps, and the right margin.
            fraMultiTrack.Width = intWidthOfDataGrid + 48 + 28 'allow for 48 pixel wide button and spacing 
            'and a little space
            fraMultiTrack.Height = ClientSize.Height - (fraMaintainTrack.Top + fraMaintainTrack.Height + 7) - btnSave.Height - 7 - 7
            fraMultiTrack.Top = fraMaintainTrack.Top + fraMaintainTrack.Height + 7
            fraMultiTrack.Left = 7 'remove gap between datagrid and form left side
            'size datagrid
            dgvMultiTrack.Left = 7
            dgvMultiTrack.Width = intWidthOfDataGrid
            dgvMultiTrack.Height = fraMultiTrack.Height - 20 - 7
            dgvMultiTrack.Top = 20
            'now put the buttons in place - arranged vertically centrally
            btnMultiTrackAdd.Width = 24
            btnMultiTrackAdd.Height = 24
            ' 148 is five 24 pixel buttons plus four 7 pixel gaps, centred in the group height.
            btnMultiTrackAdd.Top = (fraMultiTrack.Height - 148) / 2
            btnMultiTrackAdd.Left = dgvMultiTrack.Left + dgvMultiTrack.Width + 7
            btnMultiTrackTextAdd.Width = 24
            btnMultiTrackTextAdd.Height = 24
            btnMultiTrackTextAdd.Top = btnMultiTrackAdd.Top + btnMultiTrackAdd.Height + 7
            btnMultiTrackTextAdd.Left = btnMultiTrackAdd.Left
            btnMultiTrackMoveUp.Width = 24
            btnMultiTrackMoveUp.Height = 24
            btnMultiTrackMoveUp.Top = btnMultiTrackTextAdd.Top + btnMultiTrackTextAdd.Height + 7
            btnMultiTrackMoveUp.Left = btnMultiTrackAdd.Left
            btnMultiTrackMoveDown.Width = 24
            btnMultiTrackMoveDown.Height = 24
            btnMultiTrackMoveDown.Top = btnMultiTrackMoveUp.Top + btnMultiTrackMoveUp.Height + 7
            btnMultiTrackMoveDown.Left = btnMultiTrackAdd.Left
            btnMultiTrackRemove.Width = 24
            btnMultiTrackRemove.Height = 24
            btnMultiTrackRemove.Top = btnMultiTrackMoveDown.Top + btnMultiTrackMoveDown.Height + 7
            btnMultiTrackRemove.Left = btnMultiTrackAdd.Left
            btnMultiTrackRemove.BringToFront()
            'now align concatenate button with multi track add button & the auto number button with multi track move up button
            btnConcatenateTrackName.Width = 24
            btnConcatenateTrackName.Height = 24
            btnConcatenateTrackName.Top = btnMultiTrackAdd.Top
            ' The second button column is right aligned in the group and lines up row by row with
            ' the add, text add and move up buttons.
            btnConcatenateTrackName.Left = fraMultiTrack.Width - 7 - 24
            btnMultiTrackAddLengths.Width = 24
            btnMultiTrackAddLengths.Height = 24
            btnMultiTrackAddLengths.Top = btnMultiTrackTextAdd.Top
            btnMultiTrackAddLengths.Left = fraMultiTrack.Width - 7 - 24
            btnAutoNumber.Width = 24
            btnAutoNumber.Height = 24
            btnAutoNumber.Top = btnMultiTrackMoveUp.Top
            btnAutoNumber.Left = fraMultiTrack.Width - 7 - 24
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub FormatControls()
        'format controls 
        Try
            FormatForm(Me)
            FormatContextMenuStrip(cmsRichTextBox)
            FormatContextMenuStrip(cmsdgvMultiTrack)
            'format data grids - do not break rows - might present problems with scrolling
            'data grids containing composers with heading panel
            GenericFormatDatagrid(dgvAdditionalComposers, "dgvSelectedComposers", , , , , , , , True)
            ' Column titles come from the separate heading grid above the panel, so the data grid
            ' hides its own.
            dgvAdditionalComposers.ColumnHeadersVisible = False
            GenericFormatDatagrid(dgvAdditionalComposersHeading, "dgvSelectedComposersHeading", , , , , , , , True)
            'multitrack data grids
            GenericFormatDatagrid(dgvMultiTrack, dgvMultiTrack.Name, , True, , , , , True, True)
            'artists data grids and headings
            GenericFormatDatagrid(dgvArtists, dgvArtists.Name, , , , , , , , True)
            dgvArtists.ColumnHeadersVisible = False
            GenericFormatDatagrid(dgvArtistsHeading, dgvArtistsHeading.Name, , , , , , , , True)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub SetToolTipText()
        Try
            ttp.SetToolTip(btnArtistRoleAdd, "Add a artist role")
            ttp.SetToolTip(btnArtistAdd, "Add artist to track")
            ttp.SetToolTip(btnArtistMoveUp, "Move the selected artist up")
            ttp.SetToolTip(btnArtistMoveDown, "Move the selected artist down")
            ttp.SetToolTip(btnArtistRemove, "Remove the selected artist from the track")
            ttp.SetToolTip(btnComposerAdd, "Add composer to the track")
            ttp.SetToolTip(btnComposerMoveUp, "Move the selected composer up")
            ttp.SetToolTip(btnComposerMoveDown, "Move the selected composer down")
            ttp.SetToolTip(btnComposerRemove, "Remove the selected composer from the track")
            ttp.SetToolTip(txtTrackNo, "Track number")
            ttp.SetToolTip(txtTrackSubNo, "Track sub number")
            ttp.SetToolTip(txtName, "Name")
            ttp.SetToolTip(txtLength, "Length")
            ttp.SetToolTip(rtbNotes, "Notes")
            ttp.SetToolTip(chkLive, "Live")
            ttp.SetToolTip(chkAcoustic, "Acoustic")
            ttp.SetToolTip(chkBonusTrack, "Bonus track")
            ttp.SetToolTip(chkDemo, "Demo")
            ttp.SetToolTip(chkExtended, "Extended")
            ttp.SetToolTip(chkHidden, "Hidden")
            ttp.SetToolTip(chkInstrumental, "Instruemental")
            ttp.SetToolTip(chkMono, "Mono")
            ttp.SetToolTip(chkRemastered, "Remasetered")
            ttp.SetToolTip(chkRemix, "Remix")
            ttp.SetToolTip(chkSingle, "Single")
            ttp.SetToolTip(chkVideo, "Video")
            ttp.SetToolTip(btnMultiTrackAdd, "Add multi track")
            ttp.SetToolTip(btnMultiTrackMoveUp, "Move the selected multi track up")
            ttp.SetToolTip(btnMultiTrackMoveDown, "Move the selected multi track down")
            ttp.SetToolTip(btnMultiTrackRemove, "Remove the selected multi track from the track")
            ttp.SetToolTip(btnMultiTrackTextAdd, "Add multi track text")
            ttp.SetToolTip(btnMultiTrackAddLengths, "Add multi track lengths and set as track length")
            ttp.SetToolTip(btnAutoNumber, "Auto number multi tracks")
            ttp.SetToolTip(btnConcatenateTrackName, "Concatenate multi track names and set as track name")
            ttp.SetToolTip(btnMaintainLyrics, "Maintain lyrics")
            ttp.SetToolTip(btnMaintainSong, "Maintain song")
            ttp.SetToolTip(btnChangeSong, "Change song")
            ttp.SetToolTip(btnSave, "Save track and exit")
            ttp.SetToolTip(btnSaveAdd, "Save track and add another")
            ttp.SetToolTip(btnCancel, "Cancel inputting of track")
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

#End Region

#End Region

#End Region

#Region "Events"

#Region "Forms"

    Private Sub txtSongName_TextChanged(sender As Object, e As EventArgs) Handles txtSongName.TextChanged
        'this is the change event for the song name text box
        Try
            SetFontSize(txtSongName, lblTemp)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub txtTrackNo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTrackNo.KeyPress
        'validate keypress to allow numbers and the enter key
        Try
            ' The typed character is replaced by whatever ValidateNumericInput returns.
            e.KeyChar = ValidateNumericInput(e.KeyChar.ToString, False)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub txtTrackSubNo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTrackSubNo.KeyPress
        'validate keypress to allow letters and the enter key
        Try
            e.KeyChar = ValidateAlphabeticInput(e.KeyChar.ToString, False)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub txtName_KeyDown(sender As Object, e As KeyEventArgs) Handles txtName.KeyDown
        'disabled name concatenation once a key has been pressed
        'stop return character being entered (and causing smartphone type noise)
        Try
            If e.KeyCode = Keys.Enter Then
                'if this is the keydown event for the return key then stop going onto the "lengths" textbox
                e.SuppressKeyPress = True
                ' Enter with an empty name saves nothing; the key is still swallowed.
                If Len(txtName.Text) > 0 Then
                    SaveTrack()
                    Me.Close()
                End If
            Else
                ' Any other key clears blnNameConcatenated, so a typed name is no longer treated
                ' as concatenated.
                blnNameConcatenated = False
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged
        'only enable the save buttons if the track name is populated or multitrack track text has got some rows 
        Try
            ' Emptying the box sets the flag again so the name can be filled by concatenation.
            If txtName.TextLength = 0 Then
                'this handles concatenating the name textbox with the multi track name datagrid when all the characters are deleted
                blnNameConcatenated = True
            End If
            EnableSaveButtons()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub txtLength_KeyDown(sender As Object, e As KeyEventArgs) Handles txtLength.KeyDown
        'catch the enter key to save the track
        'convert seconds to hh:mm:ss format on enter
        Try
            If e.KeyCode = Keys.Enter Then
                'if this is the keydown event for the return key then save the track
                e.SuppressKeyPress = True
                ' Enter saves and closes only when the length validates. Otherwise the caret goes
                ' back to the end of the text for correction.
                If ValidateSeconds(txtLength.Text) Then
                    SaveTrack()
                    Me.Close()
                Else
                    txtLength.Focus()
                    txtLength.SelectionStart = Len(txtLength.Text)
                End If
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub txtLength_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLength.KeyPress
        'validate all characters other than the return key as numeric input
        Try
            ' Return is left as it is; only other characters go through numeric validation.
            If e.KeyChar <> ChrW(Keys.Return) Then
                e.KeyChar = ValidateNumericInput(e.KeyChar, False)
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub txtLength_LostFocus(sender As Object, e As EventArgs) Handles txtLength.LostFocus
        'convert seconds to hh:mm:ss format & re-display
        Try
            ' Leaving the box by pressing Cancel must not pull focus back, or the form could not
            ' be cancelled with an invalid length.
            If blnCancelled Then Exit Sub   'handle case when cancel is pressed - just close form on the cancel click
            If Not blnSecondsValidated Then
                'length value has not been validated on enter/focus change
                If ValidateSeconds(txtLength.Text) Then
                Else
                    ' Taking focus back inside LostFocus keeps the user in the box until the
                    ' length validates.
                    txtLength.Focus()
                    txtLength.SelectionStart = Len(txtLength.Text)
                End If
            End If
            ' Cleared after every focus loss so the next save or save/add validates the length
            ' again.
            blnSecondsValidated = False 'ensure validation happens in main form when save and save/add buttons are pressed
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnChangeSong_Click(sender As Object, e As EventArgs) Handles btnChangeSong.Click
        'change to an existing song from the main song name combo box for the album track, then show the associated data 
        Try
            Me.Cursor = Cursors.WaitCursor   'at the start of the change song process
            ' sender is an Object, so .name is resolved at run time and passes the clicked
            ' button's Name.
            ChangeSong(sender.name)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

#End Region

#Region "Controls"

#End Region

#End Region

End Class
