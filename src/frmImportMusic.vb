''' <summary>
''' Lets the user pick a source folder, a music file extension and, for a general or artist import,
''' one or more media image keys, then hands these to frmImportStatus through values declared
''' outside this class. Load reads which of the artist, album or disc IDs is set, loads the matching
''' record, titles the form, lays out the controls and fills both grids. Both grids run in virtual
''' mode: each CellValueNeeded handler moves a recordset to the requested row, and the image key
''' grid shows a fixed &lt;All&gt; row at index 0 ahead of the records. btnImport_Click copies the
''' choices into the shared import values, opens the status form, then clears those values and
''' closes.
''' </summary>
Public Class frmImportMusic
    ''' <summary>
    ''' Disconnected recordset built by AddMediaImageKeysToRecordset from frmMain's media image
    ''' list; record n is shown in grid row n+1 because row 0 holds &lt;All&gt;.
    ''' </summary>
    Private rsMediaImageKey As New ADODB.Recordset
    ''' <summary>
    ''' Result slot for GetExistingDirectory, which returns its answer here rather than as a value;
    ''' ChooseDirectoryToImport reads it right after the call.
    ''' </summary>
    Private strExistingDirectory As String = ""
    ''' <summary>
    ''' Shared by both CellValueNeeded handlers so a failed cell lookup is retried once and the flag
    ''' is then reset for the next cell.
    ''' </summary>
    Private blnDatagridError As Boolean = False

    ''' <summary>
    ''' Builds the form hidden and with a wait cursor, and only shows it at the end, so the controls
    ''' are never seen being sized or the grids filling. The artist, album and disc IDs are read
    ''' here but not declared in this class; the first one above zero decides the title and which
    ''' selected-record object is loaded.
    ''' </summary>
    Private Sub frmImportImages_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Me.Visible = False
            Me.Cursor = Cursors.WaitCursor
            Me.Icon = frmMain.Icon
            Me.Cursor = Cursors.WaitCursor
            If intImportMusicArtistID > 0 Then
                PopulateArtistClass(clsSelectedArtist, intImportMusicArtistID)
                Me.Text = "Import Music For Artist - " & clsSelectedArtist.Name
            ElseIf intImportMusicAlbumID > 0 Then
                PopulateAlbumClass(clsSelectedAlbum, intImportMusicAlbumID)
                Me.Text = "Import Music For Album - " & clsSelectedAlbum.Name
            ElseIf intImportMusicDiscID > 0 Then
                PopulateDiscClass(clsSelectedDisc, intImportMusicDiscID)
                ' A disc is titled and located by its parent album, so the album record is loaded
                ' from the disc's foreign key.
                PopulateAlbumClass(clsSelectedAlbum, clsSelectedDisc.FK_AlbumID)
                Me.Text = "Import Music For Disc - " & clsSelectedAlbum.Name & " - " & clsSelectedDisc.Name
            Else
                Me.Text = "Import Music"
            End If
            FormatForm(Me)
            SizeAndPositionControls()
            SetTooltipText()
            PopulateDataGridView()
            ' Starts from the stored import directory; album and disc imports overwrite this below
            ' with a folder picked through the dialog.
            txtDirectoryToImport.Text = clsReferenceData.ImportMusic_DirectoryToImport
            dlgFileBrowser.Description = "Select the directory to import music from."
            If intImportMusicAlbumID > 0 Then
                lblDirectoryToImport.Text = "Directory of album"
                ' The album name is appended straight onto the stored directory, so that directory
                ' must end with a separator; this folder check only changes the dialog prompt, as
                ' ChooseDirectoryToImport copes with a missing folder itself.
                If System.IO.Directory.Exists(clsReferenceData.ImportMusic_DirectoryToImport & ReplaceIllegalFileCharacters(clsSelectedAlbum.Name)) = True Then
                    dlgFileBrowser.Description = "Select the directory to import the album music from."
                End If
                ' Opens the folder browser at once. For example, with a stored directory D:\Music\
                ' and an album named Live, the start path is D:\Music\Live; if that folder is
                ' missing the dialog opens at D:\Music.
                txtDirectoryToImport.Text = ChooseDirectoryToImport(clsReferenceData.ImportMusic_DirectoryToImport & ReplaceIllegalFileCharacters(clsSelectedAlbum.Name))
                ' An empty result means the dialog was not confirmed, so the album import is
                ' abandoned and the form closes.
                If Len(txtDirectoryToImport.Text) = 0 Then
                    Me.Close()
                End If
            End If
            If intImportMusicDiscID > 0 Then
                lblDirectoryToImport.Text = "Directory of disc"
                dlgFileBrowser.Description = "Select the directory to import the disc music from."
                ' Disc imports also start from the album's folder, since clsSelectedAlbum was
                ' loaded from the disc's album ID above.
                txtDirectoryToImport.Text = ChooseDirectoryToImport(clsReferenceData.ImportMusic_DirectoryToImport & ReplaceIllegalFileCharacters(clsSelectedAlbum.Name))
                If Len(txtDirectoryToImport.Text) = 0 Then
                    Me.Close()
                End If
            End If
            ' Runs after every path assignment so the Import button reflects the final directory
            ' text.
            EnableButtons()
            txtDirectoryToImport.Focus()
            ' Places the caret after the last character of the path.
            txtDirectoryToImport.SelectionStart = Len(txtDirectoryToImport.Text)
            CenterToParent()
            Me.Cursor = Cursors.Default
            Me.Visible = True
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Places every control at a fixed pixel size with a 7-pixel gap, each one positioned from the
    ''' one before it, then sizes the form to end 7 pixels below the buttons. For example the
    ''' directory text box starts at 7 + 164 + 7 = 178 and the browse button at 178 + 184 + 7 = 369.
    ''' </summary>
    Private Sub SizeAndPositionControls()
        ' ----------------------------------------------------------------------------------------------------
        ' This is the order in which items are sized and positioned, as this is the order
        ' they are displayed on the screen, left to right, top to bottom.
        ' ----------------------------------------------------------------------------------------------------
        Try
            Me.Width = 441

            ' Leaves a 7-pixel margin on both sides of the frame.
            fraImportMusic.Width = Me.ClientSize.Width - 14
            fraImportMusic.Left = 7
            fraImportMusic.Top = 3

            ' ----------------------------------------------------------------------------------------------------
            ' Directory To Import
            ' ----------------------------------------------------------------------------------------------------
            lblDirectoryToImport.Top = 15
            lblDirectoryToImport.Left = 7
            lblDirectoryToImport.Width = 164
            lblDirectoryToImport.Height = 21
            lblDirectoryToImport.TextAlign = ContentAlignment.MiddleRight
            txtDirectoryToImport.Top = 15
            txtDirectoryToImport.Width = 184
            txtDirectoryToImport.Height = 21
            txtDirectoryToImport.Left = lblDirectoryToImport.Left + lblDirectoryToImport.Width + 7
            ' MaxLength limits what the user types; the path from the folder browser is assigned
            ' through Text.
            txtDirectoryToImport.MaxLength = 50
            btnBrowseDirectory.Width = 24
            btnBrowseDirectory.Height = 24
            btnBrowseDirectory.Top = 15
            btnBrowseDirectory.Left = txtDirectoryToImport.Left + txtDirectoryToImport.Width + 7

            ' ----------------------------------------------------------------------------------------------------
            ' Music Format
            ' ----------------------------------------------------------------------------------------------------
            lblMusicFormat.Top = txtDirectoryToImport.Top + txtDirectoryToImport.Height + 7
            lblMusicFormat.Left = 7
            lblMusicFormat.Width = 164
            lblMusicFormat.Height = 21
            lblMusicFormat.TextAlign = ContentAlignment.MiddleRight
            dgvMusicFormat.Top = txtDirectoryToImport.Top + txtDirectoryToImport.Height + 7
            dgvMusicFormat.Width = 184
            dgvMusicFormat.Height = 133
            dgvMusicFormat.Left = lblMusicFormat.Left + lblMusicFormat.Width + 7

            ' The image key grid applies only to general and artist imports; album and disc
            ' imports hide it and end the frame below the music format grid, giving a frame height
            ' of 43 + 133 + 7 = 183 instead of 183 + 133 + 7 = 323.
            If intImportMusicAlbumID = 0 And intImportMusicDiscID = 0 Then
                ' ----------------------------------------------------------------------------------------------------
                ' Image Key
                ' ----------------------------------------------------------------------------------------------------
                lblMediaType.Top = dgvMusicFormat.Top + dgvMusicFormat.Height + 7
                lblMediaType.Left = 7
                lblMediaType.Width = 164
                lblMediaType.Height = 21
                lblMediaType.TextAlign = ContentAlignment.MiddleRight
                dgvImageKey.Top = dgvMusicFormat.Top + dgvMusicFormat.Height + 7
                dgvImageKey.Width = 184
                dgvImageKey.Height = 133
                dgvImageKey.Left = lblMediaType.Left + lblMediaType.Width + 7
                fraImportMusic.Height = dgvImageKey.Top + dgvImageKey.Height + 7
            Else
                dgvImageKey.Visible = False
                lblMediaType.Visible = False
                fraImportMusic.Height = dgvMusicFormat.Top + dgvMusicFormat.Height + 7
            End If

            ' ----------------------------------------------------------------------------------------------------
            ' Buttons
            ' ----------------------------------------------------------------------------------------------------
            btnImport.Width = 57
            btnCancel.Width = 57
            btnCancel.Height = 24
            btnImport.Height = 24
            ' 134 is the two 57-pixel buttons plus the 20-pixel gap, so the pair is centred: (441
            ' - 134) / 2 = 153.5, which rounds to 154 when stored, putting Cancel at 154 + 77 =
            ' 231.
            btnImport.Left = ((Me.Width - 134) / 2)
            btnCancel.Left = btnImport.Left + 57 + 20
            btnImport.Top = fraImportMusic.Top + fraImportMusic.Height + 7
            btnCancel.Top = btnImport.Top
            ' Adds the border and caption height because Height is the outer size while the tops
            ' are client coordinates; with the image key grid shown the buttons sit at 3 + 323 + 7
            ' = 333.
            Me.Height = btnImport.Top + btnImport.Height + 7 + BorderSize + SystemInformation.CaptionHeight
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub SetTooltipText()
        Try
            ttp.SetToolTip(txtDirectoryToImport, "Folder to import")
            ttp.SetToolTip(btnBrowseDirectory, "Browse")
            ttp.SetToolTip(btnImport, "Import")
            ttp.SetToolTip(btnCancel, "Cancel")
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Collects the chosen image keys and format, stores them with the directory and import type in
    ''' values declared outside this class, then opens frmImportStatus through OpenForm. The four ID
    ''' checks are separate If blocks; each block that matches clears the shared strings after
    ''' OpenForm and closes this form.
    ''' </summary>
    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click

        Dim strMediaImageKey() As String
        Try
            Dim intCT As Short = 0, intImageKeyCounter As Short = 0
            Me.Cursor = Cursors.WaitCursor
            ' Sizes the array to the number of selected rows; with none selected the upper bound
            ' is -1 and the array is empty. When <All> is selected its Name cell gives the text
            ' <All>, which is passed on like any other key.
            ReDim strMediaImageKey(dgvImageKey.SelectedRows.Count - 1)
            For intCT = 0 To dgvImageKey.SelectedRows.Count - 1
                strMediaImageKey(intCT) = dgvImageKey.SelectedRows(intCT).Cells("Name").Value
            Next
            If intImportMusicArtistID > 0 Then
                strImportType = "Import Music For Artist"
                strImportDirectory = txtDirectoryToImport.Text
                ' Only the first selected music format row is used; PopulateDataGridView selects
                ' row 0 at load so a row is there to read.
                strImportMusicFormat = dgvMusicFormat.SelectedRows(0).Cells("FileExtension").Value
                ' The artist and general imports pass image keys; album and disc imports do not,
                ' matching the hidden image key grid in those modes.
                ReDim arrImportImageKey(UBound(strMediaImageKey))
                arrImportImageKey = strMediaImageKey
                ' Reloads the artist record just before the status form opens, and
                ' ResetArtistClass clears it afterwards.
                PopulateArtistClass(clsSelectedArtist, intImportMusicArtistID)
                OpenForm(frmImportStatus)
                ResetArtistClass(clsSelectedArtist)
                strImportType = ""
                strImportDirectory = ""
                strImportMusicFormat = ""
                ReDim strMediaImageKey(0)
                Me.Cursor = Cursors.Default
                Me.Close()
            End If
            If intImportMusicAlbumID > 0 Then
                strImportType = "Import Music For Album"
                strImportDirectory = txtDirectoryToImport.Text
                strImportMusicFormat = dgvMusicFormat.SelectedRows(0).Cells("FileExtension").Value
                PopulateAlbumClass(clsSelectedAlbum, intImportMusicAlbumID)
                OpenForm(frmImportStatus)
                ResetAlbumClass(clsSelectedAlbum)
                strImportType = ""
                strImportDirectory = ""
                strImportMusicFormat = ""
                Me.Cursor = Cursors.Default
                Me.Close()
            End If
            If intImportMusicDiscID > 0 Then
                strImportType = "Import Music For Disc"
                strImportDirectory = txtDirectoryToImport.Text
                strImportMusicFormat = dgvMusicFormat.SelectedRows(0).Cells("FileExtension").Value
                PopulateDiscClass(clsSelectedDisc, intImportMusicDiscID)
                ' A disc import needs both the disc and its album loaded, and both are reset
                ' afterwards.
                PopulateAlbumClass(clsSelectedAlbum, clsSelectedDisc.FK_AlbumID)
                OpenForm(frmImportStatus)
                ResetAlbumClass(clsSelectedAlbum)
                ResetDiscClass(clsSelectedDisc)
                strImportType = ""
                strImportDirectory = ""
                strImportMusicFormat = ""
                Me.Cursor = Cursors.Default
                Me.Close()
            End If
            ' General import: no artist, album or disc ID is set.
            If intImportMusicAlbumID = 0 And intImportMusicArtistID = 0 And intImportMusicDiscID = 0 Then
                strImportType = "Import Music"
                strImportDirectory = txtDirectoryToImport.Text
                strImportMusicFormat = dgvMusicFormat.SelectedRows(0).Cells("FileExtension").Value
                ReDim arrImportImageKey(UBound(strMediaImageKey))
                arrImportImageKey = strMediaImageKey
                OpenForm(frmImportStatus)
                ResetArtistClass(clsSelectedArtist)
                strImportType = ""
                strImportDirectory = ""
                strImportMusicFormat = ""
                ReDim strMediaImageKey(0)
                ' Only the general import saves the chosen folder as the new default directory,
                ' then flags the import music settings for reload and calls LoadReferenceData.
                MaintainReferenceData("ImportMusic", "DirectoryToImport", "", txtDirectoryToImport.Text)
                ReferencesToLoad.LoadImportMusicSettings = True
                LoadReferenceData(False)
                Me.Cursor = Cursors.Default
                Me.Close()
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Import stays disabled until the directory box holds at least one character; no check is made
    ''' here that the folder exists.
    ''' </summary>
    Private Sub EnableButtons()
        Try
            If Len(txtDirectoryToImport.Text) > 0 Then
                btnImport.Enabled = True
            Else
                btnImport.Enabled = False
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnBrowseDirectory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseDirectory.Click
        Try
            ' The trimmed box text is the dialog's start point; an unconfirmed dialog returns an
            ' empty string and leaves the box unchanged.
            Dim strDirectory As String = ChooseDirectoryToImport(Trim(txtDirectoryToImport.Text))
            If Len(Trim(strDirectory)) > 0 Then
                txtDirectoryToImport.Text = Trim(strDirectory)
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the folder browser at the closest existing point to strDirectory and returns the
    ''' chosen path with a trailing backslash, or an empty string if the user does not press OK.
    ''' Example: for D:\Music\Live where Live is missing but drive D: exists, GetExistingDirectory
    ''' walks up and the dialog opens at D:\Music.
    ''' </summary>
    Private Function ChooseDirectoryToImport(ByVal strDirectory As String) As String
        ChooseDirectoryToImport = ""
        Try
            If Len(strDirectory) > 0 Then
                If System.IO.Directory.Exists(strDirectory) = True Then
                    dlgFileBrowser.SelectedPath = strDirectory
                ElseIf System.IO.Directory.Exists(System.IO.Directory.GetDirectoryRoot(strDirectory)) = True Then
                    GetExistingDirectory(strDirectory)
                    dlgFileBrowser.SelectedPath = strExistingDirectory
                Else
                    dlgFileBrowser.SelectedPath = 0
                End If
            Else
                dlgFileBrowser.SelectedPath = 0
            End If
            If dlgFileBrowser.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The value later saved as the default directory thus ends with a separator, which
                ' Load relies on when it appends the album name.
                ChooseDirectoryToImport = dlgFileBrowser.SelectedPath & "\"
            End If
            ' Focus returns to the directory box with the caret at its end once the dialog closes.
            Me.txtDirectoryToImport.Focus()
            txtDirectoryToImport.SelectionStart = Len(txtDirectoryToImport.Text)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function

    ''' <summary>
    ''' Climbs one parent at a time, recursing until a parent exists, and leaves that parent in
    ''' strExistingDirectory; each call clears the field first, so a walk that fails leaves an empty
    ''' string.
    ''' </summary>
    Private Sub GetExistingDirectory(ByVal strDirectory As String)
        strExistingDirectory = ""
        Try
            Dim strTempDirectory As String = ""
            strTempDirectory = System.IO.Directory.GetParent(strDirectory).FullName
            If System.IO.Directory.Exists(strTempDirectory) = True Then
                strExistingDirectory = strTempDirectory
            Else
                GetExistingDirectory(strTempDirectory)
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills both grids: the music format grid from rsMusicFormat and the image key grid from the
    ''' recordset built by AddMediaImageKeysToRecordset, each sorted by the SortField stored for its
    ''' grid in rsDataGridProperties. The image key grid reuses the dgvReportParameters_Name layout
    ''' and sort settings.
    ''' </summary>
    Private Sub PopulateDataGridView()
        Try
            ' ----------------------------------------------------------------------------------------------------
            ' Populate data for the image key data grid.
            ' ----------------------------------------------------------------------------------------------------
            Dim strShowInactive() As String
            Dim strPopulateOnlyFieldNames() As String
            Dim strSpecialRowValue(1) As String

            ' strShowInactive is a single empty entry and only the Name field is populated in both
            ' grids; the special row holds -1 in the first column and <All> in the second.
            strShowInactive = New String() {""}
            strPopulateOnlyFieldNames = New String() {"Name"}
            strSpecialRowValue(0) = "-1"
            strSpecialRowValue(1) = "<All>"

            ' ----------------------------------------------------------------------------------------------------
            ' Populate data for the music format data grid.
            ' ----------------------------------------------------------------------------------------------------
            GenericFormatDatagrid(dgvMusicFormat, dgvMusicFormat.Name, Nothing, False, False, False, True, False, True, True)
            ' rsDataGridProperties is filtered to this grid's Name column to read its sort field;
            ' the filter is cleared at the end of the method.
            rsDataGridProperties.Filter = "DataGridName = '" & dgvMusicFormat.Name & "' and ColumnName = 'Name'"
            rsMusicFormat.Sort = rsDataGridProperties.Fields("SortField").Value
            PopulateJITDataGrid(rsMusicFormat, dgvMusicFormat, dgvMusicFormat.Name, "NormalHeight", strShowInactive, strPopulateOnlyFieldNames, 0, False)

            ' The first format row starts selected so btnImport_Click has a SelectedRows(0) to
            ' read.
            dgvMusicFormat.ClearSelection()
            dgvMusicFormat.Rows(0).Selected = True
            dgvMusicFormat.Rows(0).Cells(1).Selected = True
            ' Virtual mode makes the grid ask dgvMusicFormat_CellValueNeeded for each cell value.
            dgvMusicFormat.VirtualMode = True

            ' Must run before the image key grid is populated, since it builds and opens the
            ' recordset that grid reads.
            AddMediaImageKeysToRecordset()
            GenericFormatDatagrid(dgvImageKey, "dgvReportParameters_Name", Nothing, False, False, False, True, False, True, True)
            ' Several image keys can be picked; dgv_RowEnter keeps <All> apart from the others.
            dgvImageKey.MultiSelect = True
            rsDataGridProperties.Filter = "DataGridName = 'dgvReportParameters_Name' and ColumnName = 'Name'"
            rsMediaImageKey.Sort = rsDataGridProperties.Fields("SortField").Value
            PopulateJITDataGrid(rsMediaImageKey, dgvImageKey, "dgvReportParameters_Name", "NormalHeight", strShowInactive, strPopulateOnlyFieldNames, 0, False)

            ' ----------------------------------------------------------------------------------------------------
            ' Insert the <All> row
            ' ----------------------------------------------------------------------------------------------------
            dgvImageKey.Rows.Insert(0, strSpecialRowValue)

            ' ----------------------------------------------------------------------------------------------------
            ' Highlight the first row, which is the <All> row.
            ' ----------------------------------------------------------------------------------------------------
            dgvImageKey.ClearSelection()
            dgvImageKey.Rows(0).Selected = True
            dgvImageKey.Rows(0).Cells(1).Selected = True
            dgvImageKey.VirtualMode = True
            ' Clears the filter so other code using the shared properties recordset sees all of
            ' its rows again.
            rsDataGridProperties.Filter = ADODB.FilterGroupEnum.adFilterNone
            dgvImageKey.VirtualMode = True

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Grid row r maps to the r-th record: the recordset is rewound and moved forward r places, so
    ''' the work grows with the row index. The column's Name selects the field, so grid column names
    ''' must match recordset field names.
    ''' </summary>
    Private Sub dgvMusicFormat_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles dgvMusicFormat.CellValueNeeded
        ' ----------------------------------------------------------------------------------------------------
        ' Set the value of a particular data grid cell.
        ' ----------------------------------------------------------------------------------------------------
        Try
            ' ----------------------------------------------------------------------------------------------------
            ' If there are zero records in the recordset, then exit, which leaves the datacell empty.
            ' ----------------------------------------------------------------------------------------------------
            If rsMusicFormat.RecordCount = 0 Or blnDataGridClear = True Then
                Exit Sub
            End If

            ' ----------------------------------------------------------------------------------------------------
            ' Move to the requested ROW of the data grid.
            ' ----------------------------------------------------------------------------------------------------
            rsMusicFormat.MoveFirst()
            rsMusicFormat.Move(CType(e.RowIndex, Integer))
            ' ----------------------------------------------------------------------------------------------------
            ' Set the value of the requested data grid cell.
            ' ----------------------------------------------------------------------------------------------------
            e.Value = rsMusicFormat.Fields(sender.Columns(e.ColumnIndex).Name).Value
            blnDatagridError = False
        Catch ex As Exception
            ' Flags the failure so the lookup is repeated only once, from the same row.
            If blnDatagridError = False Then
                blnDatagridError = True
                dgvMusicFormat_CellValueNeeded(sender, e)
            Else
                blnDatagridError = False
            End If
        End Try
    End Sub

    Private Sub dgvMusicFormat_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvMusicFormat.ColumnHeaderMouseClick
        ' ----------------------------------------------------------------------------------------------------
        ' Sort the music format data grid by chosen column.
        ' ----------------------------------------------------------------------------------------------------
        Dim strShowInactive() As String
        Dim strPopulateOnlyFieldNames() As String
        Try
            strShowInactive = New String() {""}
            strPopulateOnlyFieldNames = New String() {"Name"}
            If e.Button = MouseButtons.Left Then
                ' Using the column index as the user clicks on the column header, allows this routine to be used 
                ' with any data grid and column with or without a filter.
                If dgvMusicFormat.Columns(e.ColumnIndex).SortMode = DataGridViewColumnSortMode.Programmatic Then
                    GenericColumnSorting(rsMusicFormat, sender, dgvMusicFormat.Name, sender.columns(e.ColumnIndex))
                    PopulateJITDataGrid(rsMusicFormat, sender, dgvMusicFormat.Name, "NormalHeight", strShowInactive, strPopulateOnlyFieldNames, 0, False)
                    If dgvMusicFormat.RowCount > 0 Then
                        dgvMusicFormat.Rows(0).Selected = True
                        dgvMusicFormat.Rows(0).Cells(e.ColumnIndex).Selected = True
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup as the music format grid, shifted by one because row 0 is the fixed &lt;All&gt;
    ''' row: grid row 3 reads the record reached by Move(2) from the first, which is the third
    ''' record.
    ''' </summary>
    Private Sub dgvImageKey_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles dgvImageKey.CellValueNeeded
        ' ----------------------------------------------------------------------------------------------------
        ' Set the value of a particular data grid cell.
        ' ----------------------------------------------------------------------------------------------------
        Try
            ' ----------------------------------------------------------------------------------------------------
            ' Always show the row with <All>
            ' ----------------------------------------------------------------------------------------------------
            If e.RowIndex = 0 Then
                ' Column 0 gets the -1 ID and every other column the <All> label, matching the
                ' values inserted in PopulateDataGridView.
                If e.ColumnIndex = 0 Then
                    e.Value = "-1"
                Else
                    e.Value = "<All>"
                End If
                Exit Sub
            End If

            ' ----------------------------------------------------------------------------------------------------
            ' If there are zero records in the recordset, then exit, which leaves the datacell empty.
            ' ----------------------------------------------------------------------------------------------------
            If rsMediaImageKey.RecordCount = 0 Or blnDataGridClear = True Then
                Exit Sub
            End If

            ' ----------------------------------------------------------------------------------------------------
            ' Move to the requested ROW of the data grid.
            ' ----------------------------------------------------------------------------------------------------
            rsMediaImageKey.MoveFirst()
            rsMediaImageKey.Move(CType(e.RowIndex - 1, Integer))
            ' ----------------------------------------------------------------------------------------------------
            ' Set the value of the requested data grid cell.
            ' ----------------------------------------------------------------------------------------------------
            e.Value = rsMediaImageKey.Fields(sender.Columns(e.ColumnIndex).Name).Value
            blnDatagridError = False
        Catch ex As Exception
            ' A first failure retries the same cell once; a second failure resets the flag and
            ' leaves the cell empty.
            If blnDatagridError = False Then
                blnDatagridError = True
                dgvImageKey_CellValueNeeded(sender, e)
            Else
                blnDatagridError = False
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Re-sorts the image key recordset and repopulates the grid under the borrowed
    ''' dgvReportParameters_Name settings, then restores the first row's selection.
    ''' </summary>
    Private Sub dgvImageKey_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvImageKey.ColumnHeaderMouseClick
        ' ----------------------------------------------------------------------------------------------------
        ' Sort the image key data grid by chosen column.
        ' ----------------------------------------------------------------------------------------------------
        Dim strShowInactive() As String
        Dim strPopulateOnlyFieldNames() As String
        Try
            strShowInactive = New String() {""}
            strPopulateOnlyFieldNames = New String() {"Name"}
            If e.Button = MouseButtons.Left Then
                ' Using the column index as the user clicks on the column header, allows this routine to be used 
                ' with any data grid and column with or without a filter.
                If dgvImageKey.Columns(e.ColumnIndex).SortMode = DataGridViewColumnSortMode.Programmatic Then
                    GenericColumnSorting(rsMediaImageKey, sender, "dgvReportParameters_Name", sender.columns(e.ColumnIndex))
                    PopulateJITDataGrid(rsMediaImageKey, sender, "dgvReportParameters_Name", "NormalHeight", strShowInactive, strPopulateOnlyFieldNames, 0, False)
                    ' Adds one row after repopulating, in step with the insert
                    ' PopulateDataGridView makes; CellValueNeeded serves row 0 as <All> and shows
                    ' record n in row n+1.
                    dgvImageKey.Rows.Add()
                    If dgvImageKey.RowCount > 0 Then
                        ' Row 0 is <All> here, so sorting resets the selection to all image keys.
                        dgvImageKey.Rows(0).Selected = True
                        dgvImageKey.Rows(0).Cells(e.ColumnIndex).Selected = True
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Both grids share this handler; ReselectDataGridRow receives the clicked grid.
    ''' </summary>
    Private Sub dgv_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvImageKey.MouseClick, _
                                                                                                                dgvMusicFormat.MouseClick
        Try
            ReselectDataGridRow(sender)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub dgv_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvImageKey.CellDoubleClick, _
                                                                                                                dgvMusicFormat.CellDoubleClick
        Try
            ReselectDataGridRow(sender)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Records the index of the first selected row in intCtrlSelectedRow, a value not declared in
    ''' this class, before the mouse press changes the selection; an empty grid or one with nothing
    ''' selected leaves it unchanged.
    ''' </summary>
    Private Sub dgv_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvImageKey.CellMouseDown, _
                                                                                                                            dgvMusicFormat.CellMouseDown
        Try
            If sender.rowcount > 0 Then
                If sender.SelectedRows.count > 0 Then
                    intCtrlSelectedRow = sender.SelectedRows(0).index
                End If
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row painting for both grids is handed to PaintRowWithoutFocusRectangle.
    ''' </summary>
    Private Sub dgv_RowPrePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) Handles dgvImageKey.RowPrePaint, _
                                                                                                                dgvMusicFormat.RowPrePaint
        Try
            PaintRowWithoutFocusRectangle(sender, e)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Image key grid only. Entering the &lt;All&gt; row clears every other selection and keeps
    ''' only row 0; entering any other row deselects &lt;All&gt; and selects that row, so choosing
    ''' &lt;All&gt; drops specific keys and choosing a key drops &lt;All&gt;.
    ''' </summary>
    Private Sub dgv_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvImageKey.RowEnter

        Try
            ' Column 1 holds the Name value, which is <All> only for the fixed first row.
            If sender.rows(e.RowIndex).cells(1).value = "<All>" Then
                sender.ClearSelection()
                sender.rows(0).selected = True
                sender.rows(0).cells(1).selected = True
            Else
                sender.rows(0).selected = False
                sender.rows(e.RowIndex).selected = True
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fabricates a disconnected ADO recordset with a Name and an ID field and fills it with one
    ''' record per image in frmMain's imgMediaTypes list, the key as Name and its position as ID.
    ''' Fields have to be appended before Open, and the class-level recordset is opened here; it is
    ''' called once, from PopulateDataGridView.
    ''' </summary>
    Private Sub AddMediaImageKeysToRecordset()

        Dim rsMediaImageKey1 As ADODB.Recordset
        Dim intCT As Short
        Try
            rsMediaImageKey1 = New ADODB.Recordset
            intCT = 0

            rsMediaImageKey.Fields.Append("Name", ADODB.DataTypeEnum.adVarChar, 100)
            rsMediaImageKey.Fields.Append("ID", ADODB.DataTypeEnum.adInteger, 0)
            rsMediaImageKey.Open()

            For intCT = 0 To frmMain.imgMediaTypes.Images.Count - 1
                rsMediaImageKey.AddNew()
                ' For example, with three images the records get IDs 0, 1 and 2 in image list
                ' order.
                rsMediaImageKey.Fields("Name").Value = frmMain.imgMediaTypes.Images.Keys(intCT)
                rsMediaImageKey.Fields("ID").Value = intCT
            Next

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces each typed character with what ValidateNumericInput returns for it.
    ''' </summary>
    Private Sub txtNumberOfDigitsToRemove_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            e.KeyChar = ValidateNumericInput(e.KeyChar, False)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Re-checks the Import button whenever the directory text changes, including changes made from
    ''' the folder browser.
    ''' </summary>
    Private Sub txtDirectoryToImport_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDirectoryToImport.TextChanged
        Try
            EnableButtons()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
End Class
