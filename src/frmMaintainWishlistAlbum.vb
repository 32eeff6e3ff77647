Public Class frmMaintainWishlistAlbum
    Public blnSelectArtist As Boolean = True
    ''' <summary>
    ''' Number of role combos currently in pnlArtists. Their names run from cmbArtistRole0 to
    ''' count-1.
    ''' </summary>
    Dim intNumberOfArtistRoleCombos As Short = 0
    ''' <summary>
    ''' True only while the format list is being cleared.
    ''' </summary>
    Dim blnComboClear As Boolean = False
    ''' <summary>
    ''' True only while Load is running.
    ''' </summary>
    Dim blnInitialLoad As Boolean = False
    ''' <summary>
    ''' Runs however the form is closed, so the shared wishlist object is always cleared before the
    ''' next use.
    ''' </summary>
    Private Sub frmMaintainWishlistAlbum_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            'Remove any current maintain mode
            strMaintainWishlistAlbumMode = ""
            'Reset any data in the Wishlist object.
            ResetWishlistClass(clsSelectedWishlist)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the form while it is hidden. The combo lists must be filled before either branch
    ''' below runs, because both the maintain fields and the role combos select items by value.
    ''' </summary>
    Private Sub frmMaintainWishlistAlbum_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            'Don't display the form while controls are being set up.
            Me.Visible = False

            'Set the cursor to be the waiting cursor symbol
            Me.Cursor = Cursors.WaitCursor

            'Set initial load to be true
            blnInitialLoad = True

            'Set the form logo
            Me.Icon = frmMain.Icon

            'Set the form title
            Me.Text = strMaintainWishlistAlbumMode & " Wishlist Album"

            'Size the form
            SizeAndPositionControls()

            'Format the form
            FormatControls()

            'Popuplate the controls
            PopulateComboBoxes()

            'If an add, don't populate the controls, if maintain, get the record and add it to the controls
            Select Case strMaintainWishlistAlbumMode
                Case "Add"
                    ' When false, the caller has already set clsSelectedArtist, so that artist is
                    ' added directly without opening the selection screen.
                    If blnSelectArtist Then
                        'Run the frmSelectArtist
                        AddArtist()
                    Else
                        'The artist has just been added via the maintain artist screen, so add that artist to the list on screen.
                        rsArtist.Filter = "Id = " & clsSelectedArtist.ID
                        ' Reads Name from the first record that matches the filter, so the ID must
                        ' exist in rsArtist.
                        dgvArtists.Rows.Add(clsSelectedArtist.ID, rsArtist.Fields("Name").Value)
                        ' rsArtist is shared, so its filter must always be cleared after each
                        ' lookup.
                        rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
                        'Add any artist role combo boxes to the screen
                        AddArtistRoleComboBoxesToForm(intNumberOfArtistRoleCombos, dgvArtists.RowCount)
                        'Select the first artist
                        dgvArtists.Rows(0).Selected = True
                        'Select the artist's name
                        dgvArtists.Rows(0).Cells(1).Selected = True
                    End If
                Case "Maintain"
                    'Populate the wishlist album maintenance fields with current values.
                    PopulateFieldsMaintainMode()

            End Select

            'Enable the save buttons if data in the record.
            EnableSaveButtons()

            'Set each controls tooltip text
            SetTooltipText()

            'Center the screen to the parent.
            Me.CenterToParent()

            'Set controls back to normal
            Me.Visible = True
            Me.Cursor = Cursors.Default


            'Set initial load to be false
            blnInitialLoad = False

            'Set the focus
            If dgvArtists.RowCount > 0 Then
                ' Focus is set only after Visible is True, because a hidden control cannot take
                ' focus. With no artist in the grid, the free-text artist name gets focus instead.
                txtAlbumName.Focus()
                ' Puts the caret at the end of any existing text.
                txtAlbumName.SelectionStart = Len(txtAlbumName.Text)
            Else
                txtArtistName.Focus()
                txtArtistName.SelectionStart = Len(txtArtistName.Text)
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Lays out every control in code, overriding the designer positions. The form height is
    ''' derived at the end from the button row.
    ''' </summary>
    Private Sub SizeAndPositionControls()
        Dim intAssignableWidth As Short, VScrollBar As VScrollBar
        Try
            'Set the width of controllable datagrids to zero
            intAssignableWidth = 0

            'Set the form size
            Me.ClientSize = New Size((1024) - 2 * BorderSize, (736) - 2 * BorderSize - SystemInformation.CaptionHeight)
            Me.Left = frmMain.Left
            Me.Top = frmMain.Top

            'Set up the group boxes
            fraMaintainWishlistAlbum.Width = Me.ClientSize.Width - 14
            fraMaintainWishlistAlbum.Left = 7
            fraMaintainWishlistAlbum.Top = 3
            fraMaintainWishlistAlbum.Height = Me.ClientSize.Height - 14 - 3 - 24

            'Set up the artist list
            intAssignableWidth = CalculateWidthOfDataGrid("dgvArtistsHeading")
            VScrollBar = New VScrollBar
            ' The frame holds the grid, a 24 pixel button column, a 21 pixel gap and a scroll bar.
            ' The new VScrollBar is used only to read the system scroll bar width. For example, a
            ' grid of 200 with a 17 pixel bar gives 262.
            fraArtists.Width = (intAssignableWidth + 24) + 21 + VScrollBar.Width
            fraArtists.Height = 134
            fraArtists.Top = 15
            fraArtists.Left = 7
            dgvArtistsHeading.Top = 20
            dgvArtistsHeading.Height = 22
            dgvArtistsHeading.Width = intAssignableWidth
            dgvArtistsHeading.Left = 7
            pnlArtists.Width = intAssignableWidth + VScrollBar.Width
            pnlArtists.Height = 86
            pnlArtists.Left = 7
            ' The panel overlaps the heading by one pixel. A heading Top of 20 and Height of 22
            ' gives a panel Top of 41.
            pnlArtists.Top = dgvArtistsHeading.Top + dgvArtistsHeading.Height - 1
            ' One scroll step equals one 17 pixel row, the same spacing used for the role combos.
            pnlArtists.VerticalScroll.SmallChange = 17
            pnlArtists.VerticalScroll.LargeChange = 17

            'Size the datagrid
            intAssignableWidth = CalculateWidthOfDataGrid("dgvArtists")
            dgvArtists.Top = 0
            dgvArtists.Width = intAssignableWidth
            ' Leaves room for the 100 pixel role combos at Left 0 in the same panel, which overlap
            ' the grid by one pixel.
            dgvArtists.Left = 99
            dgvArtists.Height = (17 * dgvArtists.RowCount) + 1

            'Order of articles is: There are: 24 pixels between the 4 place holder boxes
            btnArtistAdd.Width = 24
            btnArtistAdd.Height = 24
            ' The 117 is four 24 pixel buttons plus three 7 pixel gaps, centred in the frame
            ' height. For example, (134 - 117) / 2 + 3 = 11.5, which rounds to 12 on assignment.
            btnArtistAdd.Top = ((fraArtists.Height - 117) / 2) + 3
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


            lblArtistName.Top = fraArtists.Top + fraArtists.Height + 7
            lblArtistName.Left = 7
            lblArtistName.Width = 82
            lblArtistName.Height = 21
            lblArtistName.TextAlign = ContentAlignment.MiddleRight
            txtArtistName.Top = lblArtistName.Top
            txtArtistName.Width = 184
            txtArtistName.Height = 21
            txtArtistName.Left = lblArtistName.Left + lblArtistName.Width + 7
            txtArtistName.MaxLength = 100

            lblAlbumName.Top = lblArtistName.Top + lblArtistName.Height + 7
            lblAlbumName.Left = 7
            lblAlbumName.Width = 82
            lblAlbumName.Height = 21
            lblAlbumName.TextAlign = ContentAlignment.MiddleRight
            txtAlbumName.Top = lblAlbumName.Top
            txtAlbumName.Width = 184
            txtAlbumName.Height = 21
            txtAlbumName.Left = lblAlbumName.Left + lblAlbumName.Width + 7
            txtAlbumName.MaxLength = 100

            'Set the label, combo box and the add format button details.
            lblFormat.Top = txtAlbumName.Top + txtAlbumName.Height + 7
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
            ' Centres the button vertically on the combo.
            btnAddFormat.Top = cmbFormat.Top - ((btnAddFormat.Height - cmbFormat.Height) / 2)
            btnAddFormat.Left = cmbFormat.Left + cmbFormat.Width + 7

            'Set the label and the combo box
            lblReleaseYear.Top = cmbFormat.Top + cmbFormat.Height + 7
            lblReleaseYear.Left = 7
            lblReleaseYear.Width = 82
            lblReleaseYear.Height = 21
            lblReleaseYear.TextAlign = ContentAlignment.MiddleRight
            cmbReleaseYear.Top = lblReleaseYear.Top
            cmbReleaseYear.Width = 92
            cmbReleaseYear.ItemHeight = 14
            cmbReleaseYear.Left = lblReleaseYear.Left + lblReleaseYear.Width + 7

            'Set the checkbox control's widths and lengths
            fraCheckboxes.Left = txtAlbumName.Left
            fraCheckboxes.Top = lblReleaseYear.Top + lblReleaseYear.Height + 3
            chkLive.Top = 15
            chkLive.Left = 7
            chkLive.Width = 90
            chkCompilation.Top = chkLive.Top
            chkCompilation.Left = chkLive.Left + chkLive.Width + 7
            chkCompilation.Width = 90
            fraCheckboxes.Height = chkCompilation.Top + chkCompilation.Height + 7
            fraCheckboxes.Width = chkCompilation.Left + chkCompilation.Width + 7


            'Set the notes group box and its control

            fraNotes.Height = fraCheckboxes.Top + fraCheckboxes.Height - fraArtists.Top
            ' The notes frame fills the width left after the artists frame, with 7 pixels on each
            ' side.
            fraNotes.Width = fraMaintainWishlistAlbum.Width - fraArtists.Left - fraArtists.Width - 14
            fraNotes.Top = 15
            fraNotes.Left = fraArtists.Left + fraArtists.Width + 7
            rtbNotes.Width = fraNotes.Width - 14
            ' Leaves 20 pixels at the top for the frame caption and 7 at the bottom.
            rtbNotes.Height = fraNotes.Height - 20 - 7
            rtbNotes.Left = 7
            rtbNotes.Top = 20

            'Get the length of the form
            fraMaintainWishlistAlbum.Height = fraCheckboxes.Top + fraCheckboxes.Height + 7

            'Size the buttons
            btnSave.Width = 57
            btnSaveAdd.Width = 57
            btnCancel.Width = 57
            btnCancel.Height = 24
            btnSave.Height = 24
            btnSaveAdd.Height = 24
            If strMaintainWishlistAlbumMode = "Add" Then
                ' The three 57 pixel buttons plus two 20 pixel gaps make 211, so this centres the
                ' group on the outer width. In maintain mode, two buttons and one gap make 134.
                btnSave.Left = (Me.Width - 211) / 2
                btnSaveAdd.Left = btnSave.Left + btnSave.Width + 20
                btnCancel.Left = btnSaveAdd.Left + btnSaveAdd.Width + 20
            Else
                btnSaveAdd.Visible = False
                btnSave.Left = (Me.Width - 134) / 2
                btnCancel.Left = btnSave.Left + btnSave.Width + 20
            End If
            btnSave.Top = fraMaintainWishlistAlbum.Top + fraMaintainWishlistAlbum.Height + 7
            btnSaveAdd.Top = btnSave.Top
            btnCancel.Top = btnSave.Top

            'Set the height of the form
            Me.Height = btnSave.Top + btnSave.Height + 7 + BorderSize + SystemInformation.CaptionHeight
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub FormatControls()
        Try
            'Format all controls on the form
            FormatForm(Me)

            'Format the context menu strip for the notes textbox
            FormatContextMenuStrip(cmsRichTextBox)

            'Format the datagrid
            GenericFormatDatagrid(dgvArtists, dgvArtists.Name, Nothing, False, False, False, False, False, False, True)
            ' Column headers are shown only on the separate heading grid, so grid row n starts at
            ' 17 * n and lines up with its role combo.
            dgvArtists.ColumnHeadersVisible = False
            GenericFormatDatagrid(dgvArtistsHeading, dgvArtistsHeading.Name, Nothing, False, False, False, False, False, False, True)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub SetTooltipText()
        Try
            'Fill the tooltip collection with the tooltips for the artist controls
            ttp.SetToolTip(btnArtistAdd, "Add artist")
            ttp.SetToolTip(btnArtistMoveUp, "Move artist up")
            ttp.SetToolTip(btnArtistMoveDown, "Move artist down")
            ttp.SetToolTip(btnArtistRemove, "Remove artist from the discography album")

            'Fill the tooltip collection with the tooltips for the wishlist controls
            ttp.SetToolTip(txtAlbumName, "Album name")
            ttp.SetToolTip(txtArtistName, "Artist name")
            ttp.SetToolTip(cmbFormat, "Format")
            ttp.SetToolTip(btnAddFormat, "Add a format")
            ttp.SetToolTip(cmbReleaseYear, "Release year")
            ttp.SetToolTip(chkLive, "Live")
            ttp.SetToolTip(chkCompilation, "Compilation")
            ttp.SetToolTip(rtbNotes, "Notes")

            'Fill the tooltip collection with the tooltips for the save buttons
            ttp.SetToolTip(btnSaveAdd, "Save discography album and add another")
            ttp.SetToolTip(btnSave, "Save discography album")
            ttp.SetToolTip(btnCancel, "Cancel")
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' The grid is filled from clsSelectedWishlist.ID before PopulateWishlistClass loads the rest
    ''' of the record into the same object.
    ''' </summary>
    Private Sub PopulateFieldsMaintainMode()
        Dim intPosition As Short
        Try
            'Set the viariables
            intPosition = 0
            'Populate the datagrid with the artists.
            AddArtistsToDataGrid()
            'Populate the wishlist class object so that the data can be accessed
            PopulateWishlistClass(clsSelectedWishlist, clsSelectedWishlist.ID)
            'Populate the album name
            txtAlbumName.Text = clsSelectedWishlist.AlbumName
            'Populate the artist name
            txtArtistName.Text = clsSelectedWishlist.ArtistName
            'Set the foreign key which equals the primary key so sort the format
            rsFormat.Filter = "Id = " & clsSelectedWishlist.FK_FormatID
            ' A format ID with no matching record, such as 0, selects the blank first entry.
            If rsFormat.RecordCount > 0 Then
                cmbFormat.SelectedItem = rsFormat.Fields("Name").Value
            Else
                cmbFormat.SelectedIndex = 0
            End If
            rsFormat.Filter = ADODB.FilterGroupEnum.adFilterNone
            'Get the release year
            If Len(clsSelectedWishlist.ReleaseYear) > 0 Then
                ' SelectedItem matches by value, so the stored year must equal one of the year
                ' strings in the list.
                cmbReleaseYear.SelectedItem = clsSelectedWishlist.ReleaseYear
            Else
                cmbReleaseYear.SelectedIndex = 0
            End If
            'Set the check boxes
            chkLive.Checked = clsSelectedWishlist.Live
            chkCompilation.Checked = clsSelectedWishlist.Compilation
            'Set the notes
            Try
                ' Notes are stored as RTF. If the stored value is not valid RTF the setter throws,
                ' and the value is loaded as plain text in the normal font instead.
                rtbNotes.Rtf = clsSelectedWishlist.Notes
            Catch ex As Exception
                rtbNotes.Rtf = ""
                rtbNotes.Font = fntNormalSize
                rtbNotes.Text = clsSelectedWishlist.Notes
            End Try
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub btnArtistAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnArtistAdd.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            AddArtist()
            txtAlbumName.Focus()
            txtAlbumName.SelectionStart = Len(txtAlbumName.Text)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the artist selection screen, then resyncs the grid with rsArtist and adds the chosen
    ''' artist unless it is already listed.
    ''' </summary>
    Private Sub AddArtist()
        Dim dgRowArtist As New DataGridViewRow
        Try
            'Open the form to select the artist
            blnSelectArtistOkButton = True
            ' The OK-button flag is true only for the duration of this call.
            OpenForm(frmSelectArtist)
            blnSelectArtistOkButton = False
            'Select the artist selected in the select artist screen and add it to the screen
            'Remove any artists no longer in the database
            For intRow As Integer = dgvArtists.RowCount - 1 To 0 Step -1
                dgRowArtist = dgvArtists.Rows(intRow)
                ' Rows whose artist ID no longer has a record in rsArtist are removed along with
                ' their role combo. Rows that still match get the current name.
                rsArtist.Filter = "ID = " & dgRowArtist.Cells("Id").Value
                If rsArtist.RecordCount > 0 Then
                    dgRowArtist.Cells("Name").Value = rsArtist.Fields("Name").Value
                Else
                    RemoveArtistRoleComboBox(dgRowArtist.Index)
                    dgvArtists.Rows.RemoveAt(dgRowArtist.Index)
                End If
                rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
            Next
            'Add the artist
            If clsSelectedArtist.ID > 0 Then
                'If the artist has not been added already, then add it
                For Each dgRowArtist In dgvArtists.Rows
                    ' An artist that is already in the grid is not added again. The exit also
                    ' skips the button refresh at the end of this routine.
                    If dgRowArtist.Cells("ID").Value = clsSelectedArtist.ID Then
                        'Set the focus back to the album name
                        txtAlbumName.Focus()
                        txtAlbumName.SelectionStart = Len(txtAlbumName.Text)
                        Exit Sub
                    End If
                Next

                rsArtist.Filter = "Id = " & clsSelectedArtist.ID
                dgvArtists.Rows.Add(clsSelectedArtist.ID, rsArtist.Fields("Name").Value)
                rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
                'Add any artist role combo boxes to the screen
                AddArtistRoleComboBoxesToForm(intNumberOfArtistRoleCombos, dgvArtists.RowCount)
                'If there is only one artist, select that artist, otherwise select the last artist.
                If dgvArtists.RowCount > 0 Then
                    ' The newly added artist is always the last row, so that row is the one
                    ' selected.
                    dgvArtists.Rows(dgvArtists.RowCount - 1).Selected = True
                    'Select the artist's name
                    dgvArtists.Rows(dgvArtists.RowCount - 1).Cells(1).Selected = True
                End If
                'Reset the artist object so that the final saved artist is the first on the list
                ResetArtistClass(clsSelectedArtist)
                If intNumberOfArtistRoleCombos > 1 Then
                    'Set the focus to the new artist role combo box
                    Dim cmbArtistRole As New ComboBox
                    ' The combo named with count - 1 is the one just created for the new row.
                    ' Focus moves to it only when there is more than one combo.
                    cmbArtistRole = pnlArtists.Controls("cmbArtistRole" & intNumberOfArtistRoleCombos - 1)
                    cmbArtistRole.Focus()
                End If
            End If
            'Enable the navigation buttons
            EnableArtistGridButtons()
            'Enable the save button if the form is complete
            EnableSaveButtons()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub btnArtistMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArtistMoveUp.Click
        Try
            'Set the cursor
            Me.Cursor = Cursors.WaitCursor
            DataGridRowMoveUp(dgvArtists, "Name", "cmbArtistRole")
            EnableArtistGridButtons()
            txtAlbumName.Focus()
            txtAlbumName.SelectionStart = Len(txtAlbumName.Text)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub btnArtistMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArtistMoveDown.Click
        Try
            'Set the cursor
            Me.Cursor = Cursors.WaitCursor
            DataGridRowMoveDown(dgvArtists, "Name", "cmbArtistRole")
            EnableArtistGridButtons()
            txtAlbumName.Focus()
            txtAlbumName.SelectionStart = Len(txtAlbumName.Text)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub btnArtistRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArtistRemove.Click
        Try
            'Set the cursor
            Me.Cursor = Cursors.WaitCursor
            'Delete the relevent combo box
            RemoveArtistRoleComboBox(dgvArtists.CurrentRow.Index)
            'Delete the artist row
            dgvArtists.Rows.RemoveAt(dgvArtists.CurrentRow.Index)
            'Enable/ isable the paress buttons
            EnableArtistGridButtons()
            'Enable/ isable the save buttons
            EnableSaveButtons()
            'Set the focus back to the album
            txtAlbumName.Focus()
            txtAlbumName.SelectionStart = Len(txtAlbumName.Text)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Remove, up and down are all disabled on an empty grid. Up is disabled on the first row and
    ''' down on the last.
    ''' </summary>
    Private Sub EnableArtistGridButtons()
        Try
            If dgvArtists.RowCount = 0 Then
                btnArtistRemove.Enabled = False
                btnArtistMoveUp.Enabled = False
                btnArtistMoveDown.Enabled = False
            Else
                btnArtistRemove.Enabled = True
                'If at the bottom of the list, disable move down button, otherwise enable it
                If dgvArtists.CurrentRow.Index = dgvArtists.RowCount - 1 Then
                    btnArtistMoveDown.Enabled = False
                Else
                    btnArtistMoveDown.Enabled = True
                End If
                'If at the top of the list, disable move up button, otherwise enable it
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
    Private Sub SelectArtistRoleComboBoxItem(ByVal ComboBoxNumber As Object, ByVal ArtistRoleName As Object)
        'ComboBoxNumber is an If a crystal query so should be an integer
        'ArtistRoleName can be a user entered field so should be a string
        Dim cmbComboBox As New ComboBox
        Try
            ' The combo is looked up by name, so ComboBoxNumber must be the grid row index.
            cmbComboBox = pnlArtists.Controls.Item("cmbArtistRole" & ComboBoxNumber)
            ' DBNull is tested first because Trim cannot convert DBNull to a string and would
            ' throw. A null or blank role selects the first item.
            If IsDBNull(ArtistRoleName) Then
                cmbComboBox.SelectedIndex = 0
            ElseIf Len(Trim(ArtistRoleName)) > 0 Then
                cmbComboBox.SelectedItem = ArtistRoleName
            Else
                cmbComboBox.SelectedIndex = 0
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub dgvArtists_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvArtists.MouseClick
        Try
            'Set the cell to be reselected if the user clicks a blank cell.
            ReselectDataGridRow(sender)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub dgvArtists_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvArtists.CellEnter
        Try
            EnableArtistGridButtons()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub dgvArtists_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvArtists.KeyDown
        Try
            'If the up key is pressed, select the previous grid record.
            If dgvArtists.RowCount > 0 Then
                ' The grid is sized to hold every row and sits inside pnlArtists, so the arrow
                ' keys must scroll the panel to keep the selected row in view.
                If e.KeyCode = Keys.Up Then
                    'If there are rows selected then don't do anything
                    If dgvArtists.SelectedRows.Count > 0 Then
                        'If the selected row index is greater than 0 then scroll the data grid up one row
                        If dgvArtists.SelectedRows(0).Index > 0 Then
                            'The scrollbar displayed is positioned in the vertical scroll property.
                            'When the scrollbar first appears, it is at zero.
                            'hen the scrollbar is halfway down the scroll bar and vertical scroll has a value of half the grid (approx 4 rows in the example).
                            'When the scrollbar reaches the bottom the vertical scroll has a value of the maximum value less the length of the grid (1x17 pixels).
                            'The length of the scrollbar can be represented by the pwjhole length of the grid.
                            'With datagrids, a scroll bar will only appear if the grid length exceeds the value of the of the grid box minus one extra pixel (18 pixels)
                            'To increase the grids height by one pixel also increases th value of tha scrollbar by dgv.height + 1 - gbd.height
                            'For example if GBHEIGHT = 86,  if row height = 18 + 2 * 17, vertical scroll max = (17 * 3) +1 - 86. So after 0 rows, vertical scroll = 0
                            pnlArtists.VerticalScroll.Value = 17 * (dgvArtists.SelectedRows(0).Index - 1)
                        End If
                    End If
                ElseIf e.KeyCode = Keys.Down Then
                    'If there are rows selected then don't do anything
                    If dgvArtists.SelectedRows.Count > 0 Then
                        If dgvArtists.SelectedRows(0).Index < dgvArtists.RowCount - 1 Then
                            ' 17 * index puts the currently selected row at the top of the panel.
                            ' For example, index 2 gives 34.
                            pnlArtists.VerticalScroll.Value = 17 * dgvArtists.SelectedRows(0).Index
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub AddArtistsToDataGrid()
        Try
            'If no artists are found for this record then exit as there is no more to add.
            If clsSelectedWishlist.ID = 0 Then
                Exit Sub
            End If
            'Filter for the wishlist and also attached to the discography artist sequence with the first entry at the top
            rsWishlistArtist.Filter = "FK_WishlistID = " & clsSelectedWishlist.ID
            ' Rows are added in Sequence order, and the row order fixes which role combo belongs
            ' to which artist.
            rsWishlistArtist.Sort = "Sequence"

            'Add any artist role combo boxes to the screen
            AddArtistRoleComboBoxesToForm(intNumberOfArtistRoleCombos, rsWishlistArtist.RecordCount)

            ' The role combos for every stored artist were created above, before any row was
            ' added, so SelectArtistRoleComboBoxItem can find the combo for each new row.
            While rsWishlistArtist.EOF = False

                'Add the track to the tracks datagrid
                rsArtist.Filter = "id =" & rsWishlistArtist.Fields("FK_ArtistID").Value
                dgvArtists.Rows.Add(rsWishlistArtist.Fields("FK_ArtistID").Value, rsArtist.Fields("Name").Value)

                'Add any artist role combo box if required.
                If rsWishlistArtist.Fields("FK_ArtistRoleID").Value > 0 Then
                    ' Only a role ID above zero selects a role; otherwise the combo keeps its
                    ' default first item.
                    rsArtistRole.Filter = "ID = " & rsWishlistArtist.Fields("FK_ArtistRoleID").Value
                    ' RowCount - 1 is the index of the row just added, which is also the number in
                    ' the matching combo's name.
                    SelectArtistRoleComboBoxItem(dgvArtists.RowCount - 1, rsArtistRole.Fields("Name").Value)
                End If

                rsWishlistArtist.MoveNext()
            End While

            'Select the first artist
            If dgvArtists.RowCount > 0 Then
                dgvArtists.Rows(0).Selected = True
                'Select the artist's name
                dgvArtists.Rows(0).Cells(1).Selected = True
            End If

            ' All three recordsets are shared, so their filters are cleared here so that later
            ' lookups see every record.
            rsArtistRole.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsWishlistArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Only ever adds role combos, one per artist row. When the current count already equals the
    ''' number of artists, it exits before resizing the grid or setting the panel's scroll maximum.
    ''' The caller passes intNumberOfArtistRoleCombos, which this routine increments for each combo
    ''' it creates.
    ''' </summary>
    Private Sub AddArtistRoleComboBoxesToForm(ByVal NumberArtistRoleComboBoxes As Integer, ByVal NumberOfArtists As Integer)
        'Add the main data controls to the form
        'ByVal NumberArtistRoleComboBoxes is the number of article type combo boxes currently in use
        'ByVal NumberOfArticles is the number of articles for the album.
        Dim cmbArtistRole As ComboBox
        Dim intICtr As Short
        Try
            'Set the intial variables
            intICtr = 0

            'If the number of article type controls matches the number of articles for the track, do nothing
            If NumberArtistRoleComboBoxes = NumberOfArtists Then Exit Sub

            'Add any article types required to the form.
            If NumberArtistRoleComboBoxes < NumberOfArtists Then
                ' Creates the combos for the missing indices only. For example, with 2 combos and
                ' 4 artists it creates cmbArtistRole2 and cmbArtistRole3, with Top at 34 and 51
                ' when the grid's Top is 0.
                For intICtr = NumberArtistRoleComboBoxes To NumberOfArtists - 1
                    'Dim a combo box
                    cmbArtistRole = New ComboBox
                    'Format the combo box
                    FormatComboBox(cmbArtistRole)
                    With cmbArtistRole
                        'set the control name 
                        .Name = "cmbArtistRole" & intICtr
                        'Set the control parameters 
                        .Width = 100
                        .ItemHeight = 12
                        .Left = 0
                        .TabStop = False
                        ' Each combo sits on its grid row at 17 pixels per row, which is why the
                        ' grid hides its column headers and starts at Top 0.
                        .Top = dgvArtists.Top + (intICtr * 17)
                        'Populate the combo box with the article types.
                        PopulateArtistRoleComboBox(cmbArtistRole)
                        AddHandler cmbArtistRole.DrawItem, AddressOf cmb_DrawItem
                        'Add the control to the form 
                        pnlArtists.Controls.Add(cmbArtistRole)
                        'Bring the control to the front
                        cmbArtistRole.BringToFront()
                    End With
                    'Increment the number of artitle role combo boxes
                    intNumberOfArtistRoleCombos = intNumberOfArtistRoleCombos + 1

                Next
            End If
            'The height of the datagrid is the (number of rows * 17) + 1 pixel for the header
            dgvArtists.Height = (17 * NumberOfArtists) + 1

            'As the datagrid now has a scroll bar, bring it to the front so that the article type combo box doesn't cover the scroll bar.
            dgvArtists.BringToFront()
            ' The panel scrolls the grid rather than the grid scrolling itself, so the scroll
            ' range follows the 17 pixel rows. For example, 5 artists give a maximum of 85.
            pnlArtists.VerticalScroll.Maximum = (17 * NumberOfArtists)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Row n of dgvArtists is paired with the panel control named cmbArtistRole n, so after a
    ''' removal the later combos are shifted and renamed to keep the names running from 0 to count-1
    ''' without a gap.
    ''' </summary>
    Private Sub RemoveArtistRoleComboBox(ByVal ArtistRoleNumber As Integer)
        Dim cmbArtistRole As ComboBox
        Dim intICtr As Short
        Try
            'Set the intial variables
            intICtr = 0

            'Create a clone combo box variable to get the combo box attributes
            cmbArtistRole = New ComboBox

            'Remove the relevent combo box
            If ArtistRoleNumber = 0 Then
                'If the selected combo box is the first one (ie index zero) then the combo box with index 0 is the one to be deleted
                cmbArtistRole = pnlArtists.Controls.Item("cmbArtistRole" & 0)
                pnlArtists.Controls.Remove(cmbArtistRole)
                cmbArtistRole = Nothing
            Else
                'All other removed article types have the same index
                cmbArtistRole = pnlArtists.Controls.Item("cmbArtistRole" & ArtistRoleNumber)
                pnlArtists.Controls.Remove(cmbArtistRole)
                cmbArtistRole = Nothing
            End If

            'Move any later combo boxes up one positon (17 pixels)
            For intICtr = ArtistRoleNumber + 1 To intNumberOfArtistRoleCombos - 1
                'Create a variable to access the combo box
                Dim cmbComboBox As New ComboBox
                cmbComboBox = pnlArtists.Controls.Item("cmbArtistRole" & intICtr)
                'Set the top of the combo box one track up
                cmbComboBox.Top = cmbComboBox.Top - 17
                'Change the names of the combo boxes so that they are one lower
                cmbComboBox.Name = "cmbArtistRole" & intICtr - 1
            Next

            'Decrease the count for the number of article type combo boxes
            intNumberOfArtistRoleCombos = intNumberOfArtistRoleCombos - 1

            'Reset the height to reflect the number of combo boxes, which equals the number of rows in the datagrid once the row is removed.
            'The height of the datagrid is the (number of rows * 17) + 1 pixel for the header
            dgvArtists.Height = (17 * intNumberOfArtistRoleCombos) + 1
            'As the datagrid now has a scroll bar, bring it to the front so that the article type combo box doesn't cover the scroll bar.
            dgvArtists.BringToFront()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub txtAlbumName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAlbumName.KeyDown
        Try
            ' Enter saves and closes, the same as the Save button. SuppressKeyPress stops the key
            ' from reaching the text box.
            If e.KeyCode = Keys.Enter Then
                e.SuppressKeyPress = True 'It a key press enter then set the system to ignore it as it may propagate other non relevent controls
                'If the enter key has been pressed then calculate the pay details
                If btnSave.Enabled Then
                    SaveWishlistAlbum()
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub txtAlbumName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAlbumName.TextChanged
        Try
            EnableSaveButtons()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub txtArtistName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtArtistName.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                e.SuppressKeyPress = True 'It a key press enter then set the system to ignore it as it may propagate other non relevent controls
                'If the enter key has been pressed then calculate the pay details
                If btnSave.Enabled Then
                    SaveWishlistAlbum()
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub txtArtistName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtArtistName.TextChanged
        Try
            EnableSaveButtons()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Saving needs an album name plus either an artist in the grid or a typed artist name. Length
    ''' is tested before trimming, so a name of only spaces still enables the buttons.
    ''' </summary>
    Private Sub EnableSaveButtons()
        Try
            If (dgvArtists.RowCount > 0 Or Len(txtArtistName.Text) > 0) And Len(txtAlbumName.Text) > 0 Then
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
            'Fill the combo boxes with the relevent values
            PopulateFormatComboBox()
            PopulateReleaseYearComboBox()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The list always starts with a blank entry at index 0 meaning no format. Saving maps that
    ''' entry to format ID 0.
    ''' </summary>
    Private Sub PopulateFormatComboBox()
        Try
            'Reset the recordset filter
            rsFormat.Filter = ADODB.FilterGroupEnum.adFilterNone
            'Set the sort order for the recordset
            rsFormat.Sort = "Name"
            'Clear the combo box
            blnComboClear = True
            ' blnComboClear is set while clearing so that cmb_DrawItem skips drawing the items
            ' being removed.
            cmbFormat.Items.Clear()
            blnComboClear = False
            cmbFormat.Items.Add("")
            'Add the label title to the combo box
            While rsFormat.EOF = False
                cmbFormat.Items.Add(rsFormat.Fields("Name").Value)
                rsFormat.MoveNext()
            End While
            'Select the first record
            cmbFormat.SelectedIndex = 0
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' The list holds a blank entry, then the current year down to 1900, so index 1 is always the
    ''' current year. Items are never cleared, so this routine must run only once per form.
    ''' </summary>
    Private Sub PopulateReleaseYearComboBox()
        Dim intYear As Short, strYear As String
        Try
            'Set the initial variables
            intYear = 0

            cmbReleaseYear.Items.Add("")

            'Add the list of years to the combo box
            For intYear = Year(Date.Today) To 1900 Step -1
                ' Years are added as strings so they match the string ReleaseYear when it is
                ' selected by value.
                strYear = intYear
                cmbReleaseYear.Items.Add(strYear)
            Next
            'Select the first record
            cmbReleaseYear.SelectedIndex = 0
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub cmb_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbFormat.DrawItem, cmbReleaseYear.DrawItem
        Try
            If Not blnComboClear Then DrawComboBoxItems(sender, e)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the current format selected after the list is rebuilt, unless AddLookupData returns a
    ''' new ID through intSelectedItemID, in which case the new format is selected.
    ''' </summary>
    Private Sub btnAddFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFormat.Click
        Dim strComboString As String, intICtr As Short
        Try
            strComboString = ""
            intICtr = 0
            'Get the current combo box selected item
            strComboString = cmbFormat.Items(cmbFormat.SelectedIndex).ToString()
            AddLookupData("Format")
            'Refresh the format combo box
            PopulateFormatComboBox()
            'To find the format that has been added, the id number of the format is returned via the global integer
            If intSelectedItemID > 0 Then
                rsFormat.Filter = "ID = " & intSelectedItemID
                strComboString = rsFormat.Fields("Name").Value
                rsFormat.Filter = ADODB.FilterGroupEnum.adFilterNone
                ' The shared ID is reset so that a later add cannot reuse it.
                intSelectedItemID = 0
            End If
            'Find the format that has been added
            For intICtr = 0 To cmbFormat.Items.Count - 1
                If cmbFormat.Items(intICtr).ToString = strComboString Then
                    cmbFormat.SelectedItem = cmbFormat.Items(intICtr)
                    Exit For
                End If
            Next

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Only ToolStripMenuItem clicks are acted on; separators and other item types are ignored.
    ''' </summary>
    Private Sub cmsRichTextBox_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsRichTextBox.ItemClicked
        Try
            With e.ClickedItem
                If .GetType().Name = "ToolStripMenuItem" Then

                Else
                    Exit Sub
                End If
            End With

            Me.Cursor = Cursors.WaitCursor
            'Find the menu item selected
            EditContextMenuItemCliked(cmsRichTextBox, e.ClickedItem.Name, rtbNotes)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub rtbNotes_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rtbNotes.MouseUp
        Try
            'Show the context menu strip if the right mouse button is clicked
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' The menu is rebuilt on every right-click from the font of the current selection,
                ' then shown at the mouse's screen position.
                PopulateEditContextMenu(cmsRichTextBox, rtbNotes.SelectionFont)
                cmsRichTextBox.Show(Windows.Forms.Control.MousePosition.X, Windows.Forms.Control.MousePosition.Y)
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
            System.Diagnostics.Process.Start("xdg-open", e.LinkText)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Handles both save buttons and tells them apart by the sender's Name.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnSaveAdd.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            SaveWishlistAlbum()
            'Check which button has been pressed
            Select Case sender.name
                Case "btnSave"
                    Me.Close()
                Case "btnSaveAdd"
                    'Set the maintain mode to add
                    strMaintainWishlistAlbumMode = "Add"
                    'Reset any data on the form
                    ResetWishlistClass(clsSelectedWishlist)
                    ' Save + clears the album fields but keeps the artist grid, its role combos
                    ' and the artist name for the next entry.
                    txtAlbumName.Text = ""
                    cmbReleaseYear.SelectedIndex = 0
                    cmbFormat.SelectedIndex = 0
                    rtbNotes.Rtf = ""
                    chkCompilation.Checked = False
                    chkLive.Checked = False
                    'Make sure the focus is on the album
                    txtAlbumName.Focus()
                    txtAlbumName.SelectionStart = Len(txtAlbumName.Text)
            End Select
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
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
    ''' Copies the screen values into clsSelectedWishlist and writes it with the artist grid and one
    ''' role ID per role combo.
    ''' </summary>
    Private Sub SaveWishlistAlbum()
        Dim intArtistRole() As Integer
        Try
            ' With no role combos this gives an empty array, since ReDim to -1 is valid.
            ReDim intArtistRole(intNumberOfArtistRoleCombos - 1)
            Me.Cursor = Cursors.WaitCursor

            'Get the current artist details.
            clsSelectedWishlist.ArtistName = Trim(txtArtistName.Text)
            clsSelectedWishlist.AlbumName = Trim(txtAlbumName.Text)
            ' The blank first item saves an empty release year.
            clsSelectedWishlist.ReleaseYear = cmbReleaseYear.SelectedItem.ToString
            clsSelectedWishlist.Live = chkLive.Checked
            clsSelectedWishlist.Compilation = chkCompilation.Checked
            'Only save the notes in the database if they don't have zero length (therefore a string only consisting of normal spaces, tabs etc.).
            If Len(Trim(rtbNotes.Text)) > 0 Then
                ' The plain text decides whether any notes exist, but the RTF is what is stored so
                ' the formatting is kept.
                clsSelectedWishlist.Notes = Trim(rtbNotes.Rtf)
            Else
                clsSelectedWishlist.Notes = ""
            End If


            ' FormatApostrophe escapes quotes inside the filter string. The blank entry, or a name
            ' matched by more than one record, saves a format ID of 0.
            rsFormat.Filter = "Name = '" & FormatApostrophe(cmbFormat.SelectedItem.ToString) & "'"
            If rsFormat.RecordCount = 1 Then
                clsSelectedWishlist.FK_FormatID = (rsFormat.Fields("ID").Value)
            Else
                clsSelectedWishlist.FK_FormatID = 0
            End If

            rsFormat.Filter = ADODB.FilterGroupEnum.adFilterNone

            ' The role array is filled from the panel's combos only when the grid has rows.
            If dgvArtists.RowCount > 0 Then
                'Get the artist role for each artist
                PopulateintArtistRole(pnlArtists, intArtistRole, intNumberOfArtistRoleCombos)

                'Update the database
                MaintainWishlistRecord(clsSelectedWishlist, False, intArtistRole, dgvArtists)
            Else
                'Update the database
                MaintainWishlistRecord(clsSelectedWishlist, False, intArtistRole, dgvArtists)
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
End Class
