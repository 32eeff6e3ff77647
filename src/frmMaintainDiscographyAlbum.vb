''' <summary>
''' Windows form for adding or editing one discography album: its artists with a role for each,
''' name, format, release year, rating, grouping, live and compilation flags, RTF notes and an
''' optional link to an album record. Load lays out every control in code and fills the lookup
''' combos. It then either seeds the artist list (Add) or copies the shared clsSelectedDiscography
''' and recordsets into the controls (Maintain). Each artist grid row is paired with a role combo
''' that is created at run time, named cmbArtistRole plus the row index and stacked at the 17-pixel
''' row height in pnlArtists, so intNumberOfArtistRoleCombos must stay equal to the row count.
''' Saving copies the controls back into clsSelectedDiscography and passes it, the role IDs and the
''' grid to MaintainDiscographyRecord; closing clears the global mode and the shared discography
''' object.
''' </summary>
Public Class frmMaintainDiscographyAlbum
    ''' <summary>
    ''' Set by the caller before the form opens in Add mode: True opens the artist picker during
    ''' Load, False seeds the grid from clsSelectedArtist instead.
    ''' </summary>
    Public blnSelectArtist As Boolean = True
    ''' <summary>
    ''' Number of role combos created in pnlArtists; kept equal to dgvArtists.RowCount because combo
    ''' N sits beside row N and is found by its name suffix N.
    ''' </summary>
    Private intNumberOfArtistRoleCombos As Int16 = 0
    ''' <summary>
    ''' True only while a lookup combo's Items.Clear runs, so cmb_DrawItem skips owner drawing while
    ''' the list is being emptied.
    ''' </summary>
    Private blnComboClear As Boolean = False
    ''' <summary>
    ''' True for the duration of Load; PopulateAssociatedAlbumDetails checks it so that opening a
    ''' saved record does not overwrite its name, year, live and compilation values with the
    ''' album's.
    ''' </summary>
    Private blnInitialLoad As Boolean = False

    ''' <summary>
    ''' Runs on every close path (Save, Cancel, Enter in the name box or an emptied Add), so the
    ''' global mode and the shared discography object are cleared each time.
    ''' </summary>
    Private Sub frmMaintainDiscographyAlbum_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            'Reset the maintain artist form mode module level variable 
            strMaintainDiscographyAlbumMode = ""
            ResetDiscographyClass(clsSelectedDiscography)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: the layout reads the global mode to place the save buttons, and the combos
    ''' must be filled before Maintain mode selects stored values in them.
    ''' </summary>
    Private Sub frmMaintainDiscographyAlbum_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Hidden while controls are resized and filled so the intermediate layout is never
            ' shown; made visible again at the end.
            Me.Visible = False
            blnInitialLoad = True
            Me.Cursor = Cursors.WaitCursor
            Me.Icon = frmMain.Icon
            ' Title is the mode word plus a fixed suffix, e.g. "Add Discography Album".
            Me.Text = strMaintainDiscographyAlbumMode + " Discography Album"

            SizeAndPositionControls()
            FormatControls()
            PopulateComboBoxes()

            Select Case strMaintainDiscographyAlbumMode
                Case "Add"
                    'Initialise an empty discography class

                    pctRating.Image = frmMain.imgDefaultRatingImages.Images("-1")
                    ' A new record starts unrated: image key "-1", Rating -1 and no associated
                    ' album (FK_AlbumID 0).
                    ttp.SetToolTip(pctRating, "Not rated")
                    clsSelectedDiscography.Rating = -1
                    clsSelectedDiscography.FK_AlbumID = 0

                    ' With blnSelectArtist set, the picker opens at once; cancelling it leaves no
                    ' rows, and an album without an artist cannot be saved, so the form closes
                    ' straight away.
                    If blnSelectArtist Then
                        'Add the selected artist to the artists data grid view
                        AddArtist()
                        If dgvArtists.RowCount = 0 Then
                            'User has cancelled the add artist form, no artists have been added so close form
                            Me.Close()
                            Exit Sub
                        End If
                    Else
                        ' The caller has already chosen an artist; its name is read through a
                        ' temporary ID filter, which is cleared right after so later lookups see
                        ' every artist row.
                        rsArtist.Filter = "Id = " & clsSelectedArtist.ID
                        dgvArtists.Rows.Add(clsSelectedArtist.ID, rsArtist.Fields("Name").Value)
                        rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
                        ' Creates the single role combo for the new row 0, taking the count from 0
                        ' to 1.
                        AddArtistRoleComboBoxesToForm(intNumberOfArtistRoleCombos, dgvArtists.RowCount)
                        ' Row 0 and its name cell (column 1, after the ID column) are selected so
                        ' the new artist is highlighted.
                        dgvArtists.Rows(0).Selected = True
                        dgvArtists.Rows(0).Cells(1).Selected = True
                    End If

                Case "Maintain"
                    ' Relies on clsSelectedDiscography.ID already holding the record to edit.
                    PopulateFieldsMaintainMode()

            End Select

            EnableSaveButtons()
            SetTooltipText()
            ' Centring on the parent replaces the frmMain-based Left and Top set during layout.
            Me.CenterToParent()
            Me.Visible = True
            Me.Cursor = Cursors.Default
            ' Cleared only after all fields are filled, so albums the user associates later do
            ' copy their values into empty fields.
            blnInitialLoad = False

            txtName.Focus()
            ' Puts the caret after any existing name text instead of selecting it.
            txtName.SelectionStart = Len(txtName.Text)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lays out every control from a fixed 1024 by 736 outer size. Rows are stacked top to bottom
    ''' with 7-pixel gaps and 82-pixel right-aligned labels, then each group box is sized to its
    ''' contents, and finally the window is sized to the button row.
    ''' </summary>
    Private Sub SizeAndPositionControls()
        Try
            Dim intWidthOfArtistPanel As Int16 = 0

            'Dimension the form
            Me.ClientSize = New Size(1024 - 2 * BorderSize, 736 - 2 * BorderSize - SystemInformation.CaptionHeight)
            ' The client size set above is a 1024 by 736 window minus both borders and the
            ' caption; Left and Top copy frmMain here but are replaced by CenterToParent in Load.
            Me.Left = frmMain.Left
            Me.Top = frmMain.Top

            'Dimension and position the form group box
            fraMaintainDiscographyAlbum.Width = ClientSize.Width - 14
            fraMaintainDiscographyAlbum.Left = 7
            fraMaintainDiscographyAlbum.Top = 3
            ' Provisional height only; it is recalculated from the associated album frame near the
            ' end of this method.
            fraMaintainDiscographyAlbum.Height = ClientSize.Height - 14 - 3 - 24

            'Dimension and position the artists group box
            intWidthOfArtistPanel = CalculateWidthOfDataGrid("dgvArtistsHeading")
            ' A throwaway VScrollBar is created only to read the default scroll bar width.
            Dim scVerticalScrollBar As New VScrollBar
            ' Frame width is the grid heading width plus 24 for the side buttons, 21 pixels of
            ' margins and room for a vertical scroll bar.
            fraArtists.Width = intWidthOfArtistPanel + 24 + 21 + scVerticalScrollBar.Width
            fraArtists.Height = 134
            fraArtists.Top = 15
            fraArtists.Left = 7

            'Dimension and position the artists data grid - column header
            dgvArtistsHeading.Top = 20
            ' dgvArtistsHeading carries the column headers; it sits above pnlArtists and stays
            ' fixed while the data grid inside the panel scrolls.
            dgvArtistsHeading.Height = 22
            dgvArtistsHeading.Width = intWidthOfArtistPanel
            dgvArtistsHeading.Left = 7

            'Dimension and position the artists data grid - heading
            pnlArtists.Width = intWidthOfArtistPanel + scVerticalScrollBar.Width
            ' 86 pixels shows five 17-pixel rows plus one border pixel; the panel is widened by a
            ' scroll bar width so that no rows sit behind the bar.
            pnlArtists.Height = 86
            pnlArtists.Left = 7
            ' Overlaps the heading by one pixel so the two grids look joined.
            pnlArtists.Top = dgvArtistsHeading.Top + dgvArtistsHeading.Height - 1

            'Dimension and position the artists data grid - data
            pnlArtists.VerticalScroll.SmallChange = 17
            ' Each scroll step, small or large, moves exactly one 17-pixel row, the same row
            ' height used for grid sizing and combo placement.
            pnlArtists.VerticalScroll.LargeChange = 17
            ' Width is recalculated for the data grid itself, which can differ from the heading's.
            intWidthOfArtistPanel = CalculateWidthOfDataGrid("dgvArtists")
            dgvArtists.Top = 0
            dgvArtists.Width = intWidthOfArtistPanel
            ' Role combos are 100 wide at Left 0 inside the panel, so starting the grid at 99
            ' places it just right of them with a one-pixel overlap, and each combo looks like the
            ' first column of its row.
            dgvArtists.Left = 99
            ' Height is 17 per row plus one border pixel, e.g. 3 rows give 52.
            dgvArtists.Height = 17 * dgvArtists.RowCount + 1

            'Position the artist spin buttons
            btnArtistAdd.Width = 24
            btnArtistAdd.Height = 24
            ' 117 is the height of the four-button stack (4 × 24 plus 3 gaps of 7), so this
            ' centres the stack in the 134-pixel frame and moves it down 3.
            btnArtistAdd.Top = (fraArtists.Height - 117) / 2 + 3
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

            'Dimension and position the name controls
            lblName.Top = fraArtists.Top + fraArtists.Height + 7
            lblName.Left = 7
            lblName.Width = 82
            lblName.Height = 21
            lblName.TextAlign = ContentAlignment.MiddleRight
            txtName.Top = lblName.Top
            txtName.Width = 184
            txtName.Height = 21
            txtName.Left = lblName.Left + lblName.Width + 7
            ' Limits the name to 100 characters at entry.
            txtName.MaxLength = 100

            'Dimension and position the format controls
            lblFormat.Top = txtName.Top + txtName.Height + 7
            lblFormat.Left = 7
            lblFormat.Width = 82
            lblFormat.Height = 21
            lblFormat.TextAlign = ContentAlignment.MiddleRight
            cmbFormat.Top = lblFormat.Top
            cmbFormat.Width = 184
            cmbFormat.ItemHeight = 14
            cmbFormat.Left = lblFormat.Left + lblFormat.Width + 7
            btnAddFormat.Width = 24
            btnAddFormat.Height = 24
            ' Centres the 24-pixel button vertically on the combo; for a shorter combo the offset
            ' is negative and the button starts slightly above it.
            btnAddFormat.Top = cmbFormat.Top - (btnAddFormat.Height - cmbFormat.Height) / 2
            btnAddFormat.Left = cmbFormat.Left + cmbFormat.Width + 7

            'Dimension and position the release year controls
            lblReleaseYear.Top = cmbFormat.Top + cmbFormat.Height + 7
            lblReleaseYear.Left = 7
            lblReleaseYear.Width = 82
            lblReleaseYear.Height = 21
            lblReleaseYear.TextAlign = ContentAlignment.MiddleRight
            cmbReleaseYear.Top = lblReleaseYear.Top
            cmbReleaseYear.Width = 92
            cmbReleaseYear.ItemHeight = 14
            cmbReleaseYear.Left = lblReleaseYear.Left + lblReleaseYear.Width + 7

            'Dimension and position the rating controls
            lblRating.Top = cmbReleaseYear.Top + cmbReleaseYear.Height + 7
            lblRating.Left = 7
            lblRating.Width = 82
            lblRating.Height = 21
            lblRating.TextAlign = ContentAlignment.MiddleRight
            txtRatingBorder.Top = lblRating.Top
            txtRatingBorder.Width = 92
            txtRatingBorder.Height = 21
            txtRatingBorder.Left = lblRating.Left + lblRating.Width + 7
            ' The picture sits one pixel inside txtRatingBorder on each side, so the text box
            ' draws a border around the rating image.
            pctRating.Width = txtRatingBorder.Width - 2
            pctRating.Height = txtRatingBorder.Height - 2
            pctRating.Left = txtRatingBorder.Left + 1
            pctRating.Top = txtRatingBorder.Top + 1
            pctRating.Cursor = Cursors.Hand
            cmbRating.Top = lblRating.Top
            cmbRating.Width = 85
            cmbRating.ItemHeight = 14
            ' The combo sits right of the image; both show the same rating and are kept in step
            ' through cmbRating_SelectedIndexChanged.
            cmbRating.Left = pctRating.Left + pctRating.Width + 7

            'Dimension and position the grouping controls
            lblGrouping.Top = lblRating.Top + lblRating.Height + 7
            lblGrouping.Left = 7
            lblGrouping.Width = 82
            lblGrouping.Height = 21
            lblGrouping.TextAlign = ContentAlignment.MiddleRight
            cmbGrouping.Top = lblGrouping.Top
            cmbGrouping.Width = 184
            cmbGrouping.ItemHeight = 14
            cmbGrouping.Left = lblGrouping.Left + lblGrouping.Width + 7
            btnAddGrouping.Width = 24
            btnAddGrouping.Height = 24
            btnAddGrouping.Top = cmbGrouping.Top - (btnAddGrouping.Height - cmbGrouping.Height) / 2
            btnAddGrouping.Left = cmbGrouping.Left + cmbGrouping.Width + 7

            'Dimension and position the check boxes
            fraCheckboxes.Left = cmbGrouping.Left
            ' The checkbox frame lines up with the input column, not with the labels.
            fraCheckboxes.Top = lblGrouping.Top + lblGrouping.Height + 3
            chkLive.Top = 15
            chkLive.Left = 7
            chkLive.Width = 90
            chkCompilation.Top = chkLive.Top
            chkCompilation.Left = chkLive.Left + chkLive.Width + 7
            chkCompilation.Width = 90
            ' The checkbox frame is sized from its two children after they are placed.
            fraCheckboxes.Height = chkCompilation.Top + chkCompilation.Height + 7
            fraCheckboxes.Width = chkCompilation.Left + chkCompilation.Width + 7

            'Dimension and position the notes group box
            fraNotes.Height = fraCheckboxes.Top + fraCheckboxes.Height - fraArtists.Top
            ' The notes frame height runs from the artists frame top to the bottom of the checkbox
            ' frame, matching the left column, and its width takes what the main frame has left
            ' after the artists frame and 14 pixels of gaps.
            fraNotes.Width = fraMaintainDiscographyAlbum.Width - fraArtists.Left - fraArtists.Width - 14
            fraNotes.Top = 15
            fraNotes.Left = fraArtists.Left + fraArtists.Width + 7

            'Dimension and position the notes rich text box
            rtbNotes.Width = fraNotes.Width - 14
            rtbNotes.Height = fraNotes.Height - 20 - 7
            rtbNotes.Left = 7
            rtbNotes.Top = 20

            'Dimension and position the associated album group box
            fraAssociatedAlbum.Width = fraMaintainDiscographyAlbum.Width - 14
            fraAssociatedAlbum.Left = 7
            fraAssociatedAlbum.Top = fraCheckboxes.Top + fraCheckboxes.Height + 7

            'Dimension and position the associated album artist label and text box
            lblAssociatedAlbumArtist.Top = 20
            lblAssociatedAlbumArtist.Left = 7
            lblAssociatedAlbumArtist.Width = 82
            lblAssociatedAlbumArtist.Height = 21
            lblAssociatedAlbumArtist.TextAlign = ContentAlignment.TopRight
            txtAssociatedAlbumArtist.Top = lblAssociatedAlbumArtist.Top
            txtAssociatedAlbumArtist.Height = 21
            ' 7 label left + 82 label + 7 gap + this width leaves a 7-pixel right margin, hence
            ' the frame width minus 21 minus the label width.
            txtAssociatedAlbumArtist.Width = fraAssociatedAlbum.Width - 21 - lblAssociatedAlbumArtist.Width
            txtAssociatedAlbumArtist.Left = lblAssociatedAlbumArtist.Left + lblAssociatedAlbumArtist.Width + 7

            'Dimension and position the associated album name label and text box
            lblAssociatedAlbumName.Top = lblAssociatedAlbumArtist.Top + lblAssociatedAlbumArtist.Height
            lblAssociatedAlbumName.Left = 7
            lblAssociatedAlbumName.Width = 82
            lblAssociatedAlbumName.Height = 21
            lblAssociatedAlbumName.TextAlign = ContentAlignment.TopRight
            txtAssociatedAlbumName.Top = lblAssociatedAlbumName.Top

            txtAssociatedAlbumName.Left = lblAssociatedAlbumName.Left + lblAssociatedAlbumName.Width + 7
            txtAssociatedAlbumName.Width = fraAssociatedAlbum.Width - 21 - lblAssociatedAlbumName.Width
            txtAssociatedAlbumName.Height = 21

            'Dimension and position the associated album media label and text box
            lblAssociatedAlbumMedia.Top = lblAssociatedAlbumName.Top + lblAssociatedAlbumName.Height
            lblAssociatedAlbumMedia.Left = 7
            lblAssociatedAlbumMedia.Width = 82
            lblAssociatedAlbumMedia.Height = 21
            lblAssociatedAlbumMedia.TextAlign = ContentAlignment.TopRight
            txtAssociatedAlbumMedia.Top = lblAssociatedAlbumMedia.Top
            txtAssociatedAlbumMedia.Left = lblAssociatedAlbumMedia.Left + lblAssociatedAlbumMedia.Width + 7
            txtAssociatedAlbumMedia.Width = fraAssociatedAlbum.Width - 21 - lblAssociatedAlbumMedia.Width
            txtAssociatedAlbumMedia.Height = 21

            'Dimension and position the associated album release year label and text box
            lblAssociatedAlbumReleaseYear.Top = lblAssociatedAlbumMedia.Top + lblAssociatedAlbumMedia.Height
            lblAssociatedAlbumReleaseYear.Left = 7
            lblAssociatedAlbumReleaseYear.Width = 82
            lblAssociatedAlbumReleaseYear.Height = 21
            lblAssociatedAlbumReleaseYear.TextAlign = ContentAlignment.TopRight
            txtAssociatedAlbumReleaseYear.Top = lblAssociatedAlbumReleaseYear.Top
            txtAssociatedAlbumReleaseYear.Left = lblAssociatedAlbumReleaseYear.Left + lblAssociatedAlbumReleaseYear.Width + 7
            txtAssociatedAlbumReleaseYear.Width = fraAssociatedAlbum.Width - 21 - lblAssociatedAlbumReleaseYear.Width
            txtAssociatedAlbumReleaseYear.Height = 21

            'Dimension and position the associate album button
            btnAssociateAlbum.Width = 170
            btnAssociateAlbum.Height = 24
            btnAssociateAlbum.Top = lblAssociatedAlbumReleaseYear.Top + lblAssociatedAlbumReleaseYear.Height + 7
            btnAssociateAlbum.Left = 7
            ' Frames are sized bottom-up: the album frame from its button, then the main frame
            ' from the album frame.
            fraAssociatedAlbum.Height = btnAssociateAlbum.Top + btnAssociateAlbum.Height + 7

            fraMaintainDiscographyAlbum.Height = fraAssociatedAlbum.Top + fraAssociatedAlbum.Height + 7

            'Dimension and position the save, save and add and cancel buttons
            btnSave.Width = 57
            btnSaveAdd.Width = 57
            btnCancel.Width = 57
            btnCancel.Height = 24
            btnSave.Height = 24
            btnSaveAdd.Height = 24

            ' Add shows three 57-pixel buttons with two 20-pixel gaps (3 × 57 + 2 × 20 = 211);
            ' Maintain hides Save and Add and centres two buttons (2 × 57 + 20 = 134).
            If strMaintainDiscographyAlbumMode = "Add" Then
                btnSave.Left = (Me.Width - 211) / 2
                btnSaveAdd.Left = btnSave.Left + btnSave.Width + 20
                btnCancel.Left = btnSaveAdd.Left + btnSaveAdd.Width + 20
            Else
                btnSaveAdd.Visible = False
                btnSave.Left = (Me.Width - 134) / 2
                btnCancel.Left = btnSave.Left + btnSave.Width + 20
            End If
            btnSave.Top = fraMaintainDiscographyAlbum.Top + fraMaintainDiscographyAlbum.Height + 7
            btnSaveAdd.Top = btnSave.Top
            btnCancel.Top = btnSave.Top

            ' The window height fits the button row plus a 7-pixel margin, the border and the
            ' caption.
            Me.Height = btnSave.Top + btnSave.Height + 7 + BorderSize + SystemInformation.CaptionHeight

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Applies shared styling to the form, the notes context menu and both artist grids.
    ''' </summary>
    Private Sub FormatControls()
        Try
            FormatForm(Me)
            FormatContextMenuStrip(cmsRichTextBox)

            'Format the artists datagrid
            GenericFormatDatagrid(dgvArtists, dgvArtists.Name, Nothing, False, False, False, False, False, False, True)
            ' The data grid hides its own headers because dgvArtistsHeading, formatted the same
            ' way, shows them above the scrolling panel.
            dgvArtists.ColumnHeadersVisible = False

            'Format the artists datagrid heading
            GenericFormatDatagrid(dgvArtistsHeading, dgvArtistsHeading.Name, Nothing, False, False, False, False, False, False, True)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets static tooltips only; the rating image's tooltip changes with the value and is set
    ''' wherever the rating is set.
    ''' </summary>
    Private Sub SetTooltipText()
        Try
            ttp.SetToolTip(btnArtistAdd, "Add artist")
            ttp.SetToolTip(btnArtistMoveUp, "Move artist up")
            ttp.SetToolTip(btnArtistMoveDown, "Move artist down")
            ttp.SetToolTip(btnArtistRemove, "Remove artist from the discography album")
            ttp.SetToolTip(txtName, "Name")
            ttp.SetToolTip(cmbFormat, "Format")
            ttp.SetToolTip(cmbGrouping, "Grouping")
            ttp.SetToolTip(btnAddFormat, "Add a format")
            ttp.SetToolTip(cmbReleaseYear, "Release year")
            ttp.SetToolTip(chkLive, "Live")
            ttp.SetToolTip(chkCompilation, "Compilation")

            ttp.SetToolTip(rtbNotes, "Notes")
            ttp.SetToolTip(btnAssociateAlbum, "Associate album")
            ttp.SetToolTip(btnSaveAdd, "Save discography album and add another")
            ttp.SetToolTip(btnSave, "Save discography album")
            ttp.SetToolTip(btnCancel, "Cancel")

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies a stored record into the controls. Artists are added first using the ID already held
    ''' in clsSelectedDiscography, then the class is reloaded from that ID, and each lookup foreign
    ''' key is turned back into the display text its combo holds.
    ''' </summary>
    Private Sub PopulateFieldsMaintainMode()
        Try
            Dim intTopPosition As Int16 = 0

            'Add the artists associated with the discography
            AddArtistsToDataGrid()

            PopulateDiscographyClass(clsSelectedDiscography, clsSelectedDiscography.ID)
            txtName.Text = clsSelectedDiscography.Name

            ' The format ID is mapped to its name through a temporary filter; if no row matches
            ' (e.g. ID 0), the blank first item is selected.
            rsFormat.Filter = "Id = " & clsSelectedDiscography.FK_FormatID
            If rsFormat.RecordCount > 0 Then
                cmbFormat.SelectedItem = rsFormat.Fields("Name").Value
            Else
                cmbFormat.SelectedIndex = 0
            End If
            rsFormat.Filter = ADODB.FilterGroupEnum.adFilterNone

            ' Same ID-to-name lookup for the grouping, with the blank item as fallback.
            rsDiscographyGroup.Filter = "Id = " & clsSelectedDiscography.FK_DiscographyGroupID
            If rsDiscographyGroup.RecordCount > 0 Then
                cmbGrouping.SelectedItem = rsDiscographyGroup.Fields("Name").Value
            Else
                cmbGrouping.SelectedIndex = 0
            End If
            rsDiscographyGroup.Filter = ADODB.FilterGroupEnum.adFilterNone

            ' Release years are stored as text, which matches the string items added by
            ' PopulateReleaseYearComboBox; an empty year selects the blank item.
            If Len(clsSelectedDiscography.ReleaseYear) > 0 Then
                cmbReleaseYear.SelectedItem = clsSelectedDiscography.ReleaseYear
            Else
                cmbReleaseYear.SelectedIndex = 0
            End If

            ' Rating is held in tenths of the displayed star value and doubles as the image key,
            ' e.g. 35 shows image "35" and tooltip "3.5 star"; a negative value means not rated.
            If clsSelectedDiscography.Rating >= 0 Then
                pctRating.Image = frmMain.imgDefaultRatingImages.Images(clsSelectedDiscography.Rating.ToString)
                ttp.SetToolTip(pctRating, clsSelectedDiscography.Rating / 10 & " star")
            Else
                pctRating.Image = frmMain.imgDefaultRatingImages.Images("-1")
                ttp.SetToolTip(pctRating, "Not rated")
            End If

            ' The combo gets the value divided by 10 so it matches the numeric items from
            ' PopulateRatingComboBox; -1 selects the blank first item.
            If clsSelectedDiscography.Rating = "-1" Then
                cmbRating.SelectedIndex = 0
            Else
                cmbRating.SelectedItem = clsSelectedDiscography.Rating / 10
            End If

            chkLive.Checked = clsSelectedDiscography.Live
            chkCompilation.Checked = clsSelectedDiscography.Compilation

            ' Notes are normally RTF; if the stored text is not valid RTF the Rtf setter throws,
            ' and the notes are then shown as plain text in the normal font.
            Try
                rtbNotes.Rtf = clsSelectedDiscography.Notes
            Catch ex As Exception
                rtbNotes.Rtf = ""
                rtbNotes.Font = fntNormalSize
                rtbNotes.Text = clsSelectedDiscography.Notes
            End Try

            'Populate associated album details
            If clsSelectedDiscography.FK_AlbumID > 0 Then PopulateAssociatedAlbumDetails(clsSelectedDiscography.FK_AlbumID)

        Catch ex As Exception
            ErrorProcess(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Adds an artist through the same picker flow as Load, then returns focus to the name box.
    ''' </summary>
    Private Sub btnArtistAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArtistAdd.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            AddArtist()

            txtName.Focus()
            txtName.SelectionStart = Len(txtName.Text)
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the artist picker and reads the choice from clsSelectedArtist afterwards. The picker
    ''' may rename or delete artists, so every existing row is checked against rsArtist before the
    ''' new one is added.
    ''' </summary>
    Private Sub AddArtist()
        Try
            Dim dgvRow As New DataGridViewRow

            ''allow the opening of a select artist form and make the OK button visible
            blnSelectArtistOkButton = True
            ' blnSelectArtistOkButton is True only around this call, so other openings of the
            ' picker are unaffected.
            OpenForm(frmSelectArtist)
            'reset the select artist mode and OK button variable back to false
            blnSelectArtistOkButton = False

            'Check if artists have been removed from the artist table
            For intRow As Integer = dgvArtists.RowCount - 1 To 0 Step -1
                ' Runs from the last row to the first so RemoveAt cannot shift rows still to be
                ' visited; e.g. removing row 1 of 3 still leaves row 0 to be checked next.
                dgvRow = dgvArtists.Rows(intRow)
                rsArtist.Filter = "ID = " & dgvRow.Cells("Id").Value

                If rsArtist.RecordCount > 0 Then
                    ' Existing rows take the current name, so renames made in the picker show
                    ' here.
                    dgvRow.Cells("Name").Value = rsArtist.Fields("Name").Value

                Else
                    'Remove artist from datagrid and artist role combobox from the form
                    RemoveArtistRoleComboBox(dgvRow.Index)
                    ' The combo is removed first while dgvRow.Index still identifies it, keeping
                    ' combo N paired with row N.
                    dgvArtists.Rows.RemoveAt(dgvRow.Index)

                End If
                ' The filter is cleared on each pass so the next lookup starts from all artists.
                rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone

            Next intRow

            'Add the artist to the datagrid
            If clsSelectedArtist.ID > 0 Then
                ' An artist already in the grid is not added twice; the method returns here after
                ' moving focus to the name box.
                For Each dgvRow In dgvArtists.Rows
                    If dgvRow.Cells("ID").Value = clsSelectedArtist.ID Then
                        'Set focus to the name field
                        txtName.Focus()
                        txtName.SelectionStart = Len(txtName.Text)

                        'exit the sub procedure
                        Exit Sub
                    End If
                Next dgvRow

                ' The picker returned an ID greater than 0; its name is fetched through a
                ' temporary filter and added as the last row.
                rsArtist.Filter = "Id = " & clsSelectedArtist.ID
                dgvArtists.Rows.Add(clsSelectedArtist.ID, rsArtist.Fields("Name").Value)
                rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone

                'Add an additional artist role combo to the form
                AddArtistRoleComboBoxesToForm(intNumberOfArtistRoleCombos, dgvArtists.RowCount)

                'Select ther newly added artist
                If dgvArtists.RowCount > 0 Then
                    ' The new last row is selected; with the combo added just above, the combo
                    ' count and the row count are equal again, e.g. 2 becomes 3.
                    dgvArtists.Rows(dgvArtists.RowCount - 1).Selected = True
                    dgvArtists.Rows(dgvArtists.RowCount - 1).Cells(1).Selected = True
                End If

                'Reset the select artist class
                ResetArtistClass(clsSelectedArtist)

                'If more that one artist exists then set focus to the previously added artist role combo
                If intNumberOfArtistRoleCombos > 1 Then
                    ' Combo names run from 0 to count − 1, so count − 1 is the combo of the row
                    ' just added; e.g. with 3 artists it focuses cmbArtistRole2 so that its role
                    ' can be chosen next.
                    Dim cmbArtistRole As New ComboBox
                    cmbArtistRole = pnlArtists.Controls("cmbArtistRole" & intNumberOfArtistRoleCombos - 1)
                    cmbArtistRole.Focus()
                End If
            End If

            ' Both refreshes run even when nothing was added, because rows may have been removed
            ' by the check above.
            EnableArtistGridButtons()
            EnableSaveButtons()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnArtistMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArtistMoveUp.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The grid, its name column and the role combo name prefix are passed together, since
            ' rows and their combos are matched by index.
            DataGridRowMoveUp(dgvArtists, "Name", "cmbArtistRole")
            EnableArtistGridButtons()

            txtName.Focus()
            txtName.SelectionStart = Len(txtName.Text)
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnArtistMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArtistMoveDown.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            DataGridRowMoveDown(dgvArtists, "Name", "cmbArtistRole")
            EnableArtistGridButtons()

            txtName.Focus()
            txtName.SelectionStart = Len(txtName.Text)
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnArtistRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArtistRemove.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The current row index is read before RemoveAt, because the current row changes after
            ' removal and the combo to drop would no longer match.
            RemoveArtistRoleComboBox(dgvArtists.CurrentRow.Index)
            dgvArtists.Rows.RemoveAt(dgvArtists.CurrentRow.Index)
            EnableArtistGridButtons()
            EnableSaveButtons()

            txtName.Focus()
            txtName.SelectionStart = Len(txtName.Text)
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Up is disabled on the first row and Down on the last, so a single row allows only Remove; an
    ''' empty grid disables all three buttons. Depends on CurrentRow being set whenever rows exist.
    ''' </summary>
    Private Sub EnableArtistGridButtons()
        Try
            'Dimension the form for the artists data grid view buttons
            If dgvArtists.RowCount = 0 Then
                btnArtistRemove.Enabled = False
                btnArtistMoveUp.Enabled = False
                btnArtistMoveDown.Enabled = False
            Else
                btnArtistRemove.Enabled = True
                If dgvArtists.CurrentRow.Index = dgvArtists.RowCount - 1 Then
                    btnArtistMoveDown.Enabled = False
                Else
                    btnArtistMoveDown.Enabled = True
                End If
                If dgvArtists.CurrentRow.Index = 0 Then
                    btnArtistMoveUp.Enabled = False
                Else
                    btnArtistMoveUp.Enabled = True
                End If
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Parameters are untyped so a raw recordset value, including DBNull, can be passed; a null or
    ''' blank role name falls back to the first item.
    ''' </summary>
    Private Sub SelectArtistRoleComboBoxItem(ByVal ComboBoxNumber, ByVal ArtistRoleName)
        Try
            Dim cmbArtistRole As New ComboBox
            ' The combo is found by its generated name, so ComboBoxNumber must be the grid row
            ' index.
            cmbArtistRole = pnlArtists.Controls.Item("cmbArtistRole" & ComboBoxNumber)

            If IsDBNull(ArtistRoleName) Then
                cmbArtistRole.SelectedIndex = 0
            Else
                If Len(Trim(ArtistRoleName)) > 0 Then
                    cmbArtistRole.SelectedItem = ArtistRoleName
                Else
                    cmbArtistRole.SelectedIndex = 0
                End If
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub dgvArtists_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvArtists.MouseClick
        Try
            ReselectDataGridRow(sender)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Entering any cell can change the current row, so the Up and Down buttons are checked again.
    ''' </summary>
    Private Sub dgvArtists_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvArtists.CellEnter
        Try
            EnableArtistGridButtons()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' KeyDown fires before the grid moves its selection, so the panel is scrolled in 17-pixel row
    ''' steps to keep the target row in view. Up puts the row above the selected one at the top
    ''' (e.g. from row 4 the value becomes 51); Down puts the selected row at the top.
    ''' </summary>
    Private Sub dgvArtists_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvArtists.KeyDown
        Try
            'Reposition the vertical scroll
            If dgvArtists.RowCount > 0 Then
                'Check the key stroke is the up arrow and the currently selectred row is not the first in the data grid
                If e.KeyCode = Keys.Up Then
                    If dgvArtists.SelectedRows.Count > 0 Then
                        If dgvArtists.SelectedRows(0).Index > 0 Then
                            pnlArtists.VerticalScroll.Value = 17 * (dgvArtists.SelectedRows(0).Index - 1)
                        End If
                    End If
                End If
                'Check the key stroke is the down arrow and the currently selectred row is not the last in the data grid
                If e.KeyCode = Keys.Down Then
                    If dgvArtists.SelectedRows.Count > 0 Then
                        If dgvArtists.SelectedRows(0).Index < dgvArtists.RowCount - 1 Then
                            pnlArtists.VerticalScroll.Value = 17 * dgvArtists.SelectedRows(0).Index
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid for a saved record from rsDiscographyArtist; a new record (ID 0) has no
    ''' artists to load.
    ''' </summary>
    Private Sub AddArtistsToDataGrid()
        Try
            If clsSelectedDiscography.ID = 0 Then Exit Sub

            rsDiscographyArtist.Filter = "FK_DiscographyID = " & clsSelectedDiscography.ID
            ' Sorting by Sequence gives the stored artist order, and all combos are created up
            ' front from RecordCount so each row's combo already exists when its role is set.
            rsDiscographyArtist.Sort = "Sequence"
            'Add a rolecombo to the discography album form for each relative discography artist
            AddArtistRoleComboBoxesToForm(intNumberOfArtistRoleCombos, rsDiscographyArtist.RecordCount)

            'Populate the datagrid combo box with discography artists
            Do While Not rsDiscographyArtist.EOF
                ' The artist name comes from rsArtist, looked up by the row's FK_ArtistID.
                rsArtist.Filter = "id =" & rsDiscographyArtist.Fields("FK_ArtistID").Value
                dgvArtists.Rows.Add(rsDiscographyArtist.Fields("FK_ArtistID").Value, _
                                        rsArtist.Fields("Name").Value)

                'Assign roles to disography artists
                If rsDiscographyArtist.Fields("FK_ArtistRoleID").Value > 0 Then
                    ' A role ID of 0 or less leaves the combo as PopulateArtistRoleComboBox set
                    ' it; otherwise the role name is looked up and selected in the combo whose
                    ' index is the row just added.
                    rsArtistRole.Filter = "ID = " & rsDiscographyArtist.Fields("FK_ArtistRoleID").Value
                    SelectArtistRoleComboBoxItem(dgvArtists.RowCount - 1, rsArtistRole.Fields("Name").Value)
                End If
                rsDiscographyArtist.MoveNext()
            Loop

            'Set focus to first row in the data grid
            If dgvArtists.RowCount > 0 Then
                dgvArtists.Rows(0).Selected = True
                dgvArtists.Rows(0).Cells(1).Selected = True
            End If

            ' All three filters are cleared so other code sees the full recordsets.
            rsArtistRole.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsDiscographyArtist.Filter = ADODB.FilterGroupEnum.adFilterNone

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds role combos until there are NumberOfArtists; it never removes any. The first argument
    ''' is a snapshot of the count, while the field itself goes up once per combo. Example: 2 combos
    ''' and 3 artists create cmbArtistRole2 at Top 34, the count becomes 3, the grid 52 high and the
    ''' scroll maximum 51.
    ''' </summary>
    Private Sub AddArtistRoleComboBoxesToForm(ByVal NumberArtistRoleComboBoxes As Integer, ByVal NumberOfArtists As Integer)
        Try
            Dim i As Int16 = 0

            'Exit sub if number of role comboboxes equals the number of artists
            If NumberArtistRoleComboBoxes = NumberOfArtists Then Exit Sub

            If NumberArtistRoleComboBoxes < NumberOfArtists Then
                Dim cmbArtistRole As ComboBox

                For i = NumberArtistRoleComboBoxes To NumberOfArtists - 1
                    cmbArtistRole = New ComboBox
                    'Format and set the values for the artist role combobox
                    FormatComboBox(cmbArtistRole)

                    cmbArtistRole.Name = "cmbArtistRole" & i
                    cmbArtistRole.Width = 100
                    cmbArtistRole.ItemHeight = 12
                    cmbArtistRole.Left = 0
                    ' TabStop is off, so tabbing skips the role combos.
                    cmbArtistRole.TabStop = False
                    ' Top follows the 17-pixel row height so combo i sits beside grid row i.
                    cmbArtistRole.Top = dgvArtists.Top + (i * 17)

                    'pass the name of the combo box to be populated to the procedure clled to populate the combox
                    PopulateArtistRoleComboBox(cmbArtistRole)
                    ' Role combos are owner drawn by the same handler as the form's lookup combos.
                    AddHandler cmbArtistRole.DrawItem, AddressOf cmb_DrawItem

                    pnlArtists.Controls.Add(cmbArtistRole)
                    cmbArtistRole.BringToFront()
                    intNumberOfArtistRoleCombos = intNumberOfArtistRoleCombos + 1
                Next i
            End If

            ' The grid height and scroll range are resized even when no combo was added.
            dgvArtists.Height = (17 * NumberOfArtists + 1)
            dgvArtists.BringToFront()
            pnlArtists.VerticalScroll.Maximum = 17 * NumberOfArtists

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the combo for one row and closes the gap: each later combo moves up 17 pixels and is
    ''' renamed one index lower, keeping the names contiguous from 0. Example: removing 1 of 3 drops
    ''' cmbArtistRole1, and cmbArtistRole2 becomes cmbArtistRole1 at Top 17.
    ''' </summary>
    Private Sub RemoveArtistRoleComboBox(ByVal ArtistRoleNumber As Integer)
        Try
            Dim i As Int16 = 0
            Dim cmbArtistRoleDelete As New ComboBox
            Dim cmbArtistRoleUpdate As New ComboBox

            'Delete the artist role combo box
            If ArtistRoleNumber = 0 Then
                cmbArtistRoleDelete = pnlArtists.Controls("cmbArtistRole" & 0)
                pnlArtists.Controls.Remove(cmbArtistRoleDelete)
                cmbArtistRoleDelete = Nothing
                ArtistRoleNumber = 0
            Else
                cmbArtistRoleDelete = pnlArtists.Controls("cmbArtistRole" & ArtistRoleNumber)
                pnlArtists.Controls.Remove(cmbArtistRoleDelete)
                cmbArtistRoleDelete = Nothing
            End If

            ' Ascending order means each new name has just been freed, by the removal or by the
            ' previous rename, so no two combos ever share a name.
            For i = ArtistRoleNumber + 1 To intNumberOfArtistRoleCombos - 1
                cmbArtistRoleUpdate = New ComboBox
                cmbArtistRoleUpdate = pnlArtists.Controls("cmbArtistRole" & i)

                cmbArtistRoleUpdate.Top = cmbArtistRoleUpdate.Top - 17
                cmbArtistRoleUpdate.Name = "cmbArtistRole" & i - 1
            Next i

            ' The count drops by one to match the row the caller removes.
            intNumberOfArtistRoleCombos = intNumberOfArtistRoleCombos - 1
            dgvArtists.Height = (17 * dgvArtists.RowCount + 1)
            dgvArtists.BringToFront()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Enter acts as Save only when saving is allowed, and the form then closes.
    ''' </summary>
    Private Sub txtName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtName.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                'Suppress the beep when control has the focus
                e.SuppressKeyPress = True
                If btnSave.Enabled Then
                    SaveDiscographyAlbum()
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        Try
            EnableSaveButtons()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saving needs at least one artist and a non-empty name; this is called after any change to
    ''' either.
    ''' </summary>
    Private Sub EnableSaveButtons()
        Try
            If dgvArtists.RowCount > 0 And Len(txtName.Text) > 0 Then
                btnSaveAdd.Enabled = True
                btnSave.Enabled = True
            Else
                btnSaveAdd.Enabled = False
                btnSave.Enabled = False
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub PopulateComboBoxes()
        Try
            PopulateFormatComboBox()
            PopulateGroupingComboBox()
            PopulateReleaseYearComboBox()
            PopulateRatingComboBox()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads all formats sorted by name, behind a blank first item meaning no format. The filter
    ''' is cleared first so an earlier filter cannot hide rows. The blank item is left selected, so
    ''' callers must reselect a value.
    ''' </summary>
    Private Sub PopulateFormatComboBox()
        Try
            rsFormat.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsFormat.Sort = "Name"
            ' The flag is raised only around Clear, so cmb_DrawItem skips drawing while the list
            ' empties.
            blnComboClear = True
            cmbFormat.Items.Clear()
            blnComboClear = False
            cmbFormat.Items.Add("")
            Do While Not rsFormat.EOF
                cmbFormat.Items.Add(rsFormat.Fields("Name").Value)
                rsFormat.MoveNext()
            Loop
            cmbFormat.SelectedIndex = 0

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the format list, for groupings.
    ''' </summary>
    Private Sub PopulateGroupingComboBox()
        Try
            rsDiscographyGroup.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsDiscographyGroup.Sort = "Name"
            blnComboClear = True
            cmbGrouping.Items.Clear()
            blnComboClear = False
            cmbGrouping.Items.Add("")
            Do While Not rsDiscographyGroup.EOF
                cmbGrouping.Items.Add(rsDiscographyGroup.Fields("Name").Value)
                rsDiscographyGroup.MoveNext()
            Loop
            cmbGrouping.SelectedIndex = 0

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a blank entry, then years as strings from the current year down to 1900, newest first,
    ''' so stored text years match the items directly. Called once from Load; existing items are not
    ''' cleared.
    ''' </summary>
    Private Sub PopulateReleaseYearComboBox()
        Try
            Dim intcounter As Int16 = 0
            Dim strYear As String

            'Add year to combo box
            cmbReleaseYear.Items.Add("")
            For intcounter = Year(Date.Today) To 1900 Step -1
                strYear = CStr(intcounter)
                cmbReleaseYear.Items.Add(strYear)
            Next intcounter

            cmbReleaseYear.SelectedIndex = 0

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the rating list from the image list keys in their stored order: key "-1" becomes the
    ''' blank not-rated item, and any other key is divided by 10, e.g. "45" gives 4.5. Other code
    ''' uses index 0 as not rated, which holds when "-1" is the first key.
    ''' </summary>
    Private Sub PopulateRatingComboBox()
        Try
            Dim intcounter As Int16 = 0

            'Add rating to combo box
            cmbRating.Items.Clear()
            For intcounter = 0 To frmMain.imgDefaultRatingImages.Images.Count - 1
                If frmMain.imgDefaultRatingImages.Images.Keys(intcounter) = "-1" Then
                    cmbRating.Items.Add("")
                Else
                    cmbRating.Items.Add(frmMain.imgDefaultRatingImages.Images.Keys(intcounter) / 10)
                End If
            Next intcounter

            cmbRating.SelectedIndex = 0

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shared owner-draw handler for the four lookup combos and, through AddHandler, for every role
    ''' combo; drawing is skipped while blnComboClear is set.
    ''' </summary>
    Private Sub cmb_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbFormat.DrawItem, _
                                                                                                                cmbGrouping.DrawItem, _
                                                                                                                cmbReleaseYear.DrawItem, _
                                                                                                                cmbRating.DrawItem

        Try
            If Not blnComboClear Then DrawComboBoxItems(sender, e)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Remembers the current format text, lets AddLookupData add formats, and reloads the list,
    ''' which resets it to blank. If AddLookupData left a new ID in intSelectedItemID, that format's
    ''' name replaces the remembered text and the ID is cleared; the chosen text is then reselected
    ''' by exact match.
    ''' </summary>
    Private Sub btnAddFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFormat.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim strSelectedFormat As String = ""
            Dim intcounter As Int16 = 0

            strSelectedFormat = cmbFormat.Items.Item(cmbFormat.SelectedIndex).ToString
            AddLookupData("Format")

            'Populate the combo box
            PopulateFormatComboBox()

            'If new format added then reselect the new format
            If intSelectedItemID > 0 Then
                rsFormat.Filter = "ID = " & intSelectedItemID
                strSelectedFormat = rsFormat.Fields("Name").Value
                rsFormat.Filter = ADODB.FilterGroupEnum.adFilterNone

                'Reset the new format id variable
                intSelectedItemID = 0
            End If

            For intcounter = 0 To cmbFormat.Items.Count - 1
                If cmbFormat.Items(intcounter).ToString = strSelectedFormat Then
                    cmbFormat.SelectedItem = cmbFormat.Items(intcounter)
                    Exit For
                End If
            Next intcounter

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as btnAddFormat_Click, for groupings.
    ''' </summary>
    Private Sub btnAddGrouping_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddGrouping.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim strSelectedGrouping As String = ""
            Dim intcounter As Int16 = 0

            strSelectedGrouping = cmbGrouping.Items.Item(cmbGrouping.SelectedIndex).ToString
            AddLookupData("Discography_Group")

            'Populate the combo box
            PopulateGroupingComboBox()

            'If new grouping added then reselect the new grouping
            If intSelectedItemID > 0 Then
                rsDiscographyGroup.Filter = "ID = " & intSelectedItemID
                strSelectedGrouping = rsDiscographyGroup.Fields("Name").Value
                rsDiscographyGroup.Filter = ADODB.FilterGroupEnum.adFilterNone

                'Reset the new grouping id variable
                intSelectedItemID = 0
            End If

            For intcounter = 0 To cmbGrouping.Items.Count - 1
                If cmbGrouping.Items(intcounter).ToString = strSelectedGrouping Then
                    cmbGrouping.SelectedItem = cmbGrouping.Items(intcounter)
                    Exit For
                End If
            Next intcounter

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the click's X position on the rating image to a half-star step. Thresholds are tested
    ''' from the right, so the first one X exceeds wins; e.g. X = 50 exceeds 45 but not 52 and
    ''' selects 3.0, while X of 13 or less gives 0. Setting cmbRating then updates the image and
    ''' stored rating through its change handler.
    ''' </summary>
    Private Sub pctRating_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pctRating.Click
        Try
            ' The Click event arguments are cast to MouseEventArgs to read X.
            Dim scMouse As System.Windows.Forms.MouseEventArgs = e
            If scMouse.X > 71 Then
                cmbRating.SelectedItem = 5.0
                Exit Sub
            End If
            If scMouse.X > 65 Then
                cmbRating.SelectedItem = 4.5
                Exit Sub
            End If
            If scMouse.X > 59 Then
                cmbRating.SelectedItem = 4.0
                Exit Sub
            End If
            If scMouse.X > 52 Then
                cmbRating.SelectedItem = 3.5
                Exit Sub
            End If
            If scMouse.X > 45 Then
                cmbRating.SelectedItem = 3.0
                Exit Sub
            End If
            If scMouse.X > 39 Then
                cmbRating.SelectedItem = 2.5
                Exit Sub
            End If
            If scMouse.X > 32 Then
                cmbRating.SelectedItem = 2.0
                Exit Sub
            End If
            If scMouse.X > 26 Then
                cmbRating.SelectedItem = 1.5
                Exit Sub
            End If
            If scMouse.X > 19 Then
                cmbRating.SelectedItem = 1.0
                Exit Sub
            End If
            If scMouse.X > 13 Then
                cmbRating.SelectedItem = 0.5
                Exit Sub
            End If

            cmbRating.SelectedItem = 0.0
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the image, tooltip and stored rating in step with the combo. The blank item means not
    ''' rated (-1); otherwise the value times 10 is both the stored rating and the image key, e.g.
    ''' 3.5 gives 35.
    ''' </summary>
    Private Sub cmbRating_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRating.SelectedIndexChanged
        Try
            If Len(cmbRating.SelectedItem) > 0 Then
                pctRating.Image = frmMain.imgDefaultRatingImages.Images((cmbRating.SelectedItem * 10).ToString)
                clsSelectedDiscography.Rating = CInt((cmbRating.SelectedItem * 10))
                ttp.SetToolTip(pctRating, clsSelectedDiscography.Rating / 10 & " star")
            Else
                pctRating.Image = frmMain.imgDefaultRatingImages.Images("-1")
                ttp.SetToolTip(pctRating, "Not Rated")
                clsSelectedDiscography.Rating = -1
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub cmsRichTextBox_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsRichTextBox.ItemClicked
        Try
            Dim oObjectType As Object = e.ClickedItem
            ' Only menu items lead to an edit action; clicks on other strip item types are
            ' ignored.
            Select Case oObjectType.GetType.Name
                Case "ToolStripMenuItem"
                    'Do nothing
                Case Else
                    Exit Sub
            End Select

            Me.Cursor = Cursors.WaitCursor
            EditContextMenuItemCliked(cmsRichTextBox, e.ClickedItem.Name, rtbNotes)
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' On right-click, the edit menu items are enabled or disabled for the selection's font before
    ''' the menu is shown at the mouse's screen position.
    ''' </summary>
    Private Sub rtbNotes_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rtbNotes.MouseUp
        Try
            'Check if the mouse event was the right mouse button and display the shortcut menu
            If e.Button = MouseButtons.Right Then
                'Enable/disable menu items
                PopulateEditContextMenu(cmsRichTextBox, rtbNotes.SelectionFont)

                'Draw the shortcut menu
                cmsRichTextBox.Show(MousePosition.X, MousePosition.Y)
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub rtbNotes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rtbNotes.KeyDown
        Try
            KeyDownEdit(sender, e)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub rtbNotes_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles rtbNotes.LinkClicked
        Try
            ' The clicked link text is passed to the external xdg-open command.
            Process.Start("xdg-open", e.LinkText)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The button caption holds the toggle state: PopulateAssociatedAlbumDetails sets it to
    ''' Disassociate and ClearAssociatedAlbumDetails to Associate, so a click either picks an album
    ''' or removes the link.
    ''' </summary>
    Private Sub btnAssociateAlbum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAssociateAlbum.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            If btnAssociateAlbum.Text = "&Associate Album" Then
                ' The album picker is pre-filtered by the discography name when one is entered,
                ' otherwise by the first grid artist's name; an artist ID not found in rsArtist
                ' gives an empty artist filter.
                If Len(Trim(txtName.Text)) > 0 Then
                    'Use the discography album name to search for an associated album
                    strSelectAlbumInitialFilter = Trim(txtName.Text)

                Else
                    'Use the lead artist and the albums associated with the artist to find an album to associate with the discography

                    'Lookup the lead artist name
                    rsArtist.Filter = "id =" & dgvArtists.Rows(0).Cells("ID").Value
                    If rsArtist.RecordCount > 0 Then
                        strSelectAlbumInitialArtistFilter = rsArtist.Fields("Name").Value
                    Else
                        strSelectAlbumInitialArtistFilter = ""
                    End If

                    rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
                End If

                'Open the select album form and auto set the album mode
                frmSelectAlbum.blnSelectAlbumOkButton = True
                OpenForm(frmSelectAlbum)

                frmSelectAlbum.blnSelectAlbumOkButton = True
                ' Only a chosen album (ID greater than 0) is copied in; both initial filters are
                ' then cleared so they do not affect later openings of the picker.
                If clsSelectedAlbum.ID > 0 Then PopulateAssociatedAlbumDetails(clsSelectedAlbum.ID)

                'Reset the select album initial filter variables
                strSelectAlbumInitialFilter = ""
                strSelectAlbumInitialArtistFilter = ""

            Else
                'Disassociate the associated album from the discography album
                ClearAssociatedAlbumDetails()
            End If

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the album into clsSelectedAlbum and shows its name, artist, year and media type. It
    ''' then records its ID in FK_AlbumID and resets clsSelectedAlbum, which only carries the album
    ''' between calls.
    ''' </summary>
    Private Sub PopulateAssociatedAlbumDetails(ByVal AlbumID As Integer)
        Try
            PopulateAlbumClass(clsSelectedAlbum, AlbumID)
            txtAssociatedAlbumName.Text = clsSelectedAlbum.Name
            txtAssociatedAlbumArtist.Text = FormatAlbumArtist(clsSelectedAlbum.ID, "Name")
            txtAssociatedAlbumReleaseYear.Text = clsSelectedAlbum.ReleaseYear

            'Lookup the album media details
            rsMedia.Filter = "Id = " & clsSelectedAlbum.FK_MediaID
            ' The media type name is reached in two steps: from the album's media row, then to
            ' that row's media type.
            rsMediaType.Filter = "Id = " & rsMedia.Fields("FK_MediaTypeID").Value
            txtAssociatedAlbumMedia.Text = rsMediaType.Fields("Name").Value
            rsMedia.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsMediaType.Filter = ADODB.FilterGroupEnum.adFilterNone

            ' Outside Load, empty name and year fields take the album's values, and the live and
            ' compilation boxes are always set from the album.
            If blnInitialLoad = False Then
                If Len(Trim(txtName.Text)) = 0 Then txtName.Text = clsSelectedAlbum.Name
                If Len(Trim(cmbReleaseYear.SelectedItem.ToString)) = 0 Then
                    If Len(clsSelectedAlbum.ReleaseYear) > 0 Then
                        cmbReleaseYear.SelectedItem = clsSelectedAlbum.ReleaseYear
                    Else
                        cmbReleaseYear.SelectedIndex = 0
                    End If
                End If

                chkLive.Checked = clsSelectedAlbum.Live
                chkCompilation.Checked = clsSelectedAlbum.Compilation
            End If

            ' The album's rating is used only while the discography is still unrated (-1).
            If clsSelectedDiscography.Rating = -1 Then
                If clsSelectedAlbum.Rating = "-1" Then
                    cmbRating.SelectedIndex = 0
                Else
                    cmbRating.SelectedItem = clsSelectedAlbum.Rating / 10
                End If
            End If

            btnAssociateAlbum.Text = "&Disassociate Album"
            ' The caption switches before FK_AlbumID is set, so the next click on the button
            ' disassociates the album.
            clsSelectedDiscography.FK_AlbumID = clsSelectedAlbum.ID

            'Reset the album class
            ResetAlbumClass(clsSelectedAlbum)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the link by clearing the shown album fields, setting FK_AlbumID to 0 and restoring
    ''' the Associate caption.
    ''' </summary>
    Private Sub ClearAssociatedAlbumDetails()
        Try
            txtAssociatedAlbumName.Text = ""
            txtAssociatedAlbumArtist.Text = ""
            txtAssociatedAlbumMedia.Text = ""
            txtAssociatedAlbumReleaseYear.Text = ""
            clsSelectedDiscography.FK_AlbumID = 0
            btnAssociateAlbum.Text = "&Associate Album"

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handles both save buttons and tells them apart by the sender's name; each first saves the
    ''' current record.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnSaveAdd.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            SaveDiscographyAlbum()

            Select Case sender.name
                Case "btnSave"
                    'Save the discography and close the form
                    Me.Close()
                ' Save and Add keeps the artists and their role combos, resets the shared
                ' discography and clears every other field for the next album in Add mode.
                Case "btnSaveAdd"
                    'Save the discography and add another
                    strMaintainDiscographyAlbumMode = "Add"
                    ResetDiscographyClass(clsSelectedDiscography)
                    txtName.Text = ""
                    cmbReleaseYear.SelectedIndex = 0
                    cmbFormat.SelectedIndex = 0
                    cmbGrouping.SelectedIndex = 0
                    ' Selecting index 0 raises cmbRating_SelectedIndexChanged when the index
                    ' changes, which sets the stored discography rating back to -1.
                    cmbRating.SelectedIndex = 0
                    rtbNotes.Rtf = ""
                    chkCompilation.Checked = False
                    chkLive.Checked = False
                    pctRating.Image = frmMain.imgDefaultRatingImages.Images("-1")
                    ttp.SetToolTip(pctRating, "Not rated")
                    clsSelectedAlbum.Rating = -1

                    ClearAssociatedAlbumDetails()

                    'Set focus to name field
                    txtName.Focus()
                    txtName.SelectionStart = Len(txtName.Text)

            End Select
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Closing triggers FormClosed, which clears the mode and the shared discography whether or not
    ''' anything was saved.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Me.Close()
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the controls into clsSelectedDiscography and turns combo texts back into foreign
    ''' keys. It then gathers one role ID per combo and passes everything, with the grid, to
    ''' MaintainDiscographyRecord.
    ''' </summary>
    Private Sub SaveDiscographyAlbum()
        Try
            ' One slot per role combo, and so per artist row; index i matches cmbArtistRole i.
            Dim intArtistRole(0 To (intNumberOfArtistRoleCombos - 1)) As Integer

            Me.Cursor = Cursors.WaitCursor

            'Update the discography class with all the controls data
            clsSelectedDiscography.Name = Trim(txtName.Text)

            ' The year is stored as the selected text; the blank item stores an empty string.
            clsSelectedDiscography.ReleaseYear = cmbReleaseYear.SelectedItem.ToString
            clsSelectedDiscography.Live = chkLive.Checked
            clsSelectedDiscography.Compilation = chkCompilation.Checked

            ' Notes keep their RTF formatting, but only when the plain text is not blank; notes of
            ' only whitespace are saved empty.
            If Len(Trim(rtbNotes.Text)) > 0 Then
                clsSelectedDiscography.Notes = Trim(rtbNotes.Rtf)
            Else
                clsSelectedDiscography.Notes = ""
            End If

            ' The format name goes through FormatApostrophe before it is quoted in the filter
            ' string; exactly one match gives its ID, while the blank item or any other count
            ' stores 0.
            rsFormat.Filter = "Name = '" & (FormatApostrophe(cmbFormat.SelectedItem.ToString)) & "'"
            If rsFormat.RecordCount = 1 Then
                clsSelectedDiscography.FK_FormatID = rsFormat.Fields("ID").Value
            Else
                clsSelectedDiscography.FK_FormatID = 0
            End If
            rsFormat.Filter = ADODB.FilterGroupEnum.adFilterNone

            ' Same name-to-ID lookup for the grouping.
            rsDiscographyGroup.Filter = "Name = '" & (FormatApostrophe(cmbGrouping.SelectedItem.ToString)) & "'"
            If rsDiscographyGroup.RecordCount = 1 Then
                clsSelectedDiscography.FK_DiscographyGroupID = rsDiscographyGroup.Fields("ID").Value
            Else
                clsSelectedDiscography.FK_DiscographyGroupID = 0
            End If
            rsDiscographyGroup.Filter = ADODB.FilterGroupEnum.adFilterNone

            ' Fills intArtistRole from the role combos in the panel.
            PopulateintArtistRole(pnlArtists, intArtistRole, intNumberOfArtistRoleCombos)

            'Add the discography record to the database and add subsequent artist records
            MaintainDiscographyRecord(clsSelectedDiscography, False, intArtistRole, dgvArtists)

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
End Class
