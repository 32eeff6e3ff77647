' Collects the settings for an image import: a source directory, a number-of-digits value and one
' or more image keys taken from frmMain's media-type image list. On load it lays out the controls
' and copies the image list's keys into an in-memory ADODB recordset. It shows that recordset in a
' virtual-mode grid, with a fixed "<All>" row added at the top. Grid cells are read on demand from
' the recordset, offset by one row because grid row 0 is the "<All>" row. Import hands the choices
' to frmImportStatus through shared variables and clears them once it returns. It then saves the
' two text fields as reference data and reloads that data.
Imports System.io
Imports ADODB

Public Class frmImportImages

    ''' <summary>
    ''' Disconnected recordset built by AddMediaImageKeysToRecordset, with one record per image key.
    ''' It backs the virtual grid, and its current sort order decides which record each grid row
    ''' shows.
    ''' </summary>
    Dim rsMediaImageKey As New Recordset
    ''' <summary>
    ''' Holds the result of GetExistingDirectory, which is a Sub. The browse handler reads it
    ''' straight after the call.
    ''' </summary>
    Dim strExistingDirectory As String = ""
    ''' <summary>
    ''' Shared by every cell request in dgv_CellValueNeeded, so a failed read followed by a
    ''' successful one always leaves it False.
    ''' </summary>
    Dim blnDatagridError As Boolean = False


    ''' <summary>
    ''' The form is hidden while it is built so the user never sees controls move. The grid is
    ''' filled before the text boxes so that the saved settings load last.
    ''' </summary>
    Private Sub frmImportImages_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Me.Visible = False
            Me.Cursor = Cursors.WaitCursor
            Me.Icon = frmMain.Icon
            Me.Cursor = Cursors.WaitCursor
            Me.Text = "Import Images"

            FormatForm(Me)
            SizeAndPositionControls()
            SetTooltipText()
            PopulateDataGridView()

            ' Setting Text raises TextChanged, which calls EnableButtons. The explicit call below
            ' still covers the case where the text does not change and no event fires.
            txtDirectoryToImport.Text = clsReferenceData.ImportImage_DirectoryToImport
            txtNumberOfDigitsToRemove.Text = clsReferenceData.ImportImage_NumberOfDigitsToRemove
            EnableButtons()

            'Folder browser dialog
            dlgFileBrowser.Description = "Select the directory to import images from."

            'Move the cursor to the end on the TextBox..
            txtDirectoryToImport.Focus()
            ' Placing the selection start at the text length puts the caret after the last
            ' character.
            txtDirectoryToImport.SelectionStart = Len(txtDirectoryToImport.Text)
            Me.CenterToParent()
            Me.Cursor = Cursors.Default

            Me.Visible = True

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses a fixed-pixel layout in which each row sits 7 pixels below the one above. For example,
    ''' the first row is at 15 with height 21, so the second row is at 43 and the grid is at 71. The
    ''' frame height is then 71 + 133 + 7 = 211.
    ''' </summary>
    Private Sub SizeAndPositionControls()
       
        Try
            Me.Width = 441

            fraImportImages.Width = Me.ClientSize.Width - 14
            fraImportImages.Left = 7
            fraImportImages.Top = 3

            lblDirectoryToImport.Top = 15
            lblDirectoryToImport.Left = 7
            lblDirectoryToImport.Width = 164
            lblDirectoryToImport.Height = 21
            lblDirectoryToImport.TextAlign = ContentAlignment.MiddleRight

            txtDirectoryToImport.Top = 15
            txtDirectoryToImport.Width = 184
            txtDirectoryToImport.Height = 21
            txtDirectoryToImport.Left = lblDirectoryToImport.Left + lblDirectoryToImport.Width + 7
            ' Caps the directory path that can be typed at 50 characters.
            txtDirectoryToImport.MaxLength = 50

            btnBrowseDirectory.Width = 24
            btnBrowseDirectory.Height = 24
            btnBrowseDirectory.Top = 15
            btnBrowseDirectory.Left = txtDirectoryToImport.Left + txtDirectoryToImport.Width + 7

            lblNumberDigitsToRemove.Top = lblDirectoryToImport.Top + lblDirectoryToImport.Height + 7
            lblNumberDigitsToRemove.Left = 7
            lblNumberDigitsToRemove.Width = 164
            lblNumberDigitsToRemove.Height = 21
            lblNumberDigitsToRemove.TextAlign = ContentAlignment.MiddleRight

            txtNumberOfDigitsToRemove.Top = lblDirectoryToImport.Top + lblDirectoryToImport.Height + 7
            txtNumberOfDigitsToRemove.Width = 46
            txtNumberOfDigitsToRemove.Height = 21
            txtNumberOfDigitsToRemove.Left = lblNumberDigitsToRemove.Left + lblNumberDigitsToRemove.Width + 7
            ' Two characters, together with the numeric key filter, keep the value in the range 0
            ' to 99.
            txtNumberOfDigitsToRemove.MaxLength = 2

            lblMediaType.Top = lblNumberDigitsToRemove.Top + lblNumberDigitsToRemove.Height + 7
            lblMediaType.Left = 7
            lblMediaType.Width = 164
            lblMediaType.Height = 21
            lblMediaType.TextAlign = ContentAlignment.MiddleRight

            dgvImageKey.Top = txtNumberOfDigitsToRemove.Top + txtNumberOfDigitsToRemove.Height + 7
            dgvImageKey.Width = 184
            dgvImageKey.Height = 133
            dgvImageKey.Left = lblMediaType.Left + lblMediaType.Width + 7

            fraImportImages.Height = dgvImageKey.Top + dgvImageKey.Height + 7

            btnImport.Width = 57
            btnCancel.Width = 57
            btnCancel.Height = 24
            btnImport.Height = 24
            ' The two 57-pixel buttons plus the 20-pixel gap take 134 pixels. With a form width of
            ' 441 this gives 153.5, which is rounded when it is assigned to Left.
            btnImport.Left = (Me.Width - 134) / 2
            btnCancel.Left = btnImport.Left + 57 + 20
            btnImport.Top = fraImportImages.Top + fraImportImages.Height + 7
            btnCancel.Top = btnImport.Top

            ' Client-area positions are turned into an outer window height by adding BorderSize
            ' and the system caption height.
            Me.Height = btnImport.Top + btnImport.Height + 7 + BorderSize + SystemInformation.CaptionHeight

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub SetTooltipText()
        'Purpose: To allocate tooltips to the controls that need them
        Try
            ttp.SetToolTip(txtDirectoryToImport, "Folder to import")
            ttp.SetToolTip(txtNumberOfDigitsToRemove, "Number digits to remove from end of file name")
            ttp.SetToolTip(btnBrowseDirectory, "Browse")
            ttp.SetToolTip(btnImport, "Import")
            ttp.SetToolTip(btnCancel, "Cancel")

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
       
        Dim intCounter As Int16 = 0

        Try
            Me.Cursor = Cursors.WaitCursor

            ' With no rows selected the bound is -1, which gives an empty array and a loop that
            ' does not run. Because of dgv_RowEnter, the selection holds either only the "<All>"
            ' row or only real keys.
            ReDim arrImportImageKey(dgvImageKey.SelectedRows.Count - 1)
            For intCounter = 0 To dgvImageKey.SelectedRows.Count - 1
                arrImportImageKey(intCounter) = dgvImageKey.SelectedRows(intCounter).Cells("Name").Value
            Next

            ' An empty box counts as zero digits. Otherwise the text is converted implicitly to
            ' the integer.
            If Len(txtNumberOfDigitsToRemove.Text) > 0 Then
                intImportImageNoDigits = txtNumberOfDigitsToRemove.Text
            Else
                intImportImageNoDigits = 0
            End If

            ' The shared import variables hold these values only around the OpenForm call. They
            ' are reset to empty or zero as soon as it returns.
            strImportType = "Import Images"
            strImportDirectory = txtDirectoryToImport.Text
            strImportMusicFormat = ""
            OpenForm(frmImportStatus)
            strImportType = ""
            strImportDirectory = ""
            strImportMusicFormat = ""
            intImportImageNoDigits = 0

            'Save form fields
            MaintainReferenceData("ImportImage", "DirectoryToImport", "", txtDirectoryToImport.Text)
            MaintainReferenceData("ImportImage", "NumberOfDigitsToRemove", "", txtNumberOfDigitsToRemove.Text)

            ReferencesToLoad.LoadImportImageSettings = True
            LoadReferenceData(False)

            Me.Cursor = Cursors.Default
            Me.Close()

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
    ''' Only checks that the directory text is not empty. Whether the folder exists is not checked
    ''' here.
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

    ''' <summary>
    ''' Chooses the dialog's starting folder. This is the typed path if it exists, or else the
    ''' nearest existing parent when the path's drive root exists.
    ''' </summary>
    Private Sub btnBrowseDirectory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseDirectory.Click
        
        Try
            If Len(txtDirectoryToImport.Text) > 0 Then

                If Directory.Exists(txtDirectoryToImport.Text) Then
                    dlgFileBrowser.SelectedPath = txtDirectoryToImport.Text
                Else
                    ' For example, for "D:\Photos\New\Set" the root is "D:\". If that root exists,
                    ' the search walks up from the typed path.
                    If Directory.Exists(Directory.GetDirectoryRoot(txtDirectoryToImport.Text)) Then
                        GetExistingDirectory(txtDirectoryToImport.Text)
                        dlgFileBrowser.SelectedPath = strExistingDirectory
                    Else
                        dlgFileBrowser.SelectedPath = 0
                    End If
                End If
            Else
                dlgFileBrowser.SelectedPath = 0
            End If
            If dlgFileBrowser.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Adds a trailing backslash so the stored directory ends with a separator.
                txtDirectoryToImport.Text = dlgFileBrowser.SelectedPath & "\"
            End If
            txtDirectoryToImport.Focus()
            txtDirectoryToImport.SelectionStart = Len(txtDirectoryToImport.Text)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Walks up the path recursively until it finds a parent that exists. For example, if only C:\a
    ''' exists, "C:\a\b\c" leads to a check of C:\a\b, which fails, and then C:\a, which is stored.
    ''' The caller has already confirmed that the root exists, so the walk stops at the root at the
    ''' latest.
    ''' </summary>
    Private Sub GetExistingDirectory(ByVal strDirectory As String)
       
        ' Every level of the recursion resets this value, but only the deepest call assigns it,
        ' and nothing runs after the recursive call to overwrite it.
        strExistingDirectory = ""
        Try

            Dim strParentDirectory As String = ""

            strParentDirectory = Directory.GetParent(strDirectory).FullName
            If Directory.Exists(strParentDirectory) Then
                strExistingDirectory = strParentDirectory
            Else
                GetExistingDirectory(strParentDirectory)
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub PopulateDataGridView()
       
        Try
            AddMediaImageKeysToRecordset()
            GenericFormatDatagrid(dgvImageKey, "dgvReportParameters_Name", Nothing, False, False, False, True, False, True, True)
            dgvImageKey.MultiSelect = True
            ' The grid-properties recordset is filtered to this grid's Name column so that its
            ' saved SortField can be applied to the key recordset before the grid is filled.
            rsDataGridProperties.Filter = "DataGridName = 'dgvReportParameters_Name' and ColumnName = 'Name'"
            rsMediaImageKey.Sort = rsDataGridProperties.Fields("SortField").Value
            Dim arrColumnValues(0), arrColumnHeaders(0) As String
            arrColumnValues(0) = ""
            arrColumnHeaders(0) = "Name"
            PopulateJITDataGrid(rsMediaImageKey, dgvImageKey, "dgvReportParameters_Name", "NormalHeight", arrColumnValues, arrColumnHeaders, 0, False)
            '1st element needed for the table's ID, then the '1st element to be displayed on the datagrid'
            Dim arrAllItem(1) As String
            arrAllItem(0) = "-1"
            arrAllItem(1) = "<All>"
            ' The "<All>" row is inserted at index 0 before VirtualMode is turned on. From then
            ' on, every real record appears one row lower than its recordset position.
            dgvImageKey.Rows.Insert(0, arrAllItem)

            dgvImageKey.ClearSelection()
            ' "<All>" is selected by default, so an import with no user choice sends only that
            ' row.
            dgvImageKey.Rows(0).Selected = True
            dgvImageKey.Rows(0).Cells(1).Selected = True

            ' Clears the filter so later users of rsDataGridProperties see all of its rows again.
            rsDataGridProperties.Filter = FilterGroupEnum.adFilterNone

            dgvImageKey.VirtualMode = True

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub dgv_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles dgvImageKey.CellValueNeeded
       
        Try
            ' Row 0 is the fixed "<All>" row. Column 0 gets "-1" and every other column gets
            ' "<All>", and the recordset is never read for this row.
            If e.RowIndex = 0 Then
                If e.ColumnIndex = 0 Then
                    e.Value = "-1"
                Else
                    e.Value = "<All>"
                End If
                Exit Sub
            End If

            'Purpose: When we are using the Virtual Datagrid mode and
            '         fetching the data for the given cell
            If rsMediaImageKey.RecordCount = 0 Or blnDataGridClear Then
                Exit Sub
            End If
            ' Turns a grid row into a recordset offset. Grid row 1 maps to offset 0 (the first
            ' record), and grid row 5 maps to offset 4.
            rsMediaImageKey.MoveFirst()
            rsMediaImageKey.Move(e.RowIndex - 1, 0)


            ' The field is chosen by column name, so the grid's column names must match the
            ' recordset fields "Name" and "ID".
            e.Value = rsMediaImageKey.Fields(sender.Columns(e.ColumnIndex).Name).Value
            blnDatagridError = False

        Catch ex As Exception
            ' The error flag lets the cell be retried once from its own row. A later successful
            ' read clears the flag; if the retry fails too, the flag is cleared and the cell is
            ' left empty.
            If Not blnDatagridError Then
                blnDatagridError = True
                ' Retries once with the same arguments, with the flag already set.
                dgv_CellValueNeeded(sender, e)
            Else
                blnDatagridError = False
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Mouse clicks and double-clicks both hand the grid to ReselectDataGridRow.
    ''' </summary>
    Private Sub dgvSelectArtist_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvImageKey.MouseClick

        Try
            ReselectDataGridRow(sender)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub dgvSelectArtist_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvImageKey.CellDoubleClick

        Try
            ReselectDataGridRow(sender)
          
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Re-sorts the recordset on the clicked column and then refills the grid from it. Only a left
    ''' click on a column with programmatic sort mode does this.
    ''' </summary>
    Private Sub dgvSelectArtist_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvImageKey.ColumnHeaderMouseClick

        Dim arrColumnValues(0), arrColumnHeaders(0) As String
      
        Try
            'Purpose: To sort the datagrid on the selected column
            If e.Button = System.Windows.Forms.MouseButtons.Left Then

                'Using the JIT virtual datagrid..
                If dgvImageKey.Columns(e.ColumnIndex).SortMode = DataGridViewColumnSortMode.Programmatic Then
                    GenericColumnSorting(rsMediaImageKey, sender, "dgvReportParameters_Name", sender.columns(e.ColumnIndex))

                    arrColumnValues(0) = ""
                    arrColumnHeaders(0) = "Name"
                    PopulateJITDataGrid(rsMediaImageKey, sender, "dgvReportParameters_Name", "NormalHeight", arrColumnValues, arrColumnHeaders, 0, False)
                    dgvImageKey.Rows.Add()
                    ' After the sort, selects row 0 and its cell in the clicked column.
                    If dgvImageKey.RowCount > 0 Then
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
    ''' Stores the index of the first selected row in the shared intCtrlSelectedRow. The two checks
    ''' stop an empty grid or empty selection from being indexed.
    ''' </summary>
    Private Sub dgvSelectArtist_CellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles dgvImageKey.CellMouseDown
      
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
    ''' <summary>
    ''' Painting is handed to PaintRowWithoutFocusRectangle for every row.
    ''' </summary>
    Private Sub dgvSelectArtist_RowPrePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) Handles dgvImageKey.RowPrePaint
        Try
            PaintRowWithoutFocusRectangle(sender, e)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps "&lt;All&gt;" exclusive. Entering it clears every other selection, and entering any
    ''' other row deselects "&lt;All&gt;". The check reads column 1, which matches where
    ''' dgv_CellValueNeeded returns "&lt;All&gt;".
    ''' </summary>
    Private Sub dgv_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvImageKey.RowEnter
        'Purpose: To ensure that clicking on a cell in a datagrid
        '         highlights all the contents
        Try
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
    ''' Builds a fabricated recordset: fields are appended first and Open is then called with no
    ''' source. This order is needed because fields can only be appended before Open. Each image in
    ''' frmMain.imgMediaTypes becomes one record whose ID is its position in the list.
    ''' </summary>
    Private Sub AddMediaImageKeysToRecordset()

        Dim rsTempMediaImage As Recordset
        Dim intCounter As Int16 = 0

        Try

            ' create the recordset fields'
            rsTempMediaImage = New Recordset
            intCounter = 0

            'Create the table and set-up all the fields
            rsMediaImageKey.Fields.Append("Name", DataTypeEnum.adVarChar, 100, FieldAttributeEnum.adFldUnspecified)
            rsMediaImageKey.Fields.Append("ID", DataTypeEnum.adInteger, , FieldAttributeEnum.adFldUnspecified)
            rsMediaImageKey.Open(, , CursorTypeEnum.adOpenUnspecified, LockTypeEnum.adLockUnspecified)

            For intCounter = 0 To frmMain.imgMediaTypes.Images.Count - 1
                rsMediaImageKey.AddNew()
                rsMediaImageKey.Fields("Name").Value = frmMain.imgMediaTypes.Images.Keys(intCounter)
                rsMediaImageKey.Fields("ID").Value = intCounter
            Next

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Each typed character is replaced by whatever ValidateNumericInput returns for it.
    ''' </summary>
    Private Sub txtNumberOfDigitsToRemove_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumberOfDigitsToRemove.KeyPress
        'Purpose: To test the input

        Try
            e.KeyChar = ValidateNumericInput(e.KeyChar.ToString, False)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Re-evaluates the Import button on every change to the text, including changes made in code
    ''' at load and after browsing.
    ''' </summary>
    Private Sub txtDirectoryToImport_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDirectoryToImport.TextChanged
        Try
            EnableButtons()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
End Class
