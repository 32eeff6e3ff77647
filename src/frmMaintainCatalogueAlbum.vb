' Edits one or more imported albums, taken from either the iTunes Music Library tables or the MP3
' / WMA tables as chosen by strCatalogueAlbumMode, and then either saves the edits back to those
' tables or adds the album to the catalogue. Load reads the album header from the first ID in
' arrItunesAlbumID and builds one disc tab per ID, each with its own track grid. Column width,
' column order and context-menu actions on any grid are copied to every grid. Cataloguing finds or
' creates, in order, the artist type, artists, roles, media, genre, album, discs, composers, songs
' and tracks, and then deletes the source albums. Much of the data moves through shared module
' state such as the recordsets, intSelectedItemID and the clsSelected objects, and the import lets
' adFilterNone be written unqualified when filters are cleared.
Imports ADODB.FilterGroupEnum

Public Class frmMaintainCatalogueAlbum

    ''' <summary>
    ''' True while the Load handler builds the form. The column width and display-index handlers
    ''' return early while it is set, so the layout applied during setup is not copied across the
    ''' grids.
    ''' </summary>
    Private blnInitialLoad As Boolean = False
    ''' <summary>
    ''' Set to True only while AddTab clears the shared context menu's items for the first tab.
    ''' </summary>
    Private blnDataGridUpdate As Boolean = False
    ''' <summary>
    ''' Re-entry guard for the display-index handler. Setting DisplayIndex on the other grids raises
    ''' the same event again, so the flag is cleared while one change is being copied and is set
    ''' back afterwards.
    ''' </summary>
    Private blnProcessDisplayIndexChanged As Boolean = True
    Private blnAllowMaintain As Boolean = False

    ''' <summary>
    ''' Song name captured in CellBeginEdit so that CellEndEdit can tell whether the track name
    ''' equalled the song name before the edit. It is emptied when a column other than SongName is
    ''' being edited.
    ''' </summary>
    Private strSongName As String = ""

    ''' <summary>
    ''' The order of calls matters. The year list must exist before PopulateFields selects a year.
    ''' The tabs must exist before EnableSaveButtons reads the selected tab's disc-name box.
    ''' blnInitialLoad stays True until every grid is built, so their column events are ignored. The
    ''' form stays hidden with a wait cursor until the layout is done, and is then centred on its
    ''' parent with the caret at the end of the album name.
    ''' </summary>
    Private Sub frmItunesMaintainAlbum_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strNewSection As String = ""

        Try

            strNewSection = ""

            'Set controls in correct position to handle different resolutions
            Me.Visible = False
            Me.Cursor = Cursors.WaitCursor
            blnInitialLoad = True
            Me.Icon = frmMain.Icon
            'Set screen title 
            Select Case strCatalogueAlbumMode
                ' These two mode strings must match the ones tested in PopulateFields, AddTab,
                ' CatalogueAlbum and SaveAlbum. Any other value leaves the title unchanged.
                Case "iTunes Music Library"
                    Me.Text = "Maintain iTunes Album"
                Case "MP3 / WMA"
                    Me.Text = "Maintain MP3 / WMA Album"
            End Select
            Call FormatForm(Me)
            Call FormatContextMenuStrip(Me.cmsItunesMaintainAlbum)
            Call SizeAndPositionControls()
            Call PopulateReleaseYearComboBoxes()
            Call PopulateFields()
            Call InitialTabControl()
            Call EnableSaveButtons()
            Call SetTooltipText()
            blnInitialLoad = False
            Me.CenterToParent()
            Me.Cursor = Cursors.Default
            Me.Visible = True
            Me.txtName.Focus()
            Me.txtName.SelectionStart = Len(Me.txtName.Text)
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try

    End Sub

    Private Sub SizeAndPositionControls()

        Try


            ' Subtracting the border on both sides and the caption height from the client size
            ' makes the whole window, and not only its client area, come out at 1024 by 736.
            Me.ClientSize = New Size(1024 - 2 * BorderSize, 736 - 2 * BorderSize - SystemInformation.CaptionHeight)
            Me.Left = frmMain.Left
            Me.Top = frmMain.Top


            'Maintain Disc frame
            Me.fraMaintainDisc.Width = Me.ClientSize.Width - 14
            Me.fraMaintainDisc.Left = 7
            Me.fraMaintainDisc.Top = 3
            ' The frame height leaves room under the frame for the 24-pixel button row, which is
            ' placed 7 pixels below the frame.
            Me.fraMaintainDisc.Height = Me.Height - Me.fraMaintainDisc.Top - 21 - 24 - SystemInformation.CaptionHeight

            'name
            Me.lblName.Top = 15
            Me.lblName.Left = 7
            Me.lblName.Width = 82
            Me.lblName.Height = 21
            Me.lblName.TextAlign = ContentAlignment.MiddleRight
            Me.txtName.Top = Me.lblName.Top
            Me.txtName.Left = Me.lblName.Left + Me.lblName.Width + 7
            Me.txtName.Width = 290
            Me.txtName.Height = 21
            Me.txtName.MaxLength = 100

            'artist
            Me.lblArtistName.Top = Me.lblName.Top + Me.lblName.Height + 7
            Me.lblArtistName.Left = 7
            Me.lblArtistName.Width = 82
            Me.lblArtistName.Height = 21
            Me.lblArtistName.TextAlign = ContentAlignment.MiddleRight
            Me.txtArtistName.Top = Me.lblArtistName.Top
            Me.txtArtistName.Left = Me.lblArtistName.Left + Me.lblArtistName.Width + 7
            Me.txtArtistName.Width = 290
            Me.txtArtistName.Height = 21
            Me.txtArtistName.MaxLength = 255

            Me.btnTrackArtistChange.Width = 24
            Me.btnTrackArtistChange.Height = 24
            ' Centres the 24-pixel button against the 21-pixel text box by raising it by half of
            ' the 3-pixel difference.
            Me.btnTrackArtistChange.Top = Me.txtArtistName.Top - (Me.btnTrackArtistChange.Height - Me.txtArtistName.Height) / 2
            Me.btnTrackArtistChange.Left = Me.txtArtistName.Left + Me.txtArtistName.Width + 7

            'genre
            Me.lblGenre.Top = Me.lblName.Top
            Me.lblGenre.Left = Me.btnTrackArtistChange.Left + Me.btnTrackArtistChange.Width + 7
            Me.lblGenre.Width = 82
            Me.lblGenre.Height = 21
            Me.lblGenre.TextAlign = ContentAlignment.MiddleRight
            Me.txtGenre.Top = Me.lblGenre.Top
            Me.txtGenre.Left = Me.lblGenre.Left + Me.lblGenre.Width + 7
            Me.txtGenre.Width = 290
            Me.txtGenre.Height = 21
            Me.txtGenre.MaxLength = 255

            'release year
            Me.lblReleaseYear.Top = Me.lblGenre.Top + Me.lblGenre.Height + 7
            Me.lblReleaseYear.Left = Me.lblGenre.Left
            Me.lblReleaseYear.Width = 82
            Me.lblReleaseYear.Height = 21
            Me.lblReleaseYear.TextAlign = ContentAlignment.MiddleRight
            Me.cmbReleaseYear.Top = Me.lblReleaseYear.Top
            Me.cmbReleaseYear.Width = 92
            Me.cmbReleaseYear.ItemHeight = 14
            Me.cmbReleaseYear.Left = Me.lblReleaseYear.Left + Me.lblReleaseYear.Width + 7

            ' The disc tabs start under the artist row and fill the frame to 7 pixels above its
            ' bottom. AddTab sizes each grid from its tab page, so this layout must be done before
            ' the tabs are built.
            Me.tabDiscs.Top = Me.txtArtistName.Top + Me.txtArtistName.Height + 7
            Me.tabDiscs.Left = 7
            Me.tabDiscs.Height = Me.fraMaintainDisc.Height - 7 - Me.tabDiscs.Top

            Me.btnSave.Width = 57
            Me.btnSave.Height = 24
            Me.btnCancel.Width = 57
            Me.btnCancel.Height = 24
            Me.btnAddToCatalogue.Width = 114
            Me.btnAddToCatalogue.Height = 24

            Me.tabDiscs.Width = Me.fraMaintainDisc.Width - 14

            'default is 3 buttons
            If arrItunesAlbumID.Length = 1 Then
                Me.btnAddToCatalogue.Left = (Me.Width - 268) / 2
                Me.btnSave.Left = Me.btnAddToCatalogue.Left + Me.btnAddToCatalogue.Width + 20
                Me.btnCancel.Left = Me.btnSave.Left + Me.btnSave.Width + 20
            Else
                Me.btnAddToCatalogue.Left = (Me.Width - 191) / 2
                Me.btnCancel.Left = Me.btnAddToCatalogue.Left + Me.btnAddToCatalogue.Width + 20
                Me.btnSave.Visible = False
            End If
            ' All three buttons share one row, 7 pixels below the frame.
            Me.btnAddToCatalogue.Top = Me.fraMaintainDisc.Top + Me.fraMaintainDisc.Height + 7
            Me.btnSave.Top = Me.btnAddToCatalogue.Top
            Me.btnCancel.Top = Me.btnSave.Top

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds hover text to the fixed header controls and buttons only. The controls that AddTab
    ''' builds for each disc get no tooltips.
    ''' </summary>
    Private Sub SetTooltipText()

        Try

            ttp.SetToolTip(Me.txtName, "Album name")
            ttp.SetToolTip(Me.txtArtistName, "Artists")
            ttp.SetToolTip(Me.txtGenre, "Genre")
            ttp.SetToolTip(Me.cmbReleaseYear, "Release Year")
            ttp.SetToolTip(Me.btnTrackArtistChange, "Set track artist to album artist")
            ttp.SetToolTip(Me.btnAddToCatalogue, "Add to catalogue")
            ttp.SetToolTip(Me.btnSave, "Save album")
            ttp.SetToolTip(Me.btnCancel, "Cancel")

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the release year list with a blank first entry followed by the years from the current
    ''' one down to 1900, newest first. Index 0 therefore always means no year, and it is the
    ''' default selection.
    ''' </summary>
    Private Sub PopulateReleaseYearComboBoxes()
        Dim intNextYear As Short = 0
        Dim strNextYear As String = ""

        Try

            'Add a blank value
            Me.cmbReleaseYear.Items.Add("")
            'loop through years to add
            intNextYear = Year(Today)
            ' The loop adds 1900 and then stops, so a current year N gives N - 1899 year entries
            ' after the blank.
            While intNextYear >= 1900
                ' Assigning the Short to a String gives its plain digits, so the list holds text
                ' items.
                strNextYear = intNextYear

                Me.cmbReleaseYear.Items.Add(strNextYear)
                intNextYear = intNextYear - 1
            End While

            'Select blank year
            Me.cmbReleaseYear.SelectedIndex = 0

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try

    End Sub

    Private Sub cmb_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbReleaseYear.DrawItem

        Try

            Call DrawComboBoxItems(sender, e)

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the header fields from the first album ID only. It filters the matching recordset to
    ''' that ID, copies the trimmed name, artist and genre, selects the stored release year or else
    ''' the blank entry, and then removes the filter so later lookups see every record. The other
    ''' IDs contribute only their tracks, through AddTab.
    ''' </summary>
    Private Sub PopulateFields()

        Dim intCount As Integer = 0

        Try
            intCount = 0

            Select Case strCatalogueAlbumMode
                Case "iTunes Music Library"
                    rsItunesAlbum.Filter = "ID = " & arrItunesAlbumID(0)
                    Me.txtName.Text = Trim(rsItunesAlbum.Fields("Name").Value)
                    Me.txtArtistName.Text = Trim(rsItunesAlbum.Fields("ArtistName").Value)
                    Me.txtGenre.Text = Trim(rsItunesAlbum.Fields("Genre").Value)
                    If Len(rsItunesAlbum.Fields("ReleaseYear").Value) > 0 Then
                        Me.cmbReleaseYear.SelectedItem = rsItunesAlbum.Fields("ReleaseYear").Value
                    Else
                        Me.cmbReleaseYear.SelectedIndex = 0
                    End If
                    rsItunesAlbum.Filter = adFilterNone
                Case "MP3 / WMA"
                    rsMP3Album.Filter = "ID = " & arrItunesAlbumID(0)
                    Me.txtName.Text = Trim(rsMP3Album.Fields("Name").Value)
                    Me.txtArtistName.Text = Trim(rsMP3Album.Fields("ArtistName").Value)
                    Me.txtGenre.Text = Trim(rsMP3Album.Fields("Genre").Value)
                    If Len(rsMP3Album.Fields("ReleaseYear").Value) > 0 Then
                        Me.cmbReleaseYear.SelectedItem = rsMP3Album.Fields("ReleaseYear").Value
                    Else
                        Me.cmbReleaseYear.SelectedIndex = 0
                    End If
                    rsMP3Album.Filter = adFilterNone
            End Select

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Builds one disc tab for each album ID in array order. The array index becomes the tab's
    ''' sequence, so the first ID becomes Disc 1.
    ''' </summary>
    Private Sub InitialTabControl()

        Dim intCount As Integer = 0

        Try

            intCount = 0
            For intCount = 0 To UBound(arrItunesAlbumID) Step 1
                Call AddTab(arrItunesAlbumID(intCount), intCount)
            Next
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Creates a disc tab whose Name is the album ID and whose Tag is its zero-based sequence. The
    ''' grid, disc-name box and bonus box carry that ID in their names, which is how
    ''' CalculateTotalTime, EnableSaveButtons, the column handlers and the save and catalogue
    ''' routines find them again. For album 57 at sequence 1 the tab reads "Disc 2" and the grid is
    ''' named dgvMaintainCatalogueAlbum57.
    ''' </summary>
    Private Sub AddTab(ByVal AlbumID As Integer, ByVal Sequence As Integer)
        Dim tbDiscName As System.Windows.Forms.TabPage
        Dim dgvMaintainDisc As System.Windows.Forms.DataGridView
        Dim lblName As System.Windows.Forms.Label
        Dim txtName As System.Windows.Forms.TextBox
        Dim chkBonus As System.Windows.Forms.CheckBox
        Dim lblTotalTime As System.Windows.Forms.Label

        Try
            tbDiscName = New System.Windows.Forms.TabPage
            dgvMaintainDisc = New System.Windows.Forms.DataGridView
            txtName = New System.Windows.Forms.TextBox
            chkBonus = New System.Windows.Forms.CheckBox
            lblName = New System.Windows.Forms.Label
            lblTotalTime = New System.Windows.Forms.Label
            Call FormatTabPage(tbDiscName)

            tbDiscName.Text = "Disc " & (Sequence + 1)
            tbDiscName.Name = CStr(AlbumID)
            tbDiscName.BorderStyle = BorderStyle.None
            tbDiscName.Tag = Sequence

            dgvMaintainDisc.Name = "dgvMaintainCatalogueAlbum" & tbDiscName.Name

            txtName.Name = "txtName" & tbDiscName.Name
            txtName.Top = dgvMaintainDisc.Top + dgvMaintainDisc.Height + 7
            txtName.Text = "Disc " & (Sequence + 1)
            txtName.TabIndex = 6

            chkBonus.Text = "Bonus Disc"
            chkBonus.Name = "chkBonus" & tbDiscName.Name
            chkBonus.Checked = False
            chkBonus.TabIndex = 7

            ' The label names are not made unique, but lookups by name inside one tab page still
            ' work because each page holds only one of each.
            lblName.Name = "lblName"
            lblName.Text = "Name"

            lblTotalTime.Name = "lblTotalTime"
            lblTotalTime.Text = "Total Time"

            tbDiscName.Controls.Add(txtName)
            tbDiscName.Controls.Add(chkBonus)
            tbDiscName.Controls.Add(lblName)
            tbDiscName.Controls.Add(dgvMaintainDisc)
            tbDiscName.Controls.Add(lblTotalTime)
            ' The page is added to the tab control before anything is sized, so the page's Height
            ' and Width used for the grid below reflect the tab control's size.
            Me.tabDiscs.Controls.Add(tbDiscName)

            lblName.Top = 15
            lblName.Left = 7
            lblName.Width = 41
            lblName.Height = 21
            lblName.TextAlign = ContentAlignment.MiddleRight

            txtName.Top = 15
            txtName.Left = lblName.Left + lblName.Width + 7
            txtName.Width = 290
            txtName.Height = 21
            txtName.MaxLength = 100
            ' Every disc-name box shares one handler, which renames the selected tab as its text
            ' changes.
            AddHandler txtName.TextChanged, AddressOf txtName_TextChanged

            ' All grids share the same handlers, so each handler works on its sender or walks
            ' every tab instead of using a fixed grid.
            AddHandler dgvMaintainDisc.ColumnWidthChanged, AddressOf dgvMaintainCatalogueAlbum_ColumnWidthChanged
            AddHandler dgvMaintainDisc.ColumnDisplayIndexChanged, AddressOf dgvMaintainCatalogueAlbum_ColumnDisplayIndexChanged
            AddHandler dgvMaintainDisc.ColumnHeaderMouseClick, AddressOf dgvMaintainCatalogueAlbum_ColumnHeaderMouseClick
            AddHandler dgvMaintainDisc.RowPrePaint, AddressOf dgvMaintainCatalogueAlbum_RowPrePaint
            AddHandler dgvMaintainDisc.CellMouseDown, AddressOf dgvMaintainCatalogueAlbum_CellMouseDown
            AddHandler dgvMaintainDisc.CellValidating, AddressOf dgvMaintainCatalogueAlbum_CellValidating
            AddHandler dgvMaintainDisc.CellBeginEdit, AddressOf dgvMaintainCatalogueAlbum_CellBeginEdit
            AddHandler dgvMaintainDisc.CellEndEdit, AddressOf dgvMaintainCatalogueAlbum_CellEndEdit

            chkBonus.Top = 15
            chkBonus.Left = txtName.Left + txtName.Width + 7
            chkBonus.CheckAlign = ContentAlignment.MiddleRight
            chkBonus.Width = 82

            lblTotalTime.Top = 15
            lblTotalTime.Left = chkBonus.Left + chkBonus.Width + 7
            lblTotalTime.Width = 164
            lblTotalTime.Height = 21
            lblTotalTime.TextAlign = ContentAlignment.MiddleRight

            dgvMaintainDisc.Top = lblName.Top + lblName.Height + 7
            dgvMaintainDisc.Left = 7
            ' The grid fills the page under the name row. The top is 15 + 21 + 7 = 43, and the
            ' height is the page height minus 50, which leaves a 7-pixel margin at the bottom and
            ' 7 pixels on each side.
            dgvMaintainDisc.Height = tbDiscName.Height - lblName.Top - lblName.Height - 14
            dgvMaintainDisc.Width = tbDiscName.Width - 14
            dgvMaintainDisc.TabIndex = 8

            ' Only the first grid is given the context menu, and its items are cleared first.
            ' Later grids are given Nothing, and menu clicks still reach every grid through
            ' cmsMaintainDisc_ItemClicked.
            If Me.tabDiscs.TabCount = 1 Then

                blnDataGridUpdate = True
                Me.cmsItunesMaintainAlbum.Items.Clear()
                blnDataGridUpdate = False
                Call GenericFormatDatagrid(dgvMaintainDisc, "dgvMaintainCatalogueAlbum", Me.cmsItunesMaintainAlbum, True, True, True, False, True, True, False)
                dgvMaintainDisc.Focus()
            Else
                Call GenericFormatDatagrid(dgvMaintainDisc, "dgvMaintainCatalogueAlbum", Nothing, True, True, True, False, True, True, False)
            End If

            ' Loads this album's tracks into the shared rsTemp recordset. The grid is filled from
            ' it straight away, before the next tab reuses it.
            Select Case strCatalogueAlbumMode
                Case "iTunes Music Library"
                    Call SelectITunesTrackDetails(rsTemp, AlbumID)
                Case "MP3 / WMA"
                    Call SelectMP3TrackDetails(rsTemp, AlbumID)
            End Select


            'Populate grid with data
            If rsTemp.RecordCount > 0 Then
                Call GenericPopulateDatagrid(dgvMaintainDisc, "dgvMaintainCatalogueAlbum", rsTemp, 0, False, "")
                dgvMaintainDisc.Focus()
            Else
                txtName.Focus()
                txtName.SelectionStart = Len(txtName.Text)
            End If

            Call CalculateTotalTime(tbDiscName)
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Adds up the Length column, whose values are minutes and seconds written as m:ss. Each value
    ''' has its colons removed. The last two digits are added to the seconds, and the remaining
    ''' digits are added to lngStoredHours. Whole minutes are then carried out of the seconds. For
    ''' "3:45" and "4:30": seconds 45 + 30 = 75, lngStoredHours 3 + 4 = 7, carry 75 \ 60 = 1 with 15
    ''' left, total (7 + 1) * 100 + 15 = 815. A total of zero hides the label.
    ''' </summary>
    Private Sub CalculateTotalTime(ByVal Tb As System.Windows.Forms.TabPage)

        Dim dblStoredSecs As Double = 0
        Dim lngStoredHours As Double = 0
        Dim dblMinutes As Double = 0
        Dim dblSeconds As Double = 0
        Dim dblSongLength As Double = 0
        Dim srtSongLength As String = ""
        Dim rowcount As Short = 0
        Dim dgvMaintainDisc As System.Windows.Forms.DataGridView
        Dim lblTotalTime As System.Windows.Forms.Label

        Try
            'Reset totals
            lngStoredHours = 0
            dblStoredSecs = 0
            dblSongLength = 0
            dblMinutes = 0
            dblSeconds = 0
            rowcount = 0
            dgvMaintainDisc = Tb.Controls("dgvMaintainCatalogueAlbum" & Tb.Name)
            lblTotalTime = Tb.Controls("lblTotalTime")
            For rowcount = 0 To dgvMaintainDisc.RowCount - 1 Step 1
                srtSongLength = Replace(dgvMaintainDisc.Rows(rowcount).Cells("Length").Value, ":", "")
                dblStoredSecs = dblStoredSecs + (CType(srtSongLength, Double) Mod 100)
                lngStoredHours = lngStoredHours + (CType(srtSongLength, Long) \ 100)
            Next
            dblMinutes = dblStoredSecs \ 60
            dblSeconds = dblStoredSecs - dblMinutes * 60
            dblSongLength = ((lngStoredHours + dblMinutes) * 100) + dblSeconds
            If dblSongLength = 0 Then
                lblTotalTime.Visible = False
            Else
                lblTotalTime.Visible = True
                ' The format puts a colon before the last two digits, so 815 is shown as 8:15.
                lblTotalTime.Text = "Total Time " & Format(dblSongLength, "###0:00")
            End If
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handles the album-name box at the top of the form. The disc-name boxes built in AddTab use
    ''' txtName_TextChanged instead.
    ''' </summary>
    Private Sub txtName_TextChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        Try

            Call EnableSaveButtons()

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The artist name controls whether the catalogue button is enabled, so that state is rechecked
    ''' as the artist text changes.
    ''' </summary>
    Private Sub txtArtistName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtArtistName.TextChanged
        Try

            Call EnableSaveButtons()

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works together with CellEndEdit. The song name is captured before the edit so that the track
    ''' name can follow a new song name when the two were equal.
    ''' </summary>
    Private Sub dgvMaintainCatalogueAlbum_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs)
        Try

            'store the value before the item is edited
            If sender.Columns(e.ColumnIndex).Name = "SongName" Then
                Me.strSongName = sender.rows(e.RowIndex).cells("SongName").value

            Else
                strSongName = ""
            End If
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    Private Sub dgvMaintainCatalogueAlbum_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try

            ' If the track name matches the song name as it was before the edit, ignoring case and
            ' surrounding spaces, the track name takes the new song name. For example, Name
            ' "Intro" and SongName "intro" edited to "Intro (Live)" gives Name "Intro (Live)". A
            ' track name that already differed is left alone.
            If sender.Columns(e.ColumnIndex).Name = "SongName" Then
                'change back the value if the name is unchanged
                If UCase(Trim(sender.rows(e.RowIndex).cells("Name").value)) = UCase(Trim(strSongName)) Then
                    sender.rows(e.RowIndex).cells("Name").value = sender.rows(e.RowIndex).cells("SongName").value
                End If
            End If
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checks three columns: Length (blank allowed), TrackNo (blank, or up to two non-negative
    ''' digits) and Name (1 to 255 characters). On failure a message is shown, the change is
    ''' cancelled and the cell is put back into edit mode, so the user cannot leave the cell until
    ''' the value is valid.
    ''' </summary>
    Private Sub dgvMaintainCatalogueAlbum_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs)

        Dim blnValidTime As Boolean = False
        Dim blnValidSeconds As Boolean = False
        Dim blnValidTrackNumber As Boolean = False

        Try

            ' Header cells report negative indexes and are skipped.
            If e.RowIndex < 0 Or e.ColumnIndex < 0 Then
                Exit Sub
            End If


            If sender.Columns(e.ColumnIndex).Name = "Length" Then
                ' A blank Length passes here and is stored as 0 when the album is catalogued.
                If Len(Trim(e.FormattedValue)) > 0 Then
                    'Check length is valid numeric not too many digits
                    blnValidTime = ValidateTime(e.FormattedValue)
                    ' Seconds are checked only after the whole value passes ValidateTime, so each
                    ' failure shows a single message.
                    If blnValidTime = True Then
                        blnValidSeconds = ValidateSeconds(e.FormattedValue)
                        If blnValidSeconds = True Then
                        Else
                            e.Cancel = True
                            sender.BeginEdit(False)
                        End If
                    Else
                        e.Cancel = True
                        sender.BeginEdit(False)
                    End If
                End If
            End If

            If sender.Columns(e.ColumnIndex).Name = "TrackNo" Then

                blnValidTrackNumber = ValidateNumeric(e.FormattedValue)

                If blnValidTrackNumber = True Then

                Else
                    e.Cancel = True
                    sender.BeginEdit(False)
                End If
            End If

            If sender.Columns(e.ColumnIndex).Name = "Name" Then

                If Len(e.FormattedValue) > 255 Or Len(e.FormattedValue) = 0 Then
                    Call DisplayMessagebox("Invalid name", "The " & sender.Columns(e.ColumnIndex).Name & " must be 1-" & CType(255, Short) & " characters long", MsgBoxStyle.OkOnly)
                    e.Cancel = True
                    sender.BeginEdit(False)
                End If
            End If

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Right-clicking the header of any grid opens the shared context menu at the pointer.
    ''' </summary>
    Private Sub dgvMaintainCatalogueAlbum_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)

        Try


            blnAllowMaintain = False

            If e.Button = Windows.Forms.MouseButtons.Right Then
                Me.cmsItunesMaintainAlbum.Show(sender.Cursor.position.x, sender.Cursor.position.y)
            End If

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies a width change from the grid the user adjusted to the same column index in every disc
    ''' grid, the sender included, and passes each grid to ChangeColumnWidth. It does nothing during
    ''' form load or while blnDataGridFormatting is set.
    ''' </summary>
    Private Sub dgvMaintainCatalogueAlbum_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        Dim tabAlbum As System.Windows.Forms.TabPage
        Dim dgvMaintainAlbum As System.Windows.Forms.DataGridView

        Try

            'ignore is in form load
            If blnInitialLoad = True Or blnDataGridFormatting = True Then
                Exit Sub
            End If

            For Each tabAlbum In Me.tabDiscs.TabPages
                dgvMaintainAlbum = tabAlbum.Controls("dgvMaintainCatalogueAlbum" & tabAlbum.Name)
                dgvMaintainAlbum.Columns(e.Column.Index).Width = sender.Columns(e.Column.Index).width
                Call ChangeColumnWidth(dgvMaintainAlbum, "dgvMaintainCatalogueAlbum", e.Column.Name)
            Next

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Copies a column-order change the same way. The column index is the key, so every grid must
    ''' have been built with the same columns in the same order.
    ''' </summary>
    Private Sub dgvMaintainCatalogueAlbum_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        Dim tabAlbum As System.Windows.Forms.TabPage
        Dim dgvMaintainAlbum As System.Windows.Forms.DataGridView

        Try

            'ignore is in form load
            If blnInitialLoad = True Or blnDataGridFormatting = True Or blnProcessDisplayIndexChanged = False Then
                Exit Sub
            End If
            ' Cleared before the other grids are changed, because each DisplayIndex assignment
            ' raises this event again. It is set back once all grids match.
            blnProcessDisplayIndexChanged = False

            For Each tabAlbum In Me.tabDiscs.TabPages
                dgvMaintainAlbum = tabAlbum.Controls("dgvMaintainCatalogueAlbum" & tabAlbum.Name)
                dgvMaintainAlbum.Columns(e.Column.Index).DisplayIndex = sender.Columns(e.Column.Index).DisplayIndex
                Call ChangeColumnOrder(dgvMaintainAlbum, "dgvMaintainCatalogueAlbum")
            Next
            blnProcessDisplayIndexChanged = True

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' On a mouse press in a grid that has rows and a selection, stores the index of the first
    ''' selected row in the shared intCtrlSelectedRow.
    ''' </summary>
    Private Sub dgvMaintainCatalogueAlbum_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)

        Try

            If sender.rowcount > 0 Then
                If sender.SelectedRows.count > 0 Then
                    intCtrlSelectedRow = sender.SelectedRows(0).Index
                End If
            End If

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Passes row painting to PaintRowWithoutFocusRectangle for every disc grid.
    ''' </summary>
    Private Sub dgvMaintainCatalogueAlbum_RowPrePaint(ByVal sender As Object, ByVal e As DataGridViewRowPrePaintEventArgs)

        Try

            Call PaintRowWithoutFocusRectangle(sender, e)

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Treats the last two digits, after colons are removed, as seconds and rejects them above 59
    ''' with a message. For example, "3:75" becomes "375" and 75 fails, while "3:45" gives 45 and
    ''' passes. A single digit has no seconds pair and passes. A conversion error goes to
    ''' ErrorProcess and returns False.
    ''' </summary>
    Private Function ValidateSeconds(ByVal Length As String) As Boolean

        Dim blnReturnValue As Boolean = False

        Try

            Length = Replace(Length, ":", "")

            If Len(Length) > 1 Then
                If CType(Mid(Length, Len(Length) - 1, 2), Double) > 59 Then
                    Call DisplayMessagebox(Me.Text, "The seconds entered are invalid", MsgBoxStyle.OkOnly)
                    blnReturnValue = False
                Else
                    blnReturnValue = True
                End If
            Else
                blnReturnValue = True
            End If

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try

        Return blnReturnValue

    End Function

    ''' <summary>
    ''' Accepts at most four characters that IsNumeric accepts and that are not negative, and shows
    ''' the mmss format message otherwise. The length limit is applied before any colon is removed,
    ''' so "1234" passes the length test while "12:34", at five characters, is rejected.
    ''' </summary>
    Private Function ValidateTime(ByVal Length As String) As Boolean

        Dim blnReturnValue As Boolean = False

        Try

            If Len(Length) > 4 Then
                Call DisplayMessagebox(Me.Text, "The length entered is invalid" & vbNewLine & _
                        "Length is formatted mmss", MsgBoxStyle.OkOnly)
            Else

                If IsNumeric(Length) = True Then

                    If CType(Length, Integer) < 0 Then
                        Call DisplayMessagebox(Me.Text, "The length entered is invalid" & vbNewLine & _
                                        "Length is formatted mmss", MsgBoxStyle.OkOnly)
                    Else
                        blnReturnValue = True
                    End If
                Else
                    Call DisplayMessagebox(Me.Text, "The length entered is invalid" & vbNewLine & _
                       "Length is formatted mmss", MsgBoxStyle.OkOnly)
                End If
            End If
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try

        Return blnReturnValue

    End Function

    ''' <summary>
    ''' A track number may be blank, or one or two characters that are numeric and not below zero.
    ''' For example, "7" and "99" pass, "100" fails on length and "-1" fails on sign. Each rejection
    ''' shows the same message and returns False.
    ''' </summary>
    Private Function ValidateNumeric(ByVal [Text] As String) As Boolean

        Dim blnReturnValue As Boolean = False

        Try
            If Len(Trim([Text])) = 0 Then
                blnReturnValue = True
            Else

                If Len([Text]) > 2 Then
                    Call DisplayMessagebox(Me.Text, "The track number entered is invalid" & vbNewLine & _
                        "Track number must be blank or between 0-99", MsgBoxStyle.OkOnly)
                Else


                    If IsNumeric([Text]) = True Then

                        If CType([Text], Integer) < 0 Then
                            Call DisplayMessagebox(Me.Text, "The track number entered is invalid" & vbNewLine & _
                                          "Track number must be blank or between 0-99", MsgBoxStyle.OkOnly)
                        Else
                            blnReturnValue = True

                        End If
                    Else
                        Call DisplayMessagebox(Me.Text, "The track number entered is invalid" & vbNewLine & _
                         "Track number must be blank or between 0-99", MsgBoxStyle.OkOnly)
                    End If
                End If
            End If

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try

        Return blnReturnValue

    End Function

    ''' <summary>
    ''' Applies a context-menu choice to every disc grid, so a choice made on one tab reaches all of
    ''' them. Only the first call may show error messages, so a problem is reported once rather than
    ''' once per tab. Clicks on items that are not menu items, such as separators, are ignored.
    ''' </summary>
    Private Sub cmsMaintainDisc_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsItunesMaintainAlbum.ItemClicked


        Dim blnShowErrorMessages As Boolean = False
        Dim clsClickedMenuItem As Object

        Dim Tb As System.Windows.Forms.TabPage
        Dim dgvMaintainDisc As System.Windows.Forms.DataGridView

        Try

            clsClickedMenuItem = e.ClickedItem

            If clsClickedMenuItem.GetType.Name = "ToolStripMenuItem" Then
            Else
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            blnShowErrorMessages = True

            For Each Tb In Me.tabDiscs.TabPages
                dgvMaintainDisc = Tb.Controls("dgvMaintainCatalogueAlbum" & Tb.Name)
                Call GenericContextMenuClick(dgvMaintainDisc, "dgvMaintainCatalogueAlbum", blnShowErrorMessages, sender, e)
                blnShowErrorMessages = False
            Next


            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Shared handler for the disc-name boxes. It writes to the selected tab's caption, which
    ''' AddAlbumToCatalogue later stores as the disc name, and it rechecks Save, which depends on
    ''' that tab's name.
    ''' </summary>
    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Me.tabDiscs.SelectedTab.Text = sender.text
            Call EnableSaveButtons()

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Splits a credit string into names and the roles that join them, using each record of
    ''' rsItunesRole as a possible separator. Each pass searches the remaining text, ignoring case,
    ''' for every role and keeps the earliest match. The text before the match becomes a name, and
    ''' the text after it is searched on the next pass. Each role is paired with the name that
    ''' follows it, so the first name gets an empty role. Results are appended to the lists passed
    ''' ByRef.
    ''' </summary>
    Private Sub SplitByRole(ByVal StringToSplit As String, ByRef arrNames As ArrayList, ByRef arrRoles As ArrayList)

        Dim blnFinished As Boolean
        Dim intPreviousRoleStart As Integer
        Dim intNextRoleStart As Integer
        Dim intPreviousRoleLength As Integer
        Dim strNextName As String
        Dim strNextRole As String

        Try
            'Reset values
            intPreviousRoleStart = 0
            intPreviousRoleLength = 0
            blnFinished = False
            intNextRoleStart = 0
            strNextName = ""
            strNextRole = ""

            StringToSplit = Trim(StringToSplit)

            While Len(StringToSplit) > 0 And blnFinished = False


                'reset values
                intPreviousRoleStart = 0
                intPreviousRoleLength = 0

                If rsItunesRole.RecordCount > 0 Then
                    rsItunesRole.MoveFirst()
                End If

                While rsItunesRole.EOF = False

                    ' A role that starts with a space must also be followed by a space in the
                    ' text, so it matches only where a word ends after it. Other roles, such as
                    ' ones starting with a comma, can match anywhere.
                    If Mid(rsItunesRole.Fields("Name").Value, 1, 1) = " " Then
                        'The name needs to start with a space
                        intNextRoleStart = InStr(UCase(StringToSplit), UCase(rsItunesRole.Fields("Name").Value & " "))
                    Else
                        'Allows for role to begin with ,
                        intNextRoleStart = InStr(UCase(StringToSplit), UCase(rsItunesRole.Fields("Name").Value))
                    End If

                    If intNextRoleStart > 0 Then
                        ' Keeps the earliest match. When two roles match at the same position, the
                        ' record reached first is kept, because the test is strictly less than.
                        If intNextRoleStart < intPreviousRoleStart Or intPreviousRoleStart = 0 Then
                            intPreviousRoleStart = intNextRoleStart
                            intPreviousRoleLength = Len(rsItunesRole.Fields("Name").Value)

                        End If
                    End If
                    rsItunesRole.MoveNext()
                End While

                ' With a role record " and", the text "A and B" matches at position 2 with length
                ' 4. "A" is added with role "", the role becomes "and", and the text becomes " B".
                ' The next pass finds no role, so "B" is added with role "and" and the loop ends.
                If intPreviousRoleStart > 0 Then
                    strNextName = Trim(Mid(StringToSplit, 1, intPreviousRoleStart - 1))
                Else
                    strNextName = Trim(StringToSplit)
                    blnFinished = True
                End If


                'add name to array name
                If Len(Trim(strNextName)) > 0 Then
                    ' A lone "The" found between roles is attached to the previous name as a
                    ' suffix, so "Example" becomes "Example, The". No new name or role entry is
                    ' added for it.
                    If Trim(strNextName) = "The" Then
                        arrNames(arrNames.Count - 1) = arrNames(arrNames.Count - 1) & ", " & "The"
                    Else
                        arrNames.Add(strNextName)
                        arrRoles.Add(strNextRole)

                    End If
                End If


                'Store the next role
                If intPreviousRoleStart > 0 Then
                    ' The role's trimmed text is carried forward and paired with the next name.
                    ' The text after the role is what the next pass searches.
                    strNextRole = Trim(Mid(StringToSplit, intPreviousRoleStart, intPreviousRoleLength))
                    StringToSplit = Mid(StringToSplit, intPreviousRoleStart + intPreviousRoleLength)
                Else
                    strNextRole = ""
                End If

                strNextName = ""
            End While

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The tab check matters because the header boxes' change events fire while PopulateFields
    ''' fills them, before any tab exists. Save is managed only when there is one album ID, and it
    ''' is enabled when the selected tab's disc name is not blank; with several IDs its state is not
    ''' touched. Add to catalogue needs both the album artist and the album name to be non-blank.
    ''' </summary>
    Private Sub EnableSaveButtons()

        Dim txtName As System.Windows.Forms.TextBox

        Try
            If Me.tabDiscs.TabCount > 0 Then
                txtName = Me.tabDiscs.SelectedTab.Controls("txtName" & Me.tabDiscs.SelectedTab.Name)

                If arrItunesAlbumID.Length = 1 Then
                    If Len(Trim(txtName.Text)) > 0 Then
                        Me.btnSave.Enabled = True
                    Else
                        Me.btnSave.Enabled = False
                    End If
                End If
            End If

            If Len(Trim(txtArtistName.Text)) > 0 And Len(Trim(Me.txtName.Text)) > 0 Then
                Me.btnAddToCatalogue.Enabled = True
            Else
                Me.btnAddToCatalogue.Enabled = False
            End If
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites the Artist cell of every row in the selected disc's grid with the album artist;
    ''' other discs are unchanged. When cataloguing, a blank Artist already falls back to the album
    ''' artist, so this matters for rows that hold other artists.
    ''' </summary>
    Private Sub btnTrackArtistChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTrackArtistChange.Click
        Dim dgvMaintainAlbum As System.Windows.Forms.DataGridView
        Dim dgrRow As DataGridViewRow

        Try
            dgvMaintainAlbum = Me.tabDiscs.SelectedTab.Controls("dgvMaintainCatalogueAlbum" & Me.tabDiscs.SelectedTab.Name)

            For Each dgrRow In dgvMaintainAlbum.Rows
                dgrRow.Cells("Artist").Value = Trim(txtArtistName.Text)
            Next
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnAddToCatalogue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddToCatalogue.Click

        Try
            Me.Cursor = Cursors.WaitCursor
            Call CatalogueAlbum()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' SaveAlbum catches its own errors, so the form closes after it returns in either
            ' case.
            Call SaveAlbum()
            Me.Close()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Try
            Me.Cursor = Cursors.WaitCursor
            Me.Close()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The source albums are deleted and the form closed only when AddAlbumToCatalogue returns
    ''' True, so a failed catalogue leaves the imported records in place. blnCatalgoueAlbumChanged
    ''' is set in every case.
    ''' </summary>
    Private Sub CatalogueAlbum()

        Try

            Select Case strCatalogueAlbumMode
                Case "iTunes Music Library"
                    If AddAlbumToCatalogue() = True Then
                        DeleteITunesAlbumsAddedToCatalogue()
                        Me.Close()
                    End If
                Case "MP3 / WMA"
                    If AddAlbumToCatalogue() = True Then
                        DeleteMP3AlbumsAddedToCatalogue()
                        Me.Close()
                    End If
            End Select
            blnCatalgoueAlbumChanged = True
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the edits back to the source tables for the current mode and sets
    ''' blnCatalgoueAlbumChanged. Unlike cataloguing, nothing is deleted.
    ''' </summary>
    Private Sub SaveAlbum()

        Try

            Select Case strCatalogueAlbumMode
                Case "iTunes Music Library"
                    Call SaveItunesAlbum()
                Case "MP3 / WMA"
                    Call SaveMP3Album()
            End Select
            blnCatalgoueAlbumChanged = True
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the edited album into the catalogue and returns True once every disc and row has been
    ''' written. It returns False when no artist type can be found or when an exception reaches
    ''' ErrorProcess; records created before the failure remain. Lookups use the shared recordsets'
    ''' Filter, which is cleared after each use so later lookups see all rows. New IDs come back
    ''' through intSelectedItemID or through the ID of the object passed in.
    ''' </summary>
    Private Function AddAlbumToCatalogue() As String

        Dim blnAddAlbum As String = False
        Dim intArtistRoleID() As Integer
        Dim arrArtistRoles As ArrayList
        Dim arrArtistNames As ArrayList
        Dim arrComposerNames As ArrayList
        Dim arrComposerRoles As ArrayList
        Dim arrTrackArtistNames As ArrayList
        Dim arrTrackArtistRoles As ArrayList

        Dim intArtistID() As Integer
        Dim intComposerRoleID() As Integer
        Dim intComposerID() As Integer
        Dim intCount As Integer = 0
        Dim intTrackArtistID() As Integer
        Dim intTrackArtistRoleID() As Integer

        Dim intArtistTypeID As Integer = 0
        Dim intMediaID As Integer = 0
        Dim intGenreID As Integer = 0
        Dim intAlbumID As Integer = 0
        Dim intDiscID As Integer = 0
        Dim strArtistCheck As String = ""


        Dim tabAlbum As System.Windows.Forms.TabPage
        Dim clsMediaType As clsMediaType
        Dim chkBonusDisc As System.Windows.Forms.CheckBox
        Dim dgvAlbum As System.Windows.Forms.DataGridView
        Dim rowAlbum As System.Windows.Forms.DataGridViewRow
        Dim clsSelectedDisc As clsDisc
        Dim intSelectedSongID As Integer = 0
        Dim strSortName As String = ""
        Dim strFullName As String = ""

        Try


            arrArtistNames = New ArrayList
            arrArtistRoles = New ArrayList
            arrTrackArtistNames = New ArrayList
            arrTrackArtistRoles = New ArrayList
            arrComposerNames = New ArrayList
            arrComposerRoles = New ArrayList

            intCount = 0
            intArtistTypeID = 0
            intMediaID = 0
            intGenreID = 0
            intAlbumID = 0
            intDiscID = 0
            strArtistCheck = ""

            ' The artist type is the one marked Default, or else the first by name, or else one
            ' the user is asked to create. Every new artist made below gets this type.
            rsArtistType.Filter = "Default = true"
            If rsArtistType.RecordCount > 0 Then
                intArtistTypeID = rsArtistType.Fields("ID").Value
            End If
            rsArtistType.Filter = adFilterNone

            If intArtistTypeID = 0 Then
                If rsArtistType.RecordCount > 0 Then
                    rsArtistType.Sort = "Name"
                    intArtistTypeID = rsArtistType.Fields("ID").Value
                Else
                    'There is no artist type so create one
                    strSelectGenericType = "Artist_Type"
                    strSelectGenericMode = "Add"
                    Call OpenForm(frmMaintainArtistType)
                    ' After the artist type form closes, a non-empty recordset is taken to mean
                    ' one was created, and its ID is read from intSelectedItemID.
                    If rsArtistType.RecordCount > 0 Then
                        intArtistTypeID = intSelectedItemID
                    Else
                        Call DisplayMessagebox(Me.Text, "Cannot catalogue album" & vbNewLine & "There is no artist type to select for the artist", MsgBoxStyle.OkOnly)
                        Return False
                    End If
                End If
            End If


            'check if artist exists
            rsArtist.Filter = "Name = '" & FormatApostrophe(Trim(Me.txtArtistName.Text)) & "' or SortName = '" & FormatApostrophe(Trim(Me.txtArtistName.Text)) & "'"
            If rsArtist.RecordCount > 0 Then
                'create array for single artist
                ReDim intArtistID(0)
                ReDim intArtistRoleID(0)
                intArtistRoleID(0) = 0
                intArtistID(0) = rsArtist.Fields("Id").Value
            Else

                'Split artist name into different artists
                Call SplitByRole(Trim(txtArtistName.Text), arrArtistNames, arrArtistRoles)

                'Loop through result array to find possible artist roles
                ReDim intArtistRoleID(arrArtistRoles.Count - 1)
                For intCount = 0 To arrArtistRoles.Count - 1 Step 1

                    If Len(Trim(arrArtistRoles(intCount))) > 0 Then
                        rsArtistRole.Filter = "Name = '" & FormatApostrophe(Trim(arrArtistRoles(intCount))) & "'"
                        If rsArtistRole.RecordCount > 0 Then
                            'Add new ID to artist roles array
                            intArtistRoleID(intCount) = rsArtistRole.Fields("ID").Value
                        Else
                            'Create new role
                            Call MaintainSingleFieldData("Artist_Role", 0, Mid(arrArtistRoles(intCount), 1, 50))
                            intArtistRoleID(intCount) = intSelectedItemID
                        End If
                    Else
                        'Use blank role
                        intArtistRoleID(intCount) = 0
                    End If

                Next

                rsArtistRole.Filter = adFilterNone

                'Loop through result array to find possible artists
                ReDim intArtistID(arrArtistNames.Count - 1)
                For intCount = 0 To arrArtistNames.Count - 1 Step 1
                    rsArtist.Filter = "Name = '" & FormatApostrophe(Trim(arrArtistNames(intCount))) & "' or SortName = '" & FormatApostrophe(Trim(arrArtistNames(intCount))) & "'"
                    If rsArtist.RecordCount > 0 Then
                        'Add ID to artist array
                        intArtistID(intCount) = rsArtist.Fields("ID").Value
                    Else
                        ' An unmatched name becomes a new artist of the chosen type. Its name is
                        ' capped at 100 characters, its sort name comes from
                        ' EvaluateArtistNameText, and image folders are created for its new ID.
                        ResetArtistClass(clsSelectedArtist)
                        clsSelectedArtist.FK_TypeID = intArtistTypeID
                        clsSelectedArtist.Name = Mid(Trim(arrArtistNames(intCount)), 1, 100)
                        'default sort name so no articles like the,a, or an come first
                        clsSelectedArtist.Sortname = EvaluateArtistNameText(clsSelectedArtist.Name, intArtistTypeID)
                        strMaintainArtistMode = "Add"
                        Call MaintainArtistRecord(clsSelectedArtist)
                        'Create new artist
                        intArtistID(intCount) = clsSelectedArtist.ID
                        Call CreateImageDirectories(clsSelectedArtist.ID, "")
                    End If
                Next
                Call ResetArtistClass(clsSelectedArtist)
                strMaintainArtistMode = ""
            End If
            rsArtist.Filter = adFilterNone
            rsArtistRole.Filter = adFilterNone

            ' Media is found in two steps. First comes the media type named iTunes or MP3, created
            ' with the alternate-row colour if it is missing. Then comes a media record of that
            ' type: the first by name, or a newly created one. intMediaID holds the type ID until
            ' the media ID replaces it.
            Select Case strCatalogueAlbumMode
                Case "iTunes Music Library"
                    'Does media type exist
                    rsMediaType.Filter = "Name = 'iTunes'"
                    If rsMediaType.RecordCount > 0 Then
                        intMediaID = rsMediaType.Fields("ID").Value
                    Else
                        'create media type
                        clsMediaType = New clsMediaType
                        clsMediaType.DataGridRowHighlightColour = RGB_ToString(clrAlternateRow.R, clrAlternateRow.G, clrAlternateRow.B)
                        clsMediaType.ImageLocation = ""
                        clsMediaType.Name = "iTunes"
                        Call MaintainMediaTypeRecord(clsMediaType)
                        intMediaID = clsMediaType.ID
                    End If

                    rsMediaType.Filter = adFilterNone

                    'Does the media for this type exist
                    rsMedia.Filter = "FK_MediaTypeID = " & CStr(intMediaID)
                    If rsMedia.RecordCount > 0 Then
                        rsMedia.Sort = "Name"
                        intMediaID = rsMedia.Fields("ID").Value
                    Else
                        strSelectGenericMode = "Add"
                        'Create new iTunes media

                        Call MaintainMediaRecord(0, "iTunes", intMediaID, False, False)
                        intMediaID = intSelectedItemID
                    End If
                Case "MP3 / WMA"
                    'Does media type exist
                    rsMediaType.Filter = "Name = 'MP3'"
                    If rsMediaType.RecordCount > 0 Then
                        intMediaID = rsMediaType.Fields("ID").Value
                    Else
                        'create media type
                        clsMediaType = New clsMediaType
                        clsMediaType.DataGridRowHighlightColour = RGB_ToString(clrAlternateRow.R, clrAlternateRow.G, clrAlternateRow.B)
                        clsMediaType.ImageLocation = ""
                        clsMediaType.Name = "MP3"
                        Call MaintainMediaTypeRecord(clsMediaType)
                        intMediaID = clsMediaType.ID
                    End If
                    rsMediaType.Filter = adFilterNone

                    'Does the media for this type exist
                    rsMedia.Filter = "FK_MediaTypeID = " & CStr(intMediaID)
                    If rsMedia.RecordCount > 0 Then
                        rsMedia.Sort = "Name"
                        intMediaID = rsMedia.Fields("ID").Value
                    Else
                        strSelectGenericMode = "Add"
                        'Create new MP3 media

                        Call MaintainMediaRecord(0, "MP3", intMediaID, False, False)
                        intMediaID = intSelectedItemID
                    End If

            End Select

            ' intSelectedItemID and strSelectGenericMode are reset so the genre step reads a fresh
            ' ID.
            intSelectedItemID = 0
            strSelectGenericMode = ""
            rsMedia.Filter = adFilterNone
            'Does the genre exist
            If Len(Trim(txtGenre.Text)) > 0 Then
                rsGenre.Filter = "Name = '" & FormatApostrophe(Trim(txtGenre.Text)) & "'"
                If rsGenre.RecordCount > 0 Then
                    intGenreID = rsGenre.Fields("ID").Value
                Else
                    strSelectGenericMode = "Add"
                    Call MaintainSingleFieldData("Genre", 0, Mid(Trim(txtGenre.Text), 1, 50))
                    intGenreID = intSelectedItemID
                End If
                intSelectedItemID = 0
                strSelectGenericMode = ""
                rsGenre.Filter = adFilterNone
            Else
                'Use blank genre
                intGenreID = 0
            End If

            ' The album is stored with the album-level artists and roles built above. Its new ID
            ' is read back from clsSelectedAlbum and attached to every disc. The blank year entry
            ' stores an empty year.
            Call ResetAlbumClass(clsSelectedAlbum)
            clsSelectedAlbum.FK_MediaID = intMediaID
            clsSelectedAlbum.FK_GenreID = intGenreID
            clsSelectedAlbum.Name = Mid(Trim(Me.txtName.Text), 1, 100)
            clsSelectedAlbum.ReleaseYear = Me.cmbReleaseYear.SelectedItem.ToString
            Call MaintainAlbumRecord(clsSelectedAlbum, clsSelectedAlbum.ID, False, intArtistRoleID, intArtistID)
            intAlbumID = clsSelectedAlbum.ID

            ' Each tab becomes one disc. The disc name comes from the tab caption, which follows
            ' the disc-name box, and the disc also gets the bonus flag and the zero-based Tag as
            ' its sequence.
            For Each tabAlbum In Me.tabDiscs.TabPages


                chkBonusDisc = tabAlbum.Controls("chkBonus" & tabAlbum.Name)

                clsSelectedDisc = New clsDisc
                clsSelectedDisc.ID = 0
                clsSelectedDisc.FK_AlbumID = intAlbumID
                clsSelectedDisc.Name = Mid(Trim(tabAlbum.Text), 1, 100)
                clsSelectedDisc.BonusDisc = chkBonusDisc.Checked
                clsSelectedDisc.Sequence = tabAlbum.Tag
                Call MaintainDiscRecord(clsSelectedDisc)
                ' The disc ID is read from the module-level clsSelectedDisc in modMain, not from
                ' the local object passed to MaintainDiscRecord.
                intDiscID = modMain.clsSelectedDisc.ID

                dgvAlbum = tabAlbum.Controls("dgvMaintainCatalogueAlbum" & tabAlbum.Name)
                For Each rowAlbum In dgvAlbum.Rows

                    'reset values
                    arrTrackArtistRoles = New ArrayList
                    arrTrackArtistNames = New ArrayList
                    arrComposerRoles = New ArrayList
                    arrComposerNames = New ArrayList
                    ReDim intTrackArtistID(0)
                    ReDim intTrackArtistRoleID(0)
                    ReDim intComposerID(0)
                    ReDim intComposerRoleID(0)

                    intSelectedSongID = 0
                    ' A song is linked only when SongName is non-blank; otherwise the track gets
                    ' song ID 0.
                    If Len(Trim(rowAlbum.Cells("SongName").Value)) > 0 Then

                        'does the composer exist
                        rsComposer.Filter = "Name = '" & FormatApostrophe(Trim(rowAlbum.Cells("Composer").Value)) & "' or SortName = '" & FormatApostrophe(Trim(rowAlbum.Cells("Composer").Value)) & "'"
                        If rsComposer.RecordCount > 0 Then
                            ReDim intComposerID(0)
                            ReDim intComposerRoleID(0)
                            intComposerRoleID(0) = 0
                            intComposerID(0) = rsComposer.Fields("Id").Value
                        Else

                            'Composer doesn't exist as whole so try and split it

                            'Split composer into different composers
                            Call SplitByRole(Trim(rowAlbum.Cells("Composer").Value), arrComposerNames, arrComposerRoles)

                            'Loop through result array to find roles
                            ReDim intComposerRoleID(arrComposerRoles.Count - 1)
                            For intCount = 0 To arrComposerRoles.Count - 1 Step 1
                                If Len(Trim(arrComposerRoles(intCount))) > 0 Then

                                    'comma means the iTunes database had a comma with no role
                                    'this causes the composer to be created with a blank role so 
                                    'here the blank role needs to be assigned instead of creating the comma role
                                    If Trim(arrComposerRoles(intCount)) = "," Then
                                        intComposerRoleID(intCount) = 1
                                    Else

                                        rsComposerRole.Filter = "Name = '" & FormatApostrophe(Trim(arrComposerRoles(intCount))) & "'"
                                        If rsComposerRole.RecordCount > 0 Then
                                            'Add new ID to composer roles array
                                            intComposerRoleID(intCount) = rsComposerRole.Fields("ID").Value
                                        Else
                                            Call MaintainSingleFieldData("Composer_Role", 0, Mid(arrComposerRoles(intCount), 1, 50))
                                            intComposerRoleID(intCount) = intSelectedItemID
                                        End If
                                    End If
                                Else
                                    'Use blank role
                                    intComposerRoleID(intCount) = 0
                                End If

                            Next

                            rsComposerRole.Filter = adFilterNone

                            'Loop through result array to find possible composers
                            ReDim intComposerID(arrComposerNames.Count - 1)
                            For intCount = 0 To arrComposerNames.Count - 1 Step 1
                                rsComposer.Filter = "Name = '" & FormatApostrophe(Trim(arrComposerNames(intCount))) & "' or SortName = '" & FormatApostrophe(Trim(arrComposerNames(intCount))) & "'"
                                If rsComposer.RecordCount > 0 Then
                                    'Add ID to composer array
                                    intComposerID(intCount) = rsComposer.Fields("ID").Value
                                Else
                                    strFullName = ""
                                    strSortName = ""

                                    ' A new composer's full name comes from FormatGroup, or from
                                    ' FormatName when FormatGroup returns it unchanged. Its sort
                                    ' name comes from FormatTextBeforeComma applied to that
                                    ' result. All three stored values are cut to 50 characters,
                                    ' and the new ID comes back in intSelectedItemID.
                                    strFullName = FormatGroup(arrComposerNames(intCount))
                                    If strFullName = arrComposerNames(intCount) Then
                                        'Format name - removes commas
                                        strFullName = FormatName(arrComposerNames(intCount))
                                    End If

                                    strSortName = FormatTextBeforeComma(strFullName)


                                    'create new composer
                                    Call MaintainComposerRecord(0, Mid(arrComposerNames(intCount), 1, 50), Mid(strFullName, 1, 50), Mid(strSortName, 1, 50))
                                    intComposerID(intCount) = intSelectedItemID
                                End If
                            Next
                            intSelectedItemID = 0
                        End If
                        rsComposerRole.Filter = adFilterNone
                        rsComposer.Filter = adFilterNone

                        'create song if one doesn't exist
                        Call ResetSongClass(clsSelectedSong)
                        ' The song name is cut to 255 characters and its sort name is made by
                        ' FormatBracketsLast. MaintainSongRecord runs only when ValidateSong
                        ' returns True, and the song ID is read from clsSelectedSong in both
                        ' cases.
                        clsSelectedSong.Name = Mid(rowAlbum.Cells("SongName").Value, 1, 255)
                        clsSelectedSong.SortName = FormatBracketsLast(clsSelectedSong.Name)
                        If ValidateSong(intComposerID, False, True) = True Then
                            strMaintainSongMode = "Add"
                            Call MaintainSongRecord(True, False, intComposerRoleID, intComposerID)
                        End If
                        strMaintainSongMode = ""
                        intSelectedSongID = clsSelectedSong.ID
                    Else
                        intSelectedSongID = 0
                    End If

                    'does the track have an artist
                    If Len(Trim(rowAlbum.Cells("Artist").Value)) > 0 Then
                        strArtistCheck = rowAlbum.Cells("Artist").Value
                    Else
                        strArtistCheck = txtArtistName.Text
                    End If

                    'does the artist exist
                    rsArtist.Filter = "Name = '" & FormatApostrophe(Trim(strArtistCheck)) & "' or SortName = '" & FormatApostrophe(Trim(strArtistCheck)) & "'"
                    If rsArtist.RecordCount > 0 Then
                        ReDim intTrackArtistID(0)
                        ReDim intTrackArtistRoleID(0)
                        intTrackArtistRoleID(0) = 0
                        intTrackArtistID(0) = rsArtist.Fields("Id").Value
                    Else

                        'Artist doesn't exist as whole so try and split it

                        'Split artist name into different artists
                        Call SplitByRole(Trim(strArtistCheck), arrTrackArtistNames, arrTrackArtistRoles)

                        'Loop through result array to find possible artist roles
                        ReDim intTrackArtistRoleID(arrTrackArtistRoles.Count - 1)
                        For intCount = 0 To arrTrackArtistRoles.Count - 1 Step 1

                            If Len(Trim(arrTrackArtistRoles(intCount))) > 0 Then

                                rsArtistRole.Filter = "Name = '" & FormatApostrophe(Trim(arrTrackArtistRoles(intCount))) & "'"
                                If rsArtistRole.RecordCount > 0 Then
                                    'Add new ID to artist roles array
                                    intTrackArtistRoleID(intCount) = rsArtistRole.Fields("ID").Value
                                Else
                                    Call MaintainSingleFieldData("Artist_Role", 0, Mid(Trim(arrTrackArtistRoles(intCount)), 1, 50))
                                    intTrackArtistRoleID(intCount) = intSelectedItemID
                                End If
                            Else
                                'no role so use default blank role
                                intTrackArtistRoleID(intCount) = 0
                            End If

                        Next

                        rsArtistRole.Filter = adFilterNone

                        'Loop through result array to find possible artists
                        ReDim intTrackArtistID(arrTrackArtistNames.Count - 1)
                        For intCount = 0 To arrTrackArtistNames.Count - 1 Step 1
                            rsArtist.Filter = "Name = '" & FormatApostrophe(Trim(arrTrackArtistNames(intCount))) & "' or SortName = '" & FormatApostrophe(Trim(arrTrackArtistNames(intCount))) & "'"
                            If rsArtist.RecordCount > 0 Then
                                'Add ID to artist array
                                intTrackArtistID(intCount) = rsArtist.Fields("ID").Value
                            Else
                                'Create new artist so need to create artist as youre unlikely 
                                'to find an artist from a whole song being split up artist

                                Call ResetArtistClass(clsSelectedArtist)
                                clsSelectedArtist.FK_TypeID = intArtistTypeID
                                clsSelectedArtist.Name = Mid(Trim(arrTrackArtistNames(intCount)), 1, 100)
                                'default sort name so no articles like the,a, or an come first
                                clsSelectedArtist.Sortname = EvaluateArtistNameText(Trim(clsSelectedArtist.Name), intArtistTypeID)
                                strMaintainArtistMode = "Add"
                                Call MaintainArtistRecord(clsSelectedArtist)
                                'Create new artist
                                intTrackArtistID(intCount) = clsSelectedArtist.ID
                                Call CreateImageDirectories(clsSelectedArtist.ID, "")
                            End If
                        Next
                        Call ResetArtistClass(clsSelectedArtist)
                        strMaintainArtistMode = ""
                    End If
                    rsArtist.Filter = adFilterNone
                    rsArtistRole.Filter = adFilterNone


                    'create the track
                    Call ResetTrackVariables()
                    ' The track sequence is the row's position in the grid plus one, so the grid's
                    ' current order becomes the stored order. A blank length is stored as 0, and
                    ' the name is cut to 255 characters.
                    SelectedTrack.FK_AlbumID = intAlbumID
                    SelectedTrack.FK_DiscID = intDiscID
                    SelectedTrack.FK_SongID = intSelectedSongID
                    SelectedTrack.Name = Mid(Trim(rowAlbum.Cells("Name").Value), 1, 255)
                    SelectedTrack.Sequence = rowAlbum.Index + 1
                    SelectedTrack.TrackNo = Trim(rowAlbum.Cells("TrackNo").Value)
                    If Len(Trim(rowAlbum.Cells("Length").Value)) > 0 Then
                        SelectedTrack.Length = Trim(rowAlbum.Cells("Length").Value)
                    Else
                        SelectedTrack.Length = 0
                    End If
                    SelectedTrack.MediaDirectory = Trim(rowAlbum.Cells("MediaDirectory").Value)
                    SelectedTrack.MediaFilename = Trim(rowAlbum.Cells("MediaFileName").Value)

                    Call MaintainTrackRecord(intTrackArtistRoleID, intTrackArtistID, Nothing, Nothing, Nothing, False)

                    'reset values
                    Call ResetSongClass(clsSelectedSong)
                    Call ResetTrackVariables()
                Next

            Next
            ' Reached only after every disc and row has been written; an exception earlier leaves
            ' the result False.
            blnAddAlbum = True

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try

        Return blnAddAlbum

    End Function

    ''' <summary>
    ''' Deletes every source MP3 album listed in arrItunesAlbumID, then clears the filters on the
    ''' MP3 album and track recordsets.
    ''' </summary>
    Private Sub DeleteMP3AlbumsAddedToCatalogue()

        Dim intcount As Integer = 0

        Try

            intcount = 0
            For intcount = 0 To UBound(arrItunesAlbumID) Step 1
                Call DeleteMP3Album(arrItunesAlbumID(intcount))
            Next
            rsMP3Album.Filter = adFilterNone
            rsMP3Track.Filter = adFilterNone
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the header fields back to the first source album, then writes each grid row back to
    ''' its track by TrackID. The album name, genre and year are passed with every track too. The
    ''' album artist and each row's artist and composer are cut to 255 characters.
    ''' </summary>
    Private Sub SaveMP3Album()

        Dim rowTrack As DataGridViewRow
        Dim strName As String
        Dim strGenre As String
        Dim strReleaseYear As String
        Dim tabAlbum As System.Windows.Forms.TabPage
        Dim dgvTrack As System.Windows.Forms.DataGridView

        Try


            strName = Trim(Me.txtName.Text)
            strGenre = Trim(Me.txtGenre.Text)
            strReleaseYear = Me.cmbReleaseYear.SelectedItem.ToString
            Call MaintainMP3AlbumRecord(arrItunesAlbumID(0), strName, Mid(Trim(Me.txtArtistName.Text), 1, 255), strReleaseYear, strGenre)

            For Each tabAlbum In Me.tabDiscs.TabPages
                dgvTrack = Me.tabDiscs.TabPages(0).Controls("dgvMaintainCatalogueAlbum" & tabAlbum.Name)

                'Update track information
                For Each rowTrack In dgvTrack.Rows

                    'update record
                    Call MaintainMP3TrackRecord(rowTrack.Cells("TrackID").Value, rowTrack.Cells("TrackNo").Value, rowTrack.Cells("Name").Value, rowTrack.Cells("SongName").Value, Mid(rowTrack.Cells("Artist").Value, 1, 255), Mid(rowTrack.Cells("Composer").Value, 1, 255), rowTrack.Cells("Length").Value, strName, strGenre, strReleaseYear)

                Next
            Next

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes every source iTunes album listed in arrItunesAlbumID, then clears the filters on the
    ''' iTunes album and track recordsets.
    ''' </summary>
    Private Sub DeleteITunesAlbumsAddedToCatalogue()

        Dim intcount As Integer = 0

        Try

            intcount = 0
            For intcount = 0 To UBound(arrItunesAlbumID) Step 1
                Call DeleteItunesAlbum(arrItunesAlbumID(intcount))
            Next
            rsItunesAlbum.Filter = adFilterNone
            rsItunesTrack.Filter = adFilterNone
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same write-back as SaveMP3Album, but for the iTunes tables: the header goes to the first
    ''' source album, and each row goes to its track by TrackID along with the album name, genre and
    ''' year.
    ''' </summary>
    Private Sub SaveItunesAlbum()

        Dim rowTrack As DataGridViewRow
        Dim strName As String
        Dim strGenre As String
        Dim strReleaseYear As String
        Dim tabAlbum As System.Windows.Forms.TabPage
        Dim dgvTrack As System.Windows.Forms.DataGridView

        Try


            strName = Trim(Me.txtName.Text)
            strGenre = Trim(Me.txtGenre.Text)
            strReleaseYear = Me.cmbReleaseYear.SelectedItem.ToString
            Call MaintainItunesAlbumRecord(arrItunesAlbumID(0), strName, Mid(Trim(Me.txtArtistName.Text), 1, 255), strReleaseYear, strGenre)

            For Each tabAlbum In Me.tabDiscs.TabPages
                dgvTrack = Me.tabDiscs.TabPages(0).Controls("dgvMaintainCatalogueAlbum" & tabAlbum.Name)

                'Update track information
                For Each rowTrack In dgvTrack.Rows

                    'update record
                    Call MaintainItunesTrackRecord(rowTrack.Cells("TrackID").Value, rowTrack.Cells("TrackNo").Value, rowTrack.Cells("Name").Value, rowTrack.Cells("SongName").Value, Mid(rowTrack.Cells("Artist").Value, 1, 255), Mid(rowTrack.Cells("Composer").Value, 1, 255), rowTrack.Cells("Length").Value, strName, strGenre, strReleaseYear)

                Next
            Next

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try

    End Sub

End Class
