' Provides the dialog for adding or editing a song: its name, sort name, instrumental flag,
' rich-text notes and an ordered list of composers, each paired with a composer-role combo box.
' Load reads strMaintainSongMode and clsSelectedSong, lays out every control in code, fills the
' virtual-mode composer grid from the shared ADO recordset rsComposer, and loads the song's
' existing composers from rsSongComposer. Composers are picked from that grid into
' dgvSelectedComposers, whose row N is paired with a combo named cmbComposerRole N inside a
' scrolling panel. Adding, removing and moving rows must keep that pairing and
' intNumberOfCoposerRoleCombos in step. Saving copies the controls into clsSelectedSong, builds
' role and composer ID arrays, calls MaintainSongRecord and can also add a track to the current
' disc.
Imports ADODB

Public Class frmMaintainSong
    ''' <summary>
    ''' When True, dgvComposers_CellValueNeeded returns at once and leaves every virtual cell
    ''' without a value.
    ''' </summary>
    Private blnDataGridClear As Boolean = False
    ''' <summary>
    ''' True only while Load fills the controls, so that setting txtName there does not make
    ''' txtName_TextChanged overwrite the stored sort name.
    ''' </summary>
    Private blnInitialLoad As Boolean = False
    Private blnFontButtonClicked As Boolean = False
    ''' <summary>
    ''' Set by a left click on a cell of dgvComposers and cleared by a right click or a header
    ''' click; dgvComposers_CellDoubleClick adds a composer only while it is True.
    ''' </summary>
    Private blnDoubleClickAllowed As Boolean = False
    ''' <summary>
    ''' Number of role combo boxes in pnlSelectedComposers, which should equal the row count of
    ''' dgvSelectedComposers. It is also the next free name suffix, because the combos are numbered
    ''' 0 to this count minus one.
    ''' </summary>
    Private intNumberOfCoposerRoleCombos As Integer = 0
    ''' <summary>
    ''' When set, the next CellValueNeeded call skips the Move.
    ''' </summary>
    Private blnDataGridError As Boolean = False
    ''' <summary>
    ''' One-element arrays passed in pairs to PopulateJITDataGrid: entry 0 of arrFilter holds the
    ''' filter text and entry 0 of arrFilterField holds the field it applies to, always Sortname
    ''' here.
    ''' </summary>
    Private arrFilter(0) As String
    Private arrFilterField(0) As String
    ''' <summary>
    ''' Hold rsComposer's Sort and Filter from before a lookup dialog uses the recordset, so that
    ''' they can be put back afterwards.
    ''' </summary>
    Private strComposerSort As String = ""
    Private strComposerFilter As String = ""


#Region "Form Events"

    Private Sub frmMaintainSong_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        Try

            ' set focus to first textbox
            Me.txtName.Focus()
            ' Puts the caret after the last character of the name, so typing extends the name
            ' instead of replacing it.
            Me.txtName.SelectionStart = Len(Me.txtName.Text)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub frmMaintainSong_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' indicates no form is open
            strMaintainSongMode = ""

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub frmMaintainSong_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            ' The form stays hidden while layout and data loading move controls about, and is
            ' shown only at the end of Load.
            Me.Visible = False
            Me.Cursor = Cursors.WaitCursor

            Me.blnInitialLoad = True

            Me.Icon = frmMain.Icon

            ' The title is built from the mode, giving "Add Song" or "Maintain Song".
            Me.Text = strMaintainSongMode & " Song"

            Call modFormatControls.FormatForm(Me)
            Call modFormatControls.FormatContextMenuStrip(Me.cmsDgvComposers)
            Call modFormatControls.FormatContextMenuStrip(Me.cmsRichTextBox)

            Call Me.SizeAndPositionControls()

            Call Me.SetToolTipText()

            ' format data grid which contains selected composers
            Call modDataGrid.GenericFormatDatagrid(Me.dgvSelectedComposers, "dgvSelectedComposers", Nothing, False, False, False, False, False, False, True)
            Me.dgvSelectedComposers.ColumnHeadersVisible = False

            ' format data grid which contains heading for selected composers data grid
            Call modDataGrid.GenericFormatDatagrid(Me.dgvSelectedComposersHeading, "dgvSelectedComposersHeading", Nothing, False, False, False, False, False, False, True)

            ' format data grid which contains all composers
            Call modDataGrid.GenericFormatDatagrid(Me.dgvComposers, Me.dgvComposers.Name, Nothing, False, False, False, True, False, True, True)
            ' In virtual mode the grid holds no data itself; each visible cell is filled on demand
            ' by dgvComposers_CellValueNeeded from the current position of rsComposer.
            Me.dgvComposers.VirtualMode = True

            ' Looks up the saved sort field for this grid's SortName column in
            ' rsDataGridProperties and applies it to rsComposer. The filter is then cleared so the
            ' shared properties recordset is unfiltered for later callers.
            rsDataGridProperties.Filter = "DataGridName = '" & dgvComposers.Name & "' and ColumnName = 'SortName'"
            rsComposer.Sort = rsDataGridProperties.Fields("SortField").Value
            rsDataGridProperties.Filter = FilterGroupEnum.adFilterNone

            Call Me.PopulateComposerDataGrid()

            Select Case strMaintainSongMode

                ' In Add mode the shared song object is reset first, so the composer query below
                ' uses the reset song's ID rather than one left over from an earlier song.
                Case "Add"

                    Call ResetSongClass(clsSelectedSong)

                    Call Me.AddComposersToDataGrid()

                Case "Maintain"

                    Me.txtName.Text = clsSelectedSong.Name
                    Me.txtSortName.Text = clsSelectedSong.SortName
                    Me.chkInstrumental.Checked = clsSelectedSong.Instrumental
                    ' Notes may be stored either as RTF or as plain text. If assigning the value
                    ' as RTF throws, the box is cleared, given the normal font and sent the raw
                    ' text instead.
                    Try
                        Me.rtbNotes.Rtf = clsSelectedSong.Notes

                    Catch exNotes As Exception
                        Me.rtbNotes.Rtf = ""
                        Me.rtbNotes.Font = fntNormalSize
                        Me.rtbNotes.Text = clsSelectedSong.Notes
                    End Try

                    Call Me.AddComposersToDataGrid()

            End Select

            ' Button states are set only after the controls are filled, because they depend on the
            ' name fields and on the rows in the selected-composers grid.
            Call Me.EnableSongSaveButtons()

            Call Me.EnableSelectedComposerGridButtons()

            Me.CenterToParent()

            Me.Cursor = Cursors.Default

            Me.blnInitialLoad = False

            Me.Visible = True

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

#End Region

#Region "Form Sizing and Tool Tips"

    Private Sub SizeAndPositionControls()

        Dim intColumnWidth As Integer
        Dim vsBar As VScrollBar

        Try

            intColumnWidth = 0

            ' set size of form to fullscreen
            Me.ClientSize = New Size(1024 - (2 * BorderSize), 736 - BorderSize - SystemInformation.CaptionHeight)

            '*** main maintenance group box ***
            Me.fraMaintainSong.Width = Me.ClientSize.Width - 14
            Me.fraMaintainSong.Left = 7
            Me.fraMaintainSong.Top = 3
            ' The 24 subtracted leaves a strip under the group box for the 24-pixel Save, Save &
            ' Add and Cancel buttons, which are placed 7 pixels below it.
            Me.fraMaintainSong.Height = Me.ClientSize.Height - 14 - 3 - 24

            '*** name ***
            Me.lblName.Top = 15
            Me.lblName.Left = 7
            Me.lblName.Width = 82
            Me.lblName.Height = 21
            Me.lblName.TextAlign = ContentAlignment.MiddleRight

            Me.txtName.Top = 15
            Me.txtName.Left = Me.lblName.Left + Me.lblName.Width + 7
            Me.txtName.Width = 290
            Me.txtName.Height = 21
            Me.txtName.MaxLength = 255

            '*** same as name button ***
            Me.btnSortNameSame.Width = 24
            Me.btnSortNameSame.Height = 24
            Me.btnSortNameSame.Top = Me.txtName.Top + Me.txtName.Height + 7
            ' Centres the 24-pixel button under the 290-pixel name box: (290 − 24) / 2 = 133
            ' pixels in from the box's left edge.
            Me.btnSortNameSame.Left = CInt(Me.txtName.Left + ((Me.txtName.Width - Me.btnSortNameSame.Width) / 2))

            '*** sort name ***
            Me.lblSortName.Top = Me.btnSortNameSame.Top + Me.btnSortNameSame.Height + 7
            Me.lblSortName.Left = 7
            Me.lblSortName.Width = 82
            Me.lblSortName.Height = 21
            Me.lblSortName.TextAlign = ContentAlignment.MiddleRight

            Me.txtSortName.Top = Me.btnSortNameSame.Top + Me.btnSortNameSame.Height + 7
            Me.txtSortName.Left = Me.lblSortName.Left + Me.lblSortName.Width + 7
            Me.txtSortName.Width = 290
            Me.txtSortName.Height = 21
            Me.txtSortName.MaxLength = 255

            '*** instrumental ***
            Me.lblInstrumental.Top = Me.lblSortName.Top + Me.lblSortName.Height + 7
            Me.lblInstrumental.Left = 7
            Me.lblInstrumental.Width = 82
            Me.lblInstrumental.Height = 21
            Me.lblInstrumental.TextAlign = ContentAlignment.MiddleRight

            ' Centres the check box vertically against its 21-pixel label by adding half the
            ' height difference to the label's top.
            Me.chkInstrumental.Top = CInt(Me.lblInstrumental.Top + ((Me.lblInstrumental.Height - Me.chkInstrumental.Height) / 2))
            Me.chkInstrumental.Width = 184
            Me.chkInstrumental.Height = 21
            Me.chkInstrumental.Left = Me.lblInstrumental.Left + Me.lblInstrumental.Width + 7

            '*** lyric button ***
            Me.btnMaintainLyrics.Width = 57
            Me.btnMaintainLyrics.Height = 24
            Me.btnMaintainLyrics.Left = Me.chkInstrumental.Left
            Me.btnMaintainLyrics.Top = Me.lblInstrumental.Top + Me.lblInstrumental.Height + 7

            '*** selected composers group box ***
            intColumnWidth = CalculateWidthOfDataGrid(Me.dgvSelectedComposersHeading.Name)
            vsBar = New VScrollBar
            Me.fraSelectedComposers.Width = intColumnWidth + 24 + 21 + vsBar.Width
            Me.fraSelectedComposers.Height = 219
            Me.fraSelectedComposers.Top = 15
            Me.fraSelectedComposers.Left = Me.txtName.Left + Me.txtName.Width + 7

            '*** heading for selected composers grid ***
            Me.dgvSelectedComposersHeading.Top = 20
            Me.dgvSelectedComposersHeading.Height = 22
            Me.dgvSelectedComposersHeading.Width = intColumnWidth
            Me.dgvSelectedComposersHeading.Left = 7

            '*** panel which will scroll to emulate scrolling dgvSelectedComposers ***
            Me.pnlSelectedComposers.Width = intColumnWidth + vsBar.Width
            Me.pnlSelectedComposers.Height = 171
            Me.pnlSelectedComposers.Left = 7
            Me.pnlSelectedComposers.Top = Me.dgvSelectedComposersHeading.Top + Me.dgvSelectedComposersHeading.Height - 1

            ' Both scroll steps equal the 17-pixel row height, so each scroll moves exactly one
            ' composer row.
            Me.pnlSelectedComposers.VerticalScroll.SmallChange = 17
            Me.pnlSelectedComposers.VerticalScroll.LargeChange = 17


            '*** grid for selected composers ***
            intColumnWidth = CalculateWidthOfDataGrid(Me.dgvSelectedComposers.Name)
            ' Inside the panel, role combos 100 pixels wide sit at left 0 and the grid starts at
            ' 99, so each row's combo lies beside its grid row. The grid is 17 pixels per row plus
            ' 1, so three rows give 52.
            Me.dgvSelectedComposers.Top = 0
            Me.dgvSelectedComposers.Width = intColumnWidth
            Me.dgvSelectedComposers.Left = 99
            Me.dgvSelectedComposers.Height = (17 * Me.dgvSelectedComposers.RowCount) + 1

            '*** move up button ***
            Me.btnMoveUp.Width = 24
            Me.btnMoveUp.Height = 24
            ' Centres the stack of three 24-pixel buttons with two 7-pixel gaps (86 pixels in all)
            ' in the 219-pixel frame: (219 − 86) / 2 = 66.5, which CInt rounds to the even value
            ' 66.
            Me.btnMoveUp.Top = CInt((Me.fraSelectedComposers.Height - 86) / 2)
            Me.btnMoveUp.Left = Me.fraSelectedComposers.Width - 7 - 24

            '*** move down button ***
            Me.btnMoveDown.Width = 24
            Me.btnMoveDown.Height = 24
            Me.btnMoveDown.Top = Me.btnMoveUp.Top + Me.btnMoveUp.Height + 7
            Me.btnMoveDown.Left = Me.fraSelectedComposers.Width - 7 - 24

            '*** remove button ***
            Me.btnRemove.Width = 24
            Me.btnRemove.Height = 24
            Me.btnRemove.Top = Me.btnMoveDown.Top + Me.btnMoveDown.Height + 7
            Me.btnRemove.Left = Me.fraSelectedComposers.Width - 7 - 24

            '*** notes group box ***
            Me.fraNotes.Width = Me.fraSelectedComposers.Left + Me.fraSelectedComposers.Width - 7
            Me.fraNotes.Top = Me.fraSelectedComposers.Top + Me.fraSelectedComposers.Height + 7
            Me.fraNotes.Height = Me.fraMaintainSong.Height - 7 - Me.fraNotes.Top
            Me.fraNotes.Left = Me.lblInstrumental.Left
            Me.rtbNotes.Width = Me.fraNotes.Width - 14
            Me.rtbNotes.Height = Me.fraNotes.Height - 20 - 7
            Me.rtbNotes.Left = 7
            Me.rtbNotes.Top = 20

            '*** composer group box ***
            Me.fraComposers.Width = Me.fraMaintainSong.Width - Me.fraSelectedComposers.Left - Me.fraSelectedComposers.Width - 14
            Me.fraComposers.Left = Me.fraSelectedComposers.Left + Me.fraSelectedComposers.Width + 7
            Me.fraComposers.Top = 15
            Me.fraComposers.Height = Me.fraMaintainSong.Height - 7 - Me.fraComposers.Top

            '*** composers data grid ***
            Me.dgvComposers.Top = 20
            Me.dgvComposers.Left = 7
            Me.dgvComposers.Width = (Me.fraComposers.Width - 24 - 21)

            '*** filter group box ***
            Me.fraFilter.Left = Me.dgvComposers.Left
            Me.fraFilter.Height = 20 + Me.btnShowAll.Height + 7
            Me.fraFilter.Width = Me.fraComposers.Width - 14
            ' The filter frame is anchored to the bottom of the composers frame; the composers
            ' grid is sized later to fill the space above it.
            Me.fraFilter.Top = Me.fraComposers.Height - Me.fraFilter.Height - 7

            '*** filter textbox ***
            Me.txtFilter.Top = 20
            Me.txtFilter.Width = Me.fraFilter.Width - 57 - 21
            Me.txtFilter.Height = 21
            Me.txtFilter.Left = 7

            '*** show all button ***
            Me.btnShowAll.Height = 24
            Me.btnShowAll.Width = 57
            Me.btnShowAll.Top = 20
            Me.btnShowAll.Left = txtFilter.Left + txtFilter.Width + 7

            '*** data grid ***
            Me.dgvComposers.Height = Me.fraComposers.Height - Me.fraFilter.Height - 14 - 20

            '*** add composer button ***
            Me.btnAddComposer.Width = 24
            Me.btnAddComposer.Height = 24
            ' Vertically centres the add button beside the composers grid, in the 24 pixels
            ' reserved to its right.
            Me.btnAddComposer.Top = CInt(dgvComposers.Top + ((dgvComposers.Height - btnAddComposer.Height) / 2))
            Me.btnAddComposer.Left = Me.dgvComposers.Left + Me.dgvComposers.Width + 7

            '*** save, save & add, cancel buttons ***
            Me.btnSave.Width = 57
            Me.btnSaveAdd.Width = 57
            Me.btnCancel.Width = 57
            Me.btnCancel.Height = 24
            Me.btnSave.Height = 24
            Me.btnSaveAdd.Height = 24

            ' Add mode centres three 57-pixel buttons with two 20-pixel gaps, 211 pixels in all.
            ' For a form 1024 wide, (1024 − 211) / 2 = 406.5, which CInt rounds to 406. Maintain
            ' mode hides Save & Add and centres the remaining 134 pixels instead, for example
            ' (1024 − 134) / 2 = 445.
            If strMaintainSongMode = "Add" Then

                Me.btnSave.Left = CInt(((Me.Width - (3 * 57) - (2 * 20)) / 2))
                Me.btnSaveAdd.Left = Me.btnSave.Left + 57 + 20
                Me.btnCancel.Left = Me.btnSave.Left + (2 * 57) + (2 * 20)

            Else

                Me.btnSaveAdd.Visible = False
                Me.btnSave.Left = CInt((Me.Width - (2 * 57) - 20) / 2)
                Me.btnCancel.Left = Me.btnSave.Left + 57 + 20

            End If

            Me.btnSave.Top = Me.fraMaintainSong.Top + Me.fraMaintainSong.Height + 7
            Me.btnSaveAdd.Top = Me.btnSave.Top
            Me.btnCancel.Top = Me.btnSave.Top

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub SetToolTipText()

        Try

            Me.ttp.SetToolTip(Me.txtName, "Name")
            Me.ttp.SetToolTip(Me.btnSortNameSame, "Copy name to sort name")
            Me.ttp.SetToolTip(Me.txtSortName, "Sort name")
            Me.ttp.SetToolTip(Me.chkInstrumental, "Instrumental")
            Me.ttp.SetToolTip(Me.btnMaintainLyrics, "Lyrics")
            Me.ttp.SetToolTip(Me.rtbNotes, "Notes")
            Me.ttp.SetToolTip(Me.btnSave, "Save song and exit")
            Me.ttp.SetToolTip(Me.btnSaveAdd, "Save song and add another")
            Me.ttp.SetToolTip(Me.btnCancel, "Cancel")
            Me.ttp.SetToolTip(Me.btnMoveUp, "Move selected composer up")
            Me.ttp.SetToolTip(Me.btnMoveDown, "Move selected composer down")
            Me.ttp.SetToolTip(Me.btnRemove, "Remove selected composer")
            Me.ttp.SetToolTip(Me.btnAddComposer, "Add composer")
            Me.ttp.SetToolTip(Me.btnShowAll, "Show all composers")
            Me.ttp.SetToolTip(Me.txtFilter, "Filter composers")

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

#End Region

#Region "Add Composer to Song"

    Private Sub AddComposersToDataGrid()

        Try

            ' Reads only rsSongComposer rows for this song whose FK_TrackID is 0, in Sequence
            ' order, so the grid rows come out in the stored composer order.
            rsSongComposer.Filter = "FK_SongID = " & clsSelectedSong.ID & " and FK_TrackID = " & 0
            rsSongComposer.Sort = "Sequence"

            ' All role combos are created before any row is added, one per recordset row. For
            ' example, with no combos yet and three composer rows, cmbComposerRole0 to
            ' cmbComposerRole2 are created.
            Me.AddComposerRoleComboBoxesToForm(Me.intNumberOfCoposerRoleCombos, rsSongComposer.RecordCount)

            While Not rsSongComposer.EOF

                ' rsComposer is filtered to the single composer ID only to read its Sortname; the
                ' filter is removed after the loop because the composer grid reads the same
                ' recordset.
                rsComposer.Filter = "id =" & rsSongComposer.Fields("FK_ComposerID").Value

                Me.dgvSelectedComposers.Rows.Add(rsSongComposer.Fields("FK_ComposerID").Value, rsComposer.Fields("Sortname").Value)

                ' A role ID of zero or below leaves the row's combo unset. Otherwise the role name
                ' is looked up and selected in the combo whose suffix equals the index of the row
                ' just added.
                If rsSongComposer.Fields("FK_ComposerRoleID").Value > 0 Then

                    rsComposerRole.Filter = "ID = " & rsSongComposer.Fields("FK_ComposerRoleID").Value
                    Me.SelectComposerRoleComboBoxItem(Me.dgvSelectedComposers.RowCount - 1, rsComposerRole.Fields("Name").Value)

                End If

                rsSongComposer.MoveNext()

            End While

            ' All three shared recordsets are returned to unfiltered, so later readers, including
            ' the virtual composer grid, see every record.
            rsComposerRole.Filter = FilterGroupEnum.adFilterNone
            rsComposer.Filter = FilterGroupEnum.adFilterNone
            rsSongComposer.Filter = FilterGroupEnum.adFilterNone

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

#End Region

#Region "Name And Sort name"

    Private Sub EvaluateText()

        Try

            ' The sort name is always rebuilt from the whole name through FormatBracketsLast, so
            ' any manual edit to the sort name is lost the next time the name changes.
            Me.txtSortName.Text = FormatBracketsLast(Me.txtName.Text)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub txtName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtName.KeyDown

        Try

            ' Holding Ctrl lets the selection in the selected-composers grid move with Up and
            ' Down, and removes the current composer with D or Delete, while focus stays in the
            ' name box. Up is ignored on the first row and Down on the last.
            If e.Control Then

                ' allow up and down keys to be used in a datagrid, in conjunction with using ctrl key
                If Me.dgvSelectedComposers.RowCount > 0 Then

                    If (e.KeyCode = Keys.Up) And (Me.dgvSelectedComposers.CurrentRow.Index > 0) Then

                        Me.dgvSelectedComposers.Rows(Me.dgvSelectedComposers.CurrentRow.Index - 1).Cells(Me.dgvSelectedComposers.CurrentCell.ColumnIndex).Selected = True

                    End If

                    If (e.KeyCode = Keys.Down) And (Me.dgvSelectedComposers.CurrentRow.Index < (Me.dgvSelectedComposers.RowCount - 1)) Then

                        Me.dgvSelectedComposers.Rows(Me.dgvSelectedComposers.CurrentRow.Index + 1).Cells(1).Selected = True

                    End If

                    If e.KeyCode = Keys.D Or e.KeyCode = Keys.Delete Then

                        RemoveSelectedComposer()

                    End If

                End If

            End If

            ' Enter saves straight from the text box, but only when both trimmed names are
            ' non-empty, which is the same rule that enables the save buttons. It picks Save & Add
            ' when that button is visible (Add mode), otherwise Save. Suppressing the key press
            ' stops the Enter from reaching the box.
            If e.KeyCode = Keys.Enter Then

                e.SuppressKeyPress = True

                ' process not allowed if textboxes are empty
                If (Len(Trim(Me.txtName.Text)) > 0) And (Len(Trim(Me.txtSortName.Text)) > 0) Then

                    If btnSaveAdd.Visible Then
                        SaveSong(Me.btnSaveAdd.Name)
                    Else
                        SaveSong(Me.btnSave.Name)
                    End If

                End If

            End If


        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged

        Try

            If Not Me.blnInitialLoad Then

                Call EvaluateText()

            End If

            ' Runs even during the initial load, so the save buttons always follow the current
            ' name text.
            Call EnableSongSaveButtons()

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub btnSortNameSame_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSortNameSame.Click

        Try

            Me.Cursor = Cursors.WaitCursor

            Me.txtSortName.Text = Me.txtName.Text

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub txtSortName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSortName.KeyDown

        Try

            If e.KeyCode = Keys.Enter Then

                e.SuppressKeyPress = True

                ' process not allowed if textboxes are empty
                If (Len(Trim(Me.txtName.Text)) > 0) And (Len(Trim(Me.txtSortName.Text)) > 0) Then

                    If Me.btnSaveAdd.Visible Then
                        SaveSong(Me.btnSaveAdd.Name)
                    Else
                        SaveSong(Me.btnSave.Name)
                    End If

                End If

            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub txtSortName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSortName.TextChanged

        Try

            Call EnableSongSaveButtons()

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

#End Region

#Region "Lyrics"

    Private Sub btnMaintainLyrics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaintainLyrics.Click

        ' Short loop index, so the row count must stay within Short range for the CShort bound.
        Dim intRow As Short

        Try

            Me.Cursor = Cursors.WaitCursor

            intRow = 0

            ' Rebuilds the shared strComposers from scratch as each row's SortName passed through
            ' FormatTextBeforeComma, joined with ", ". Two rows give "first, second"; no rows
            ' leave it empty.
            strComposers = ""

            For intRow = 0 To CShort(Me.dgvSelectedComposers.RowCount - 1)

                If strComposers = "" Then

                    strComposers = FormatTextBeforeComma(Me.dgvSelectedComposers.Rows(intRow).Cells("SortName").Value)

                Else

                    strComposers = strComposers & ", " & FormatTextBeforeComma(Me.dgvSelectedComposers.Rows(intRow).Cells("SortName").Value)

                End If

            Next intRow

            ' The lyrics form runs in the same mode as this dialog.
            If strMaintainSongMode = "Add" Then
                strMaintainSongLyricsMode = "Add"
            Else
                strMaintainSongLyricsMode = "Maintain"
            End If

            ' The trimmed name is copied into clsSelectedSong before the lyrics form opens, so
            ' that form sees the name as currently typed rather than the last saved one.
            clsSelectedSong.Name = Trim(Me.txtName.Text)

            OpenForm(frmMaintainSongLyrics)

            ' ensure Instrumental checkbox state matches clsSelectedSong.Lyrics
            Me.chkInstrumental.Checked = clsSelectedSong.Instrumental

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub chkInstrumental_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInstrumental.CheckedChanged

        Dim rtbTemp As RichTextBox = Nothing

        Try

            ' A scratch RichTextBox turns the stored lyrics into plain text: they are tried as RTF
            ' first and, if that throws, assigned as plain text. This lets the tests below compare
            ' visible text whatever format the lyrics are stored in.
            rtbTemp = New RichTextBox

            Try
                rtbTemp.Rtf = clsSelectedSong.Lyrics

            Catch genEx As Exception
                rtbTemp.Text = clsSelectedSong.Lyrics
            End Try

            ' Checking Instrumental with no lyrics stores the placeholder "<Instrumental>".
            ' Unchecking clears the lyrics only when they are exactly that placeholder, so real
            ' lyrics are never touched by this box.
            If Me.chkInstrumental.Checked And (rtbTemp.Text = "") Then

                clsSelectedSong.Lyrics = "<Instrumental>"

            End If

            If Not Me.chkInstrumental.Checked And (rtbTemp.Text = "<Instrumental>") Then

                clsSelectedSong.Lyrics = ""

            End If

        Catch ex As Exception
        Finally
            ' Any error is swallowed without a message, and the scratch box is disposed in every
            ' case.
            If rtbTemp IsNot Nothing Then rtbTemp.Dispose()
        End Try

    End Sub

#End Region

#Region "Composer"

    Private Sub btnAddComposer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddComposer.Click

        Dim strFilter As String

        Try

            Me.Cursor = Cursors.WaitCursor

            strFilter = ""

            ' rsComposer, the recordset upon which the main composer datagrid is based on,
            ' may be filtered. rsComposer is filtered when a composer is added via this form.
            ' rsComposer will need to be filtered for a composer when it is selected by double-clicking,
            ' using the enter key or by pressing the add button. However, the filter on rsComposer will be
            ' lost when that recordset is used to add a new composer. Thus we need to save the filter
            ' and reapply it.
            If Len(Me.txtFilter.Text) > 0 Then

                strFilter = Trim(rsComposer.Filter.ToString)

            Else

                strFilter = ""

            End If

            ' Opens the composer lookup in Add mode with blnAddComposerToSong set.
            ' AddComposerToSong then adds a row only if intSelectedItemID is above zero at that
            ' point, so nothing is added when it is still zero or below.
            strSelectGenericMode = "Add"
            blnAddComposerToSong = True
            Call AddLookupData("Composer")

            If Len(strFilter) > 0 Then

                rsComposer.Filter = strFilter

            Else

                rsComposer.Filter = FilterGroupEnum.adFilterNone

            End If

            ' The grid is refilled after the lookup because the recordset behind it may now hold a
            ' new composer and has had its filter reset.
            Call Me.PopulateComposerDataGrid()

            Call Me.AddComposerToSong()

            Me.txtName.Focus()
            Me.txtName.SelectionStart = Len(Me.txtName.Text)

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub txtFilter_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFilter.Enter

        Try

            Me.txtFilter.SelectAll()

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub txtFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFilter.KeyDown

        Try

            ' With Ctrl held, the arrow and delete keys act on the selected-composers grid,
            ' exactly as in txtName_KeyDown. Without Ctrl, Up and Down move through the
            ' all-composers grid, so the user can filter and pick without leaving the box.
            If e.Control Then

                ' allow up and down keys to be used in a datagrid, in conjunction with using ctrl key
                If Me.dgvSelectedComposers.RowCount > 0 Then

                    If (e.KeyCode = Keys.Up) And (Me.dgvSelectedComposers.CurrentRow.Index > 0) Then

                        Me.dgvSelectedComposers.Rows(Me.dgvSelectedComposers.CurrentRow.Index - 1).Cells(Me.dgvSelectedComposers.CurrentCell.ColumnIndex).Selected = True

                    End If

                    If (e.KeyCode = Keys.Down) And (Me.dgvSelectedComposers.CurrentRow.Index < (Me.dgvSelectedComposers.RowCount - 1)) Then

                        Me.dgvSelectedComposers.Rows(Me.dgvSelectedComposers.CurrentRow.Index + 1).Cells(1).Selected = True

                    End If

                    If e.KeyCode = Keys.D Or e.KeyCode = Keys.Delete Then

                        RemoveSelectedComposer()

                    End If

                End If

            Else

                If Me.dgvComposers.RowCount > 0 Then

                    ' allow key movement within the supplied datagrid
                    If (e.KeyCode = Keys.Up) And (Me.dgvComposers.CurrentRow.Index > 0) Then

                        Me.dgvComposers.Rows(Me.dgvComposers.CurrentRow.Index - 1).Cells(Me.dgvComposers.CurrentCell.ColumnIndex).Selected = True

                    End If

                    If (e.KeyCode = Keys.Down) And (Me.dgvComposers.CurrentRow.Index < (Me.dgvComposers.RowCount - 1)) Then

                        Me.dgvComposers.Rows(Me.dgvComposers.CurrentRow.Index + 1).Cells(1).Selected = True

                    End If

                    ' Enter adds the composer on the current row of the filtered grid. The filter
                    ' text is then reselected, so the next typed search replaces it.
                    If e.KeyCode = Keys.Enter Then

                        e.SuppressKeyPress = True

                        If Me.dgvComposers.RowCount > 0 Then

                            intSelectedItemID = CInt(Me.dgvComposers.CurrentRow.Cells("ID").Value)
                            strSelectedItemName = CStr(Me.dgvComposers.CurrentRow.Cells("SortName").Value)

                            Call Me.AddComposerToSong()

                            Me.txtFilter.Focus()
                            Me.txtFilter.SelectionStart = 0
                            Me.txtFilter.SelectionLength = Len(Me.txtFilter.Text)

                        End If

                    End If

                End If

            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub txtFilter_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFilter.TextChanged

        Try

            ' Every change to the filter text re-queries the grid, using the trimmed text as a
            ' filter on Sortname.
            Call Me.PopulateComposerDataGrid()

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub btnShowAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowAll.Click

        Try

            Me.Cursor = Cursors.WaitCursor

            ' Clearing the text fires txtFilter_TextChanged, which refills the grid with no
            ' filter.
            Me.txtFilter.Text = ""

            Me.txtFilter.Focus()

            Me.txtFilter.SelectionStart = Len(Me.txtFilter.Text)

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub cmsDgvComposers_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsDgvComposers.ItemClicked

        Dim contextMenuItem As Object
        Dim intComposerId As Integer
        Dim intRowIndex As Integer
        Dim intRow As Integer
        Dim row As DataGridViewRow

        Try

            contextMenuItem = e.ClickedItem

            ' Only real menu items are acted on; any other kind of strip item clicked, such as a
            ' separator, is ignored.
            If contextMenuItem.GetType.Name = "ToolStripMenuItem" Then
                ' do nothing
            Else
                Exit Sub
            End If

            ' close context menu
            sender.close()

            Me.Cursor = Cursors.WaitCursor

            ' sort property must be reapplied to composer recordset after recordset has been used in lookup screen.
            ' filter property must reapply. Thus, they will have to be saved before the lookup screen is used.
            strComposerSort = rsComposer.Sort
            strComposerFilter = CStr(rsComposer.Filter)

            Select Case e.ClickedItem.Name

                ' Adds a new composer through the lookup screen and appends it to the song. Only
                ' the sort is put back, because the filter is left in place.
                Case "ComposerAdd"

                    blnAddComposerToSong = True
                    Call AddLookupData("Composer")
                    Call Me.AddComposerToSong()
                    Me.txtName.Focus()
                    Me.txtName.SelectionStart = Len(Me.txtName.Text)
                    rsComposer.Sort = strComposerSort
                    ' the filter on rsComposer will remain unequal to 0. Thus, a filter does not need to be reapplied.
                    Call Me.PopulateComposerDataGrid()

                Case "ComposerMaintain"

                    ' Edits the composer on the first selected row of the composers grid.
                    ' Afterwards strSelectedItemName is read again, so whatever name it now holds
                    ' is copied into every matching row of the selected-composers grid.
                    intSelectedItemID = CInt(Me.dgvComposers.SelectedRows(0).Cells("ID").Value)
                    strSelectedItemName = CStr(Me.dgvComposers.SelectedRows(0).Cells("SortName").Value)
                    blnAddComposerToSong = False
                    Call MaintainLookupData("Composer", intSelectedItemID, strSelectedItemName)
                    rsComposer.Sort = strComposerSort
                    rsComposer.Filter = strComposerFilter
                    Call Me.PopulateComposerDataGrid()

                    ' if updated composer in dgvSelectedComposers update that composer's name in the datagrid.
                    With dgvSelectedComposers

                        For Each row In .Rows

                            If row.Cells("Id").Value = intSelectedItemID Then

                                row.Cells("Sortname").Value = strSelectedItemName

                            End If

                        Next

                    End With

                ' Deletes the composer through DeleteData and, only if that returns True,
                ' refreshes the grid and drops every row of the song's list that held that
                ' composer.
                Case "ComposerDelete"

                    intComposerId = CInt(Me.dgvComposers.SelectedRows(0).Cells("Id").Value)
                    intRowIndex = 0

                    If DeleteData(intComposerId, CStr(Me.dgvComposers.SelectedRows(0).Cells("Sortname").Value), "Composer") Then

                        ' update rsComposer
                        rsComposer.Sort = strComposerSort
                        ' the filter on rsComposer will remain unequal to 0. Thus, a filter does not need to be reapplied.
                        Call Me.PopulateComposerDataGrid()

                        ' if deleted composer in dgvSelectedComposers delete that composer's row from datagrid.
                        With dgvSelectedComposers

                            ' Rows are walked from last to first so that removing one does not
                            ' shift the indices of rows still to be checked. Each combo is removed
                            ' before its row, while its name still matches the row index, and the
                            ' row above (or row 0) is then selected.
                            For intRow = .Rows.Count - 1 To 0 Step -1

                                row = .Rows(intRow)

                                If row.Cells("Id").Value = intComposerId Then

                                    intRowIndex = row.Index

                                    Me.RemoveComposerRoleComboBox(row.Index)
                                    .Rows.RemoveAt(row.Index)

                                    If Me.dgvSelectedComposers.RowCount > 0 Then

                                        Me.dgvSelectedComposers.Rows(Math.Max(intRowIndex - 1, 0)).Selected = True

                                    End If

                                    Me.EnableSelectedComposerGridButtons()

                                    Me.EnableSongSaveButtons()

                                End If

                            Next

                        End With

                    End If

            End Select

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Public Sub PopulateComposerDataGrid()

        Dim strSortField As String

        Try
            '
            ' note that an important item in strFilterField is the field name after the filter is assigned.
            ' Group is by a filter. name, so all names associated with the selected group will appear.
            ' Therefore, the field name assigned to strFilterField must be the field name that is filtered
            ' by the JITString parameter, and thus by strFilter
            '
            strSortField = ""
            ' The trimmed filter text is always applied to the Sortname field, and the last
            ' selected item ID is passed on to PopulateJITDataGrid.
            arrFilter(0) = Trim(Me.txtFilter.Text)
            arrFilterField(0) = "Sortname"

            Call PopulateJITDataGrid(rsComposer, Me.dgvComposers, Me.dgvComposers.Name, "NormalHeight", arrFilter, arrFilterField, intSelectedItemID, False)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub dgvComposers_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles dgvComposers.CellValueNeeded

        Try

            ' Each virtual cell repositions the shared recordset: MoveFirst, then Move forward by
            ' the row index, so grid row N shows the record N places after the first in the
            ' current sort and filter. For row 4 that is the fifth record. The value is then read
            ' from the field whose name matches the column name.
            If rsComposer.RecordCount = 0 Or Me.blnDataGridClear Then

                Exit Sub

            Else
                rsComposer.MoveFirst()
            End If

            If Me.blnDataGridError Then

            Else
                rsComposer.Move(e.RowIndex, 0)
            End If

            e.Value = rsComposer.Fields(Me.dgvComposers.Columns(e.ColumnIndex).Name).Value

            Me.blnDataGridError = False

        Catch ex As Exception

            ' On any failure the cell is left empty, and later cells still move to their own row.
            Me.blnDataGridError = False

            e.Value = Nothing

        End Try

    End Sub

    Private Sub dgvComposers_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvComposers.MouseClick

        Dim dgv As DataGridView
        Dim hti As DataGridView.HitTestInfo

        Try

            ' The hit test decides whether the click landed on a cell, as opposed to a header or
            ' empty space, before any menu or double-click handling.
            dgv = CType(sender, System.Windows.Forms.DataGridView)

            hti = dgv.HitTest(e.X, e.Y)

            Call ReselectDataGridRow(sender)

            ' A right click on a cell builds the composer context menu, shows it at the cursor and
            ' selects the clicked row, so the menu's actions apply to that row. It also blocks the
            ' next double-click from adding a composer.
            If e.Button = Windows.Forms.MouseButtons.Right Then

                If hti.Type = DataGridViewHitTestType.Cell Then

                    PopulateContextMenu(Me.Name, sender.name, "Composer", "", Me.cmsDgvComposers)

                    Me.cmsDgvComposers.Show(sender.Cursor.position.x, sender.Cursor.position.y)

                    Me.dgvComposers.Rows(hti.RowIndex).Selected = True

                    ' following prevents double click on context menu entry from triggering
                    ' double click event of underlying datagrid
                    Me.blnDoubleClickAllowed = False

                End If

            Else

                ' following allows double click event on datagrid to be allowed. Note that return key triggers double-click like event.
                If hti.Type = DataGridViewHitTestType.Cell Then

                    Me.blnDoubleClickAllowed = True

                End If

            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub dgvComposers_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvComposers.CellDoubleClick

        Try

            Me.Cursor = Cursors.WaitCursor

            Call ReselectDataGridRow(sender)

            ' Without the armed flag a double-click only reselects the row, so a double-click made
            ' on the context menu or a header does not add a composer.
            If Me.blnDoubleClickAllowed Then

                intSelectedItemID = CInt(Me.dgvComposers.CurrentRow.Cells("ID").Value)
                strSelectedItemName = CStr(Me.dgvComposers.CurrentRow.Cells("SortName").Value)

                Call Me.AddComposerToSong()

                Me.txtName.Focus()
                Me.txtName.SelectionStart = Len(Me.txtName.Text)

            End If

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub dgvComposers_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvComposers.ColumnHeaderMouseClick

        Try

            Me.blnDoubleClickAllowed = False

            If e.Button = MouseButtons.Left Then

                ' Only columns with programmatic sort mode are handled: the recordset is re-sorted
                ' for the clicked column and the grid refilled with the same filter, then the
                ' first row and its SortName cell are selected.
                If Me.dgvComposers.Columns(e.ColumnIndex).SortMode = DataGridViewColumnSortMode.Programmatic Then

                    arrFilter(0) = Trim(Me.txtFilter.Text)
                    arrFilterField(0) = "Sortname"
                    Call GenericColumnSorting(rsComposer, Me.dgvComposers, Me.dgvComposers.Name, Me.dgvComposers.Columns(e.ColumnIndex))
                    Call PopulateJITDataGrid(rsComposer, Me.dgvComposers, Me.dgvComposers.Name, "NormalHeight", arrFilter, arrFilterField, intSelectedItemID, False)

                    ' the following is a problem. The row count and the number of rows will also get out of synch with the table count.
                    If Me.dgvComposers.RowCount > 0 Then
                        Me.dgvComposers.Rows(0).Selected = True
                        Me.dgvComposers.Rows(0).Cells("SortName").Selected = True

                    End If

                End If

            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub dgvComposers_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvComposers.CellMouseDown

        Try

            ' Records, in the shared intCtrlSelectedRow, the index of the row that was selected
            ' before this mouse press; nothing is stored when the grid is empty or has no selected
            ' row.
            If sender.rowcount > 0 Then

                If sender.SelectedRows.count > 0 Then

                    intCtrlSelectedRow = sender.SelectedRows(0).Index

                End If

            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub dgvComposers_RowPrePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) Handles dgvComposers.RowPrePaint, dgvSelectedComposers.RowPrePaint

        Try

            ' Both grids share this handler, which paints rows without the focus rectangle.
            PaintRowWithoutFocusRectangle(sender, e)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

#End Region

#Region "Selected Composers Buttons"

    Private Sub btnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveUp.Click

        Try

            Me.Cursor = Cursors.WaitCursor

            ' The column name and the combo-name prefix are passed so the helper can deal with the
            ' row's role combo as well as the row. The button states are then refreshed, because
            ' the current row may now be first or last.
            Call DataGridRowMoveUp(Me.dgvSelectedComposers, "SortName", "cmbComposerRole")

            Call Me.EnableSelectedComposerGridButtons()

            Me.txtName.Focus()
            Me.txtName.SelectionStart = Len(Me.txtName.Text)

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub btnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveDown.Click

        Try

            Me.Cursor = Cursors.WaitCursor

            Call DataGridRowMoveDown(Me.dgvSelectedComposers, "SortName", "cmbComposerRole")

            Call Me.EnableSelectedComposerGridButtons()

            Me.txtName.Focus()
            Me.txtName.SelectionStart = Len(Me.txtName.Text)

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click

        Try

            RemoveSelectedComposer()

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

#End Region

#Region "Composer Role CombobBoxes"

    Private Sub RemoveSelectedComposer()

        Try

            Me.Cursor = Cursors.WaitCursor

            ' The combo is removed before the row because RemoveComposerRoleComboBox finds it by
            ' the current row's index and resizes the grid from the reduced combo count.
            If Me.dgvSelectedComposers.RowCount > 0 Then

                Me.RemoveComposerRoleComboBox(Me.dgvSelectedComposers.CurrentRow.Index)

                Me.dgvSelectedComposers.Rows.RemoveAt(Me.dgvSelectedComposers.CurrentRow.Index)

                Me.EnableSelectedComposerGridButtons()

                Me.txtName.Focus()
                Me.txtName.SelectionStart = Len(Me.txtName.Text)

            End If

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub AddComposerRoleComboBoxesToForm(ByVal NumberComposerRoleComboBoxes As Integer, ByVal NumberOfComposers As Integer)

        Dim i As Short
        Dim cmbComposerRole As ComboBox

        Try

            i = 0

            ' With equal counts nothing changes. When there are fewer combos than composers,
            ' combos are created from the current count up to the composer count minus one. No
            ' combo is removed here.
            If NumberComposerRoleComboBoxes = NumberOfComposers Then
                Exit Sub
            End If

            If NumberComposerRoleComboBoxes < NumberOfComposers Then

                For i = CShort(NumberComposerRoleComboBoxes) To CShort(NumberOfComposers - 1)

                    cmbComposerRole = New ComboBox

                    FormatComboBox(cmbComposerRole)

                    ' The name suffix equals the grid row index the combo belongs to; other
                    ' methods find combos by this name.
                    cmbComposerRole.Name = "cmbComposerRole" & CStr(i)
                    cmbComposerRole.Width = 100
                    cmbComposerRole.ItemHeight = 12
                    cmbComposerRole.Left = 0
                    cmbComposerRole.TabStop = False

                    ' Each combo sits 17 pixels below the previous one, matching the grid's row
                    ' height. For example, combo 3 goes to 0 + 3 × 17 = 51, since the grid's top
                    ' inside the panel is 0.
                    If i = 0 Then

                        cmbComposerRole.Top = 0

                    Else

                        cmbComposerRole.Top = Me.dgvSelectedComposers.Top + (i * 17)

                    End If

                    PopulateComposerRoleComboBox(cmbComposerRole)

                    ' Every combo is drawn through cmb_DrawItem, which hands the drawing to
                    ' DrawComboBoxItems.
                    AddHandler cmbComposerRole.DrawItem, AddressOf Me.cmb_DrawItem

                    Me.pnlSelectedComposers.Controls.Add(cmbComposerRole)

                    Me.intNumberOfCoposerRoleCombos = Me.intNumberOfCoposerRoleCombos + 1

                    ' Each new combo is brought to the front of the panel, and then the grid is
                    ' brought in front of everything.
                    cmbComposerRole.BringToFront()

                Next i

            End If

            ' The grid grows to show every row, and the panel's scroll range covers 17 pixels per
            ' composer. For example, three composers give a grid 52 high and a maximum of 51.
            Me.dgvSelectedComposers.Height = (17 * NumberOfComposers) + 1
            Me.dgvSelectedComposers.BringToFront()
            Me.pnlSelectedComposers.VerticalScroll.Maximum = (17 * NumberOfComposers)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub RemoveComposerRoleComboBox(ByVal ComposerRoleNumber As Integer)

        Dim cmdComposerRoleDelete As ComboBox
        Dim i As Short
        Dim objComboToMove As ComboBox

        Try

            i = 0
            cmdComposerRoleDelete = New ComboBox
            ' After the combo for the removed row is taken out, each later combo moves up one row
            ' height and is renamed to the next lower index. This keeps combo suffixes equal to
            ' row indices once the row itself is removed. For example, removing combo 1 of 4 makes
            ' old combo 2 into combo 1 and old combo 3 into combo 2, leaving a count of 3.
            cmdComposerRoleDelete = CType(Me.pnlSelectedComposers.Controls("cmbComposerRole" & ComposerRoleNumber), ComboBox)

            Me.pnlSelectedComposers.Controls.Remove(cmdComposerRoleDelete)
            cmdComposerRoleDelete = Nothing

            ' move up remaining comboboxes
            For i = CShort(ComposerRoleNumber + 1) To CShort(Me.intNumberOfCoposerRoleCombos - 1)

                objComboToMove = New ComboBox
                objComboToMove = CType(Me.pnlSelectedComposers.Controls("cmbComposerRole" & CStr(i)), ComboBox)

                objComboToMove.Top = objComboToMove.Top - 17

                ' Following is somewhat risky. Name is reassociated with its corresponding row #.
                objComboToMove.Name = "cmbComposerRole" & CStr(i - 1)

            Next i

            Me.intNumberOfCoposerRoleCombos = Me.intNumberOfCoposerRoleCombos - 1

            ' The row is removed after this call, so the combo count is the new row count.
            Me.dgvSelectedComposers.Height = (17 * Me.intNumberOfCoposerRoleCombos) + 1
            Me.dgvSelectedComposers.BringToFront()

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub cmb_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)

        Try

            DrawComboBoxItems(sender, e)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub SelectComposerRoleComboBoxItem(ByVal ComboBoxNumber As Object, ByVal ComposerRoleName As Object)

        Dim cmb As ComboBox

        Try

            cmb = New ComboBox
            cmb = CType(Me.pnlSelectedComposers.Controls.Item("cmbComposerRole" & ComboBoxNumber), ComboBox)

            ' A null or blank role name selects the first item. Any other name is selected by
            ' value, which needs the text to match an item in the combo's list.
            If IsDBNull(ComposerRoleName) Then

                cmb.SelectedIndex = 0

            Else

                If Len(Trim(CStr(ComposerRoleName))) > 0 Then

                    cmb.SelectedItem = ComposerRoleName

                Else

                    cmb.SelectedIndex = 0

                End If

            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

#End Region

#Region "Selected Composers Datagrid"

    Private Sub dgvSelectedComposers_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvSelectedComposers.MouseClick

        Dim dgv As DataGridView
        Dim hti As DataGridView.HitTestInfo

        Try

            dgv = CType(sender, System.Windows.Forms.DataGridView)

            hti = dgv.HitTest(e.X, e.Y)

            Call ReselectDataGridRow(sender)

            ' A right click on a cell builds and shows the selected-composers menu at the cursor
            ' and selects the clicked row.
            If e.Button = Windows.Forms.MouseButtons.Right Then

                If hti.Type = DataGridViewHitTestType.Cell Then

                    PopulateContextMenu(Me.Name, sender.name, "Composer", "", Me.cmsDgvSelectedComposers)

                    Me.cmsDgvSelectedComposers.Show(sender.Cursor.position.x, sender.Cursor.position.y)

                    Me.dgvSelectedComposers.Rows(hti.RowIndex).Selected = True

                End If

            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub dgvSelectedComposers_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvSelectedComposers.CellDoubleClick

        Try

            ' following prevents datagrid from being sorted when it is double clicked.
            ReselectDataGridRow(sender)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub dgvSelectedComposers_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvSelectedComposers.CellEnter

        Try

            ' enable composer role buttons
            EnableSelectedComposerGridButtons()

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub dgvSelectedComposers_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvSelectedComposers.CellMouseDown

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

    Private Sub dgvSelectedComposers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvSelectedComposers.KeyDown

        Try

            ' Scrolls the panel to follow the keyboard selection, 17 pixels per row. With row 5
            ' selected, Up sets the scroll to 68 and Down sets it to 85. Up is ignored on the
            ' first row and Down on the last.
            If Me.dgvSelectedComposers.RowCount > 0 Then

                If e.KeyCode = Keys.Up Then
                    If Me.dgvSelectedComposers.SelectedRows.Count > 0 Then
                        If Me.dgvSelectedComposers.SelectedRows.Item(0).Index > 0 Then
                            Me.pnlSelectedComposers.VerticalScroll.Value = 17 * (Me.dgvSelectedComposers.SelectedRows.Item(0).Index - 1)
                        End If
                    End If
                End If

                If e.KeyCode = Keys.Down Then
                    If Me.dgvSelectedComposers.SelectedRows.Count > 0 Then
                        If Me.dgvSelectedComposers.SelectedRows.Item(0).Index < (Me.dgvSelectedComposers.RowCount - 1) Then
                            Me.pnlSelectedComposers.VerticalScroll.Value = 17 * Me.dgvSelectedComposers.SelectedRows.Item(0).Index
                        End If
                    End If
                End If

            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub cmsDgvSelectedComposers_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsDgvSelectedComposers.ItemClicked

        Dim strSort As String
        Dim contextMenuItem As Object
        Dim row As DataGridViewRow

        Try

            strSort = ""

            contextMenuItem = e.ClickedItem

            If contextMenuItem.GetType.Name = "ToolStripMenuItem" Then
                ' do nothing
            Else
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            ' sort property must be reapplied to composer recordset after recordset has been used in lookup screen.
            strSort = rsComposer.Sort

            Select Case e.ClickedItem.Name

                Case "ComposerMaintain"

                    ' Edits the composer on the first selected row of this grid through the lookup
                    ' screen. It then refreshes the composers grid and copies the name now in
                    ' strSelectedItemName into every row holding that composer.
                    intSelectedItemID = CInt(Me.dgvSelectedComposers.SelectedRows(0).Cells("ID").Value)
                    strSelectedItemName = CStr(Me.dgvSelectedComposers.SelectedRows(0).Cells("SortName").Value)
                    blnAddComposerToSong = False
                    Call MaintainLookupData("Composer", intSelectedItemID, strSelectedItemName)
                    rsComposer.Sort = strSort
                    ' the filter on rsComposer will remain unequal to 0. Thus, a filter does not need to be reapplied.
                    Call Me.PopulateComposerDataGrid()

                    ' if updated composer in dgvSelectedComposers update that composer's name in the datagrid.
                    With dgvSelectedComposers

                        For Each row In .Rows

                            If row.Cells("Id").Value = intSelectedItemID Then

                                row.Cells("Sortname").Value = strSelectedItemName

                            End If

                        Next

                    End With

            End Select

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

#End Region

#Region "Add Composer"

    Public Sub AddComposerToSong()

        Dim objComposersAllowed As Object

        Try

            objComposersAllowed = True
            ' A row is added only when a composer ID above zero has been chosen. The combo count
            ' is then brought up to the new row count, and the chosen ID and name are cleared, so
            ' the same pick cannot be added twice by a later call.
            If (intSelectedItemID > 0) And objComposersAllowed Then

                Me.dgvSelectedComposers.Rows.Add(intSelectedItemID, strSelectedItemName)

                Me.AddComposerRoleComboBoxesToForm(Me.intNumberOfCoposerRoleCombos, Me.dgvSelectedComposers.RowCount)

                strSelectedItemName = ""
                intSelectedItemID = 0

                ' make last row selected row
                Me.dgvSelectedComposers.Rows(Me.dgvSelectedComposers.RowCount - 1).Selected = True

                ' when added to dgvSelectedComposers a row selector is created. This row selector
                ' is not part of a cell. Thus, when a cell reference is used to get the index of selected row
                ' the row selector is overlooked. Thus, because of the selected row selector you need
                ' either deselect the leftmost cell and select the next cell over, select the rightmost cell
                ' and then the cell to the left of it or do the following:
                Me.dgvSelectedComposers.Rows(Me.dgvSelectedComposers.RowCount - 1).Cells(1).Selected = True

                Call EnableSelectedComposerGridButtons()

            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

#End Region

#Region "Navigate Selected Composers Datagrid"

    Private Sub EnableSelectedComposerGridButtons()

        Try

            ' With no rows, all three buttons are off. Otherwise Remove is on, Move Up is off on
            ' the first row and Move Down is off on the last, so a single row enables only Remove.
            If Me.dgvSelectedComposers.RowCount = 0 Then

                Me.btnRemove.Enabled = False
                Me.btnMoveUp.Enabled = False
                Me.btnMoveDown.Enabled = False

            Else

                Me.btnRemove.Enabled = True

                If Me.dgvSelectedComposers.CurrentRow.Index = (Me.dgvSelectedComposers.RowCount - 1) Then

                    Me.btnMoveDown.Enabled = False

                Else

                    Me.btnMoveDown.Enabled = True

                End If

                If Me.dgvSelectedComposers.CurrentRow.Index = 0 Then

                    Me.btnMoveUp.Enabled = False

                Else

                    Me.btnMoveUp.Enabled = True

                End If

            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

#End Region

#Region "Notes"

    Private Sub cmsRichTextBox_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsRichTextBox.ItemClicked

        Dim contextMenuItem As Object

        Try

            contextMenuItem = e.ClickedItem

            If contextMenuItem.GetType.Name = "ToolStripMenuItem" Then
                ' do nothing
            Else
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            ' Runs the chosen edit or format command from the menu against the notes box.
            EditContextMenuItemCliked(cmsRichTextBox, e.ClickedItem.Name, Me.rtbNotes)

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub rtbNotes_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rtbNotes.MouseUp

        Try

            If e.Button = Windows.Forms.MouseButtons.Right Then

                ' The menu is rebuilt on each right click from the font of the current selection,
                ' then shown at the mouse position.
                PopulateEditContextMenu(Me.cmsRichTextBox, Me.rtbNotes.SelectionFont)

                Me.cmsRichTextBox.Show(System.Windows.Forms.Control.MousePosition.X, System.Windows.Forms.Control.MousePosition.Y)

            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub rtbNotes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rtbNotes.KeyDown

        Try

            ' Notes keystrokes go through the shared KeyDownEdit handler.
            KeyDownEdit(sender, e)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub rtbNotes_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles rtbNotes.LinkClicked

        Try

            ' Opens a clicked link by starting xdg-open with the link text as its argument.
            System.Diagnostics.Process.Start("xdg-open", e.LinkText)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

#End Region

#Region "Save And Cancel Buttons"

    Private Sub EnableSongSaveButtons()

        Try

            ' Both save buttons need a name and a sort name that are not blank after trimming.
            If (Len(Trim(Me.txtName.Text)) > 0) And (Len(Trim(Me.txtSortName.Text)) > 0) Then

                Me.btnSave.Enabled = True
                Me.btnSaveAdd.Enabled = True

            Else

                Me.btnSave.Enabled = False
                Me.btnSaveAdd.Enabled = False

            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnSaveAdd.Click

        Try

            Me.Cursor = Cursors.WaitCursor

            ' One handler serves both buttons; the sender's name, btnSave or btnSaveAdd, tells
            ' SaveSong whether to close or to reset for another song.
            SaveSong(sender.name)

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub SaveSong(ByVal SelectedButtonName As String)

        ' The arrays are sized from the combo count and the row count. With no composers both
        ' upper bounds are −1, which gives empty arrays.
        Dim arr_intComposerRole(Me.intNumberOfCoposerRoleCombos - 1) As Integer
        Dim arr_intComposer(Me.dgvSelectedComposers.RowCount - 1) As Integer

        Dim blnComposerUpdated As Boolean = False

        Try

            Me.Cursor = Cursors.WaitCursor

            ' populate values in clsSelectedSong from form control values
            clsSelectedSong.Name = Trim(Me.txtName.Text)
            clsSelectedSong.SortName = Trim(Me.txtSortName.Text)
            clsSelectedSong.Instrumental = Me.chkInstrumental.Checked
            ' Notes are stored as trimmed RTF only when their visible text is not blank; otherwise
            ' an empty string is stored, even if the box still holds formatting.
            If Len(Trim(Me.rtbNotes.Text)) > 0 Then
                clsSelectedSong.Notes = Trim(Me.rtbNotes.Rtf)
            Else
                clsSelectedSong.Notes = ""
            End If

            ' arr_intComposerRole indicates what composer roles have been selected for the song that
            ' is about to be saved in the database
            Call PopulateintComposerRole(Me.pnlSelectedComposers, arr_intComposerRole, Me.intNumberOfCoposerRoleCombos)

            ' arr_intComposer indicates what composers have been selected for the song that
            ' is about to be saved in the database
            Call PopulateArrID(Me.dgvSelectedComposers, arr_intComposer)

            ' If MaintainSongRecord returns False and the dialog is not part of the add-track
            ' process, the form stays open with its current values so the user can correct them.
            blnComposerUpdated = MaintainSongRecord(True, True, arr_intComposerRole, arr_intComposer)

            If Not blnComposerUpdated And Not blnAddTrackForSongProcess Then

                ' do not close form and do not reset dialog to add
                Me.Cursor = Cursors.Default
                Exit Sub

            End If

            ' During the add-track process in Add mode, when the reference data asks for it, the
            ' new song is also written as a track on the selected disc, and the song ID is then
            ' zeroed.
            If blnAddTrackForSongProcess And strMaintainSongMode = "Add" And clsReferenceData.AutomaticallyAddTrack Then

                AddTrackToDisc()
                clsSelectedSong.ID = 0

            End If

            Select Case SelectedButtonName

                Case "btnSave"
                    Me.Close()

                ' Save & Add resets the song object and the fields for the next song. The selected
                ' composers and their role combos are left as they are. Instrumental stays checked
                ' only when RetainLyrics is set, and the placeholder lyrics are then put back,
                ' because the reset song has none.
                Case "btnSaveAdd"

                    ' reset values in clsSelectedSong
                    Call ResetSongClass(clsSelectedSong)

                    ' Clearing the name fires txtName_TextChanged, which also clears the sort name
                    ' and disables both save buttons until a new name is typed.
                    Me.txtName.Text = ""
                    Me.txtSortName.Text = ""
                    If Not clsReferenceData.RetainLyrics Then
                        Me.chkInstrumental.Checked = False
                    End If
                    If Me.chkInstrumental.Checked Then
                        clsSelectedSong.Lyrics = "<Instrumental>"
                    End If
                    Me.rtbNotes.Rtf = ""
                    Me.txtName.Focus()
                    Me.txtName.SelectionStart = Len(Me.txtName.Text)

            End Select

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub AddTrackToDisc()

        Dim intTrackNumber As Integer = 0

        Try

            ' get new track number
            Call CalculateTrackNumber(clsSelectedDisc.ID)

            'get detail about selected song
            Call PopulateSongClass(clsSelectedSong, clsSelectedSong.ID)

            ' populate values in SelectedTrack from values in previously defined classes and selected classes
            SelectedTrack.Name = clsSelectedSong.Name
            ' Album-wide flags (Live, Mono, Remastered) come from the selected album, and
            ' Instrumental from the song; every other track flag starts False and the length
            ' starts at 0.
            SelectedTrack.FK_AlbumID = clsSelectedAlbum.ID
            SelectedTrack.FK_DiscID = clsSelectedDisc.ID
            SelectedTrack.FK_SongID = clsSelectedSong.ID
            SelectedTrack.MultiTrackSequence = 0
            SelectedTrack.Length = 0
            SelectedTrack.Notes = ""
            SelectedTrack.Acoustic = False
            SelectedTrack.BonusTrack = False
            SelectedTrack.Demo = False
            SelectedTrack.Extended = False
            SelectedTrack.Hidden = False
            SelectedTrack.Instrumental = clsSelectedSong.Instrumental
            SelectedTrack.Live = clsSelectedAlbum.Live
            SelectedTrack.Mono = clsSelectedAlbum.Mono
            SelectedTrack.Remastered = clsSelectedAlbum.Remastered
            SelectedTrack.Remix = False
            SelectedTrack.SingleTrack = False
            SelectedTrack.Video = False

            ' Write track to database
            rsAlbumArtist.Filter = FilterGroupEnum.adFilterNone
            ' The album's artist role and artist arrays are passed to MaintainTrackRecord, and the
            ' filter on rsAlbumArtist is cleared just before the write.
            Call MaintainTrackRecord(clsSelectedAlbum.arrArtistRoleID, clsSelectedAlbum.arrArtistID, Nothing, Nothing, Nothing, False)

            ' used to render underline and bolding on moved track
            blnTrackAdded = True
            ' The disc form's track grid is refilled while blnTrackAdded is True, and the flag is
            ' cleared straight after.
            frmMaintainDisc.PopulateTrackGrid(-1)
            blnTrackAdded = False

            ' reset values in SelectedTrack
            Call ResetTrackVariables()

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Try

            Me.Cursor = Cursors.WaitCursor

            ' Closing without saving fires FormClosed, which clears strMaintainSongMode.
            Me.Close()

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

#End Region

End Class
