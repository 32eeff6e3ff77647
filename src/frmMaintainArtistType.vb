Option Explicit On

Public Class frmMaintainArtistType

#Region "Form events"
    Private Sub frmMaintainArtistType_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        'Called after the form is loaded. Make sure the artist type name textbox has focus and the cursor is placed at the end of the text.

        Try

            txtArtistType.Focus()
            ' Activated fires each time the dialog regains focus, so the caret is moved to the end
            ' of the name every time, not only after loading.
            txtArtistType.SelectionStart = Len(txtArtistType.Text)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub
    Private Sub frmMaintainArtistType_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'Called when the form is closed. Clean up code.

        Try

            'Clear the variable controlling the mode
            strSelectGenericMode = ""

        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub
    Private Sub frmMaintainArtistType_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Called as the form is loaded. Set the form parameters; populate the data entry controls from the database; set the form focus and cursor position.

        Try

            'Initially hide the form 
            Me.Visible = False

            'Set the cursor to a wait cursor while the form is being set up
            Me.Cursor = Cursors.WaitCursor

            'Set the text of the drop down list objects
            Icon = frmMain.Icon
            Text = strSelectGenericMode & " " & ReplaceUnderscore(strSelectGenericType)

            'Format the form & the form controls and position and size all the controls
            FormatForm(Me)
            ' The button layout reads strSelectGenericMode, so the mode must be set before the
            ' form loads. FormClosed clears it for the next opening.
            SizeAndPositionControls()

            'Populate the sortname formatting combo box
            PopulateSortnameFormattingComboBox()

            'Set the tooltip text for the form controls
            SetToolTipText()

            'Set the form controls to reflect the database for the selected item
            If strSelectGenericMode = "Maintain" Then

                'Select the required artist type record
                rsArtistType.Filter = "ID = " & intSelectedItemID

                'Set the form controls
                txtArtistType.Text = rsArtistType.Fields("Name").Value
                chkDefault.Checked = rsArtistType.Fields("Default").Value

                'Select the sortname formatting record based on artist type record's sorting formatting ID field value
                rsSortnameFormatting.Filter = "Id = " & rsArtistType.Fields("FK_SortnameFormattingID").Value

                ' This relies on the combo having been populated just above, since SelectedItem
                ' only selects a value already in Items. With no matching formatting row, the
                ' index 0 default stays.
                If rsSortnameFormatting.RecordCount > 0 Then
                    cmbSortnameFormatting.SelectedItem = rsSortnameFormatting.Fields("Name").Value
                End If

                ' Both recordsets are reused elsewhere, so the filters are cleared here. Otherwise
                ' later reads would only see the one filtered row.
                rsSortnameFormatting.Filter = ADODB.FilterGroupEnum.adFilterNone
                rsArtistType.Filter = ADODB.FilterGroupEnum.adFilterNone

            Else
                'the form is in Add mode
                intSelectedItemID = 0
            End If

            'Set the save / save and add button enabled property
            EnableArtistTypeSaveButtons()

            'make sure the form is centered
            Me.CenterToParent()

            'Set the cursor back to the default cursor
            Me.Cursor = Cursors.Default

            'Make the form visible
            Me.Visible = True

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

#End Region

#Region "Form format"
    Private Sub SizeAndPositionControls()
        ' Size & position controls on form.

        Try

            ' Width For Form
            Me.Width = 328

            ' Artist Type information frame
            fraMaintainArtistType.Width = Me.ClientSize.Width - 14
            fraMaintainArtistType.Left = 7
            fraMaintainArtistType.Top = 3

            ' Artist type name label
            lblArtistType.Top = 15
            lblArtistType.Left = 7
            lblArtistType.Width = 82
            lblArtistType.Height = 21
            lblArtistType.TextAlign = ContentAlignment.MiddleRight

            ' Artist type name textbox
            txtArtistType.Top = 15
            txtArtistType.Width = 184
            txtArtistType.Height = 21
            txtArtistType.Left = lblArtistType.Left + lblArtistType.Width + 7
            ' The name is limited to 50 characters as typed.
            txtArtistType.MaxLength = 50

            ' Artist type default label()
            lblDefault.Top = lblArtistType.Top + lblArtistType.Height + 7
            lblDefault.Left = 7
            lblDefault.Width = 82
            lblDefault.Height = 21
            lblDefault.TextAlign = ContentAlignment.MiddleRight

            ' Artist type default checkbox
            chkDefault.Top = lblDefault.Top + (lblDefault.Height - chkDefault.Height) / 2
            chkDefault.Width = 184
            chkDefault.Height = 21
            chkDefault.Left = lblDefault.Left + lblDefault.Width + 7

            ' Artist type formatting label
            lblFormatting.Top = lblDefault.Top + lblDefault.Height + 7
            lblFormatting.Left = 7
            lblFormatting.Width = 82
            lblFormatting.Height = 21
            lblFormatting.TextAlign = ContentAlignment.MiddleRight

            ' Artist type formatting combo box
            cmbSortnameFormatting.Top = lblDefault.Top + lblDefault.Height + 7
            cmbSortnameFormatting.Width = 184
            cmbSortnameFormatting.ItemHeight = 14
            cmbSortnameFormatting.Left = lblFormatting.Left + lblFormatting.Width + 7
            cmbSortnameFormatting.MaxLength = 50

            ' Size the frame
            fraMaintainArtistType.Height = cmbSortnameFormatting.Top + cmbSortnameFormatting.Height + 7

            ' Set comman button widths and heights
            btnSave.Width = 57
            btnSaveAdd.Width = 57
            btnCancel.Width = 57
            btnCancel.Height = 24
            btnSave.Height = 24
            btnSaveAdd.Height = 24

            ' Save & cancel buttons
            If strSelectGenericMode = "Add" Then
                ' Save, save & add & cancel buttons
                btnSave.Left = CInt((Me.Width - 211) / 2)
                btnSaveAdd.Left = btnSave.Left + 57 + 20
                btnCancel.Left = btnSave.Left + 114 + 40
            Else
                ' Save & cancel buttons
                btnSaveAdd.Visible = False
                ' 134 is two 57-wide buttons plus one 20 gap. With Width 328: (328 - 134) / 2 =
                ' 97, so Cancel sits at 174.
                btnSave.Left = CInt((Me.Width - 134) / 2)
                btnCancel.Left = btnSave.Left + 57 + 20
            End If

            ' The frame height must already be set from the combo's position, because the buttons
            ' and then the form height are stacked below it.
            btnSave.Top = fraMaintainArtistType.Top + fraMaintainArtistType.Height + 7
            btnSaveAdd.Top = btnSave.Top
            btnCancel.Top = btnSave.Top

            ' Set the form height
            Me.Height = btnSave.Top + btnSave.Height + 7 + BorderSize + SystemInformation.CaptionHeight

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

#End Region

#Region "Populate controls"
    Private Sub SetToolTipText()
        'Sets the tooltip text

        Try

            ttp.SetToolTip(txtArtistType, "Name")
            ttp.SetToolTip(chkDefault, "Sort name")
            ttp.SetToolTip(cmbSortnameFormatting, "Sortname formatting")
            ttp.SetToolTip(btnSave, "Save " & strSelectGenericType)
            ttp.SetToolTip(btnSaveAdd, "Save " & strSelectGenericType & " and add another")
            ttp.SetToolTip(btnCancel, "Cancel")

        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub

    Private Sub PopulateSortnameFormattingComboBox()
        'Populates the sortname formatting combo box

        Try

            ' Setting the Filter also moves the ADO cursor back to the first record, so the loop
            ' below reads every row from the start.
            rsSortnameFormatting.Filter = ADODB.FilterGroupEnum.adFilterNone
            ' The list order follows ID, so index 0 is the lowest-ID formatting. It is the default
            ' here and again after Save +.
            rsSortnameFormatting.Sort = "ID"

            cmbSortnameFormatting.Items.Clear()

            While Not rsSortnameFormatting.EOF
                cmbSortnameFormatting.Items.Add(rsSortnameFormatting.Fields("Name").Value)
                rsSortnameFormatting.MoveNext()
            End While

            If cmbSortnameFormatting.Items.Count > 0 Then
                cmbSortnameFormatting.SelectedIndex = 0
            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub

#End Region

#Region "draw controls"
    'Artist type formatting drop down list
    Private Sub cmbSortnameFormatting_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbSortnameFormatting.DrawItem

        'Draws the combo box items (reversed or not)
        Try

            DrawComboBoxItems(sender, e)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub
#End Region

#Region "key presses"

    Private Sub txtArtistType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtArtistType.KeyDown
        'When the enter (return) key is pressed in the artist type name textbox, press the save/save and add button

        Try

            If e.KeyCode = Keys.Return Then
                e.SuppressKeyPress = True
                ' The sender here is the textbox, so the Select Case in btnSave_Click falls to
                ' Case Else and the form closes after saving. Enter never resets the dialog for
                ' another record, even in Add mode.
                btnSave_Click(sender, e)
            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

#End Region

#Region "Form controls"

    Private Sub txtArtistType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtArtistType.TextChanged
        'When the text in the textbox changes, enable or disable the save and save and add button - set according to whether the artist type name field is populated.

        Try

            EnableArtistTypeSaveButtons()

        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub

    Private Sub EnableArtistTypeSaveButtons()
        'enable or disable the save and save and add button - set according to whether the artist type name field is populated.

        Try

            ' A name of only spaces counts as empty, matching the Trim applied when saving.
            If Len(Trim(txtArtistType.Text)) > 0 Then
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


#End Region

#Region "perform actions - command buttons"
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnSaveAdd.Click
        'saves the data and closes the form or not.

        Try

            Dim intSortnameFormattingID As Integer
            Dim blnSuccess As Boolean

            Me.Cursor = Cursors.WaitCursor

            'set the saved successfully variable to false
            blnSuccess = False

            'Set the sortname formatting to 0 - formatting unknown
            intSortnameFormattingID = 0

            Me.Cursor = Cursors.WaitCursor

            'check the sortname formatting record and get the id
            rsSortnameFormatting.Filter = "Name = '" & FormatApostrophe(cmbSortnameFormatting.SelectedItem.ToString) & "'"
            ' Zero matches or more than one both give 0, the "formatting unknown" value set above.
            If rsSortnameFormatting.RecordCount = 1 Then
                intSortnameFormattingID = CInt(rsSortnameFormatting.Fields("ID").Value)
            Else
                intSortnameFormattingID = 0
            End If

            'remove the filter from the sortname formatting recordset.
            rsSortnameFormatting.Filter = ADODB.FilterGroupEnum.adFilterNone

            blnSuccess = MaintainArtistTypeRecord(intSelectedItemID, Trim(txtArtistType.Text), chkDefault.Checked, intSortnameFormattingID)

            ' On failure the form stays open with the user's entries intact. The cursor is
            ' restored here because Exit Sub skips the reset at the end.
            If Not blnSuccess Then
                'If the data was not saved end the sub
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            'close the form if the save button was pressed; otherwise run the code to reset the form for a new record.
            Select Case sender.name

                ' These cases match the control Name values set in the designer. Renaming a button
                ' without updating them sends it to Case Else.
                Case "btnSave"
                    Close()

                Case "btnSaveAdd" 'Save and add button

                    ' ID 0 is the same marker Load uses for Add mode, so the next save creates a
                    ' new record instead of updating the one just saved.
                    intSelectedItemID = 0
                    strSelectedItemName = ""

                    'reset the form for adding another record
                    txtArtistType.Text = ""
                    chkDefault.Checked = False

                    ' This returns the combo to the lowest-ID formatting, the same default as when
                    ' the form loads.
                    cmbSortnameFormatting.SelectedIndex = 0


                    'set the focus
                    txtArtistType.Focus()
                    txtArtistType.SelectionStart = Len(txtArtistType.Text)

                Case Else 'Any other caller - close the form
                    Close()

            End Select

            Me.Cursor = Cursors.Default
        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        'Cancel button clicked - cancel the form.

        Try

            Me.Cursor = Cursors.WaitCursor

            'Perform no action clean up code - just close the form.
            Close()

            Me.Cursor = Cursors.Default
        Catch ex As Exception

            ErrorProcess(ex)

        End Try
    End Sub

#End Region

End Class
