Public Class frmMaintainComposer

    'Track whether window is loading
    Private blnInitialLoad As Boolean

    Private Sub frmMaintainComposer_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        'Put focus into txtName text box
        Try
            'Put focus into text boxes
            txtName.Focus()
            ' Runs on every activation, putting the caret after any existing text rather than
            ' selecting it.
            txtName.SelectionStart = Len(txtName.Text)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub frmMaintainComposer_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'Reset strSelectGenericMode mode
        Try
            ' Load reads this shared mode for the caption, the layout and whether to read
            ' rsComposer, so callers must set it before each show.
            strSelectGenericMode = ""
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub frmMaintainComposer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The form stays hidden while it is sized and filled, and is shown only after the
            ' layout and values are final.
            Me.Visible = False
            Me.Cursor = Cursors.WaitCursor
            ' While this is True, txtName_TextChanged leaves the sort name alone, so a loaded
            ' record keeps its stored sort name instead of one rebuilt from the name.
            blnInitialLoad = True
            'Assign main form icon to Icon
            Me.Icon = frmMain.Icon
            'Set form caption
            Me.Text = strSelectGenericMode & " Composer"
            'Format form as standard
            FormatForm(Me)
            'Size and position controls
            SizeAndPositionControls()
            'Set tooltip text
            SetTooltipText()
            'Enable/Disable save buttons
            EnableSaveButtons()
            'If Maintain mode then populate text boxes from rsComposer
            If strSelectGenericMode = "Maintain" Then
                'Filter record by composer ID
                rsComposer.Filter = "ID = " & intSelectedItemID
                'Populate controls
                txtName.Text = rsComposer.Fields("Name").Value
                txtSortName.Text = rsComposer.Fields("SortName").Value
                ' Display name must be set after sort name, because setting the sort name fires
                ' txtSortName_TextChanged, which overwrites the display name with the text before
                ' the comma.
                txtDisplayName.Text = rsComposer.Fields("DisplayName").Value
                'Remove filter
                rsComposer.Filter = ADODB.FilterGroupEnum.adFilterNone
            Else
                'Reset variables to 0
                intSelectedItemID = 0
            End If
            'Centre form
            Me.CenterToParent()
            ' The cursor is restored before the form is shown, since the wait cursor was set while
            ' it was hidden.
            Me.Cursor = Cursors.Default
            'Set blnInitialLoad = False
            blnInitialLoad = False
            Me.Visible = True
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub SizeAndPositionControls()
        'Purpose:   Position controls on form
        Try
            'Form width
            Me.Width = 148 + 180
            'Group box
            fraMaintainComposer.Width = Me.ClientSize.Width - 14
            fraMaintainComposer.Left = 7
            fraMaintainComposer.Top = 3
            'Name label
            lblName.Top = 15
            lblName.Left = 7
            lblName.Width = 82
            lblName.Height = 21
            lblName.TextAlign = ContentAlignment.MiddleRight
            'Name text box
            txtName.Top = 15
            txtName.Width = 184
            txtName.Height = 21
            txtName.Left = lblName.Left + lblName.Width + 7
            txtName.MaxLength = 50
            'Sort name same button
            btnSortNameSame.Width = 24
            btnSortNameSame.Height = 24
            ' Each row sits 7 below the one above. Name top 15 gives button 43, sort name 74,
            ' display name 102, and group height 130.
            btnSortNameSame.Top = txtName.Top + txtName.Height + 7
            ' Centres the button under the name box. Example: txtName.Left = 96, and (184 - 24) /
            ' 2 = 80 gives 176.
            btnSortNameSame.Left = txtName.Left + (txtName.Width - btnSortNameSame.Width) / 2
            'Sort name label
            lblSortName.Top = btnSortNameSame.Top + btnSortNameSame.Height + 7
            lblSortName.Left = 7
            lblSortName.Width = 82
            lblSortName.Height = 21
            lblSortName.TextAlign = ContentAlignment.MiddleRight
            'Sort name text box
            txtSortName.Top = btnSortNameSame.Top + btnSortNameSame.Height + 7
            txtSortName.Width = 184
            txtSortName.Height = 21
            txtSortName.Left = lblSortName.Left + lblSortName.Width + 7
            txtSortName.MaxLength = 50
            'Display Name label
            lblDisplayName.Top = lblSortName.Top + lblSortName.Height + 7
            lblDisplayName.Left = 7
            lblDisplayName.Width = 82
            lblDisplayName.Height = 21
            lblDisplayName.TextAlign = ContentAlignment.MiddleRight
            'Display Name text box
            txtDisplayName.Top = txtSortName.Top + txtSortName.Height + 7
            txtDisplayName.Width = 184
            txtDisplayName.Height = 21
            txtDisplayName.Left = lblSortName.Left + lblSortName.Width + 7
            txtDisplayName.MaxLength = 50
            'Reset group box height
            fraMaintainComposer.Height = txtDisplayName.Top + txtDisplayName.Height + 7
            'Button widths
            btnSave.Width = 57
            btnSaveAdd.Width = 57
            btnCancel.Width = 57
            'Button heights
            btnCancel.Height = 24
            btnSave.Height = 24
            btnSaveAdd.Height = 24
            'Left
            If strSelectGenericMode = "Add" Then
                ' Buttons are centred on the window width of 328. Example: (328 - 211) / 2 = 58.5,
                ' which rounds to even as 58. Save + is then at 135 and Cancel at 212.
                btnSave.Left = (Me.Width - (3 * 57 + 2 * 20)) / 2
                btnSaveAdd.Left = btnSave.Left + 57 + 20
                btnCancel.Left = btnSave.Left + 2 * 57 + 2 * 20
            Else
                ' Outside Add mode only Save and Cancel are shown.
                btnSaveAdd.Visible = False
                ' With two buttons: (328 - 134) / 2 = 97, and Cancel sits at 174.
                btnSave.Left = (Me.Width - (2 * 57 + 20)) / 2
                btnCancel.Left = btnSave.Left + 57 + 20
            End If
            'Top
            btnSave.Top = fraMaintainComposer.Top + fraMaintainComposer.Height + 7
            btnSaveAdd.Top = btnSave.Top
            btnCancel.Top = btnSave.Top
            'Form height
            Me.Height = btnSave.Top + btnSave.Height + 7 + +BorderSize + SystemInformation.CaptionHeight
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub SetTooltipText()
        'Purpose:   Set tooltip text
        Try
            'Name text box
            ttp.SetToolTip(txtName, "Name")

            ttp.SetToolTip(btnSortNameSame, "Copy to sort name and display name")
            'Sort name text box
            ttp.SetToolTip(txtSortName, "Sort name")
            'Display name text box
            ttp.SetToolTip(txtDisplayName, "Display name")
            'Save button
            ttp.SetToolTip(btnSave, "Save composer")
            'Save and add button
            ttp.SetToolTip(btnSaveAdd, "Save composer and add another")
            'Cancel button
            ttp.SetToolTip(btnCancel, "Cancel")

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' SuppressKeyPress stops Enter from also reaching the text box.
    ''' </summary>
    Private Sub txtName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtName.KeyDown
        'Purpose:   If user presses enter then execute save button click
        Try
            'If key is Enter
            If e.KeyCode = Keys.Enter Then
                'Suppress key press
                e.SuppressKeyPress = True
                'Execute save code
                If btnSave.Enabled Then btnSave_Click(sender, e)
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        'Purpose:   Format sort name from name
        Try
            'If not initial load then
            If blnInitialLoad = False Then
                'Format txtName.text into txtSortName.text
                txtSortName.Text = FormatGroup(txtName.Text)

                'If txtSortName.text equals txtName.text then format txtName.text as a name
                If txtSortName.Text = txtName.Text Then
                    ' FormatGroup gave back the name unchanged, so the name is reformatted with
                    ' FormatName instead.
                    txtSortName.Text = FormatName(txtName.Text)
                End If
            End If

            'Enable save buttons
            EnableSaveButtons()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies only to the sort name; the display name follows through txtSortName_TextChanged.
    ''' </summary>
    Private Sub btnSortNameSame_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSortNameSame.Click
        'Purpose:   Copy Name to Sort Name and Display Name
        Try
            Me.Cursor = Cursors.WaitCursor
            'Copy Name to Sort Name and Display Name
            txtSortName.Text = txtName.Text
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub txtSortName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSortName.KeyDown
        'Purpose:   If user presses enter then execute save button click
        Try
            'If key is Enter
            If e.KeyCode = Keys.Enter Then
                'Suppress key press
                e.SuppressKeyPress = True
                'Execute save code
                If btnSave.Enabled Then btnSave_Click(sender, e)
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub txtSortName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSortName.TextChanged
        'Purpose:   Remove any text after first comma
        Try
            ' Every change to the sort name, typed or derived, replaces the display name, so any
            ' hand edit of the display name is lost if the sort name changes afterwards.
            txtDisplayName.Text = FormatTextBeforeComma(txtSortName.Text)
            'Enable save buttons
            EnableSaveButtons()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub txtDisplayName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDisplayName.KeyDown
        'Purpose:   If user presses enter then execute save button click
        Try
            'If key is Enter
            If e.KeyCode = Keys.Enter Then
                'Suppress key press
                e.SuppressKeyPress = True
                'Execute save code
                If btnSave.Enabled Then btnSave_Click(sender, e)
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub txtDisplayName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDisplayName.TextChanged
        'Purpose:   Enabled Save buttons if and only if controls contain text
        Try
            'Enable save buttons
            EnableSaveButtons()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saving needs all three boxes to hold non-blank text; text of only spaces counts as empty.
    ''' </summary>
    Private Sub EnableSaveButtons()
        'Purpose:   Enable save buttons if text boxes contain text
        Try
            'If txts contain text then enable save buttons
            If Len(Trim(txtName.Text)) > 0 And Len(Trim(txtSortName.Text)) > 0 And Len(Trim(txtDisplayName.Text)) > 0 Then
                btnSave.Enabled = True
                btnSaveAdd.Enabled = True
            Else
                btnSave.Enabled = False
                btnSaveAdd.Enabled = False
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handles both Save and Save +, and is also called from the Enter key handlers.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnSaveAdd.Click
        'Purpose:   Save Composer
        Try
            'Set wait cursor
            Me.Cursor = Cursors.WaitCursor
            'Declare variables
            Dim blnResult As Boolean = False

            'Assign selected name to strSelectedItemName
            strSelectedItemName = Trim(txtSortName.Text)

            'If Add mode then maintain record
            If strSelectGenericMode = "Add" Then
                'Add record
                blnResult = MaintainComposerRecord(intSelectedItemID, Trim(txtName.Text), strSelectedItemName, Trim(txtDisplayName.Text))
            Else
                'Edit record
                blnResult = MaintainComposerRecord(intSelectedItemID, Trim(txtName.Text), strSelectedItemName, Trim(txtDisplayName.Text))
            End If

            'If not blnResult then Exit Sub
            If blnResult = False Then
                ' On a failed save the form stays open with the entered values kept.
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            'If set from maintain song mode then add composer
            If strMaintainSongMode <> "" And blnAddComposerToSong = True Then
                'Add composer
                frmMaintainSong.AddComposerToSong()
                'Reload composer grid
                frmMaintainSong.PopulateComposerDataGrid()
            End If

            'Determine whether sender.Name = "btnSave" or "btnSaveAdd"
            Select Case sender.name
                ' sender.name is a late-bound call on Object, so it matches the control's Name
                ' property.
                Case Is = "btnSave"
                    'Unload form
                    Me.Close()

                ' Only reachable in Add mode, since Save + is hidden otherwise. Clearing the boxes
                ' fires their TextChanged handlers, and with all three empty the save buttons end
                ' up disabled.
                Case Is = "btnSaveAdd"
                    'Reset all values
                    intSelectedItemID = 0
                    strSelectedItemName = ""
                    'Clear text boxes
                    txtName.Text = ""
                    txtSortName.Text = ""
                    txtDisplayName.Text = ""
                    'Set focus to txtName
                    txtName.Focus()
                    txtName.SelectionStart = Len(txtName.Text)

                ' The Enter key handlers pass a text box as sender, so saving by Enter lands here
                ' and closes the form even in Add mode.
                Case Else
                    'Unload form
                    Me.Close()
            End Select

            'Reset cursor
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        'Purpose:   Unload form without saving
        Try
            'Set wait cursor
            Me.Cursor = Cursors.WaitCursor
            'Reset all values
            intSelectedItemID = 0
            ' Cancel clears the shared selection so callers see no composer chosen.
            strSelectedItemName = ""
            'Close form
            Me.Close()
            'Reset cursor
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

End Class
