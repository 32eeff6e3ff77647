''' <summary>
''' A small dialog for adding or renaming one named item of a generic type, driven by module-level
''' state that the caller sets before showing it. strSelectGenericMode ("Add" or "Maintain") and
''' strSelectGenericType decide the caption, label, layout and tooltips, and in Maintain mode
''' strSelectedItemName and intSelectedItemID identify the existing item. Load builds everything,
''' the text box events keep the save buttons enabled only for non-blank input, and both save
''' buttons and Enter go through btnSave_Click, which hands the trimmed text to
''' MaintainSingleFieldData. Closing clears the mode, so it must be set again before each opening.
''' </summary>
Public Class frmMaintainGenericSingleField

    Private Sub frmMaintainGenericSingleField_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated

        Try

            txtField.Focus()
            ' Puts the caret after any preloaded name, so in Maintain mode typing appends rather
            ' than replacing the selected text.
            txtField.SelectionStart = Len(txtField.Text)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub frmMaintainGenericSingleField_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' Clearing the shared mode means a later opening cannot silently reuse this one's Add
            ' or Maintain setting.
            strSelectGenericMode = ""

        Catch ex As Exception

            ErrorProcess(ex)

        End Try


    End Sub

    Private Sub frmMaintainGenericSingleField_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Try

            ' The form stays hidden while it is resized and repositioned; it is shown again only
            ' at the end of a successful load.
            Visible = False

            Cursor = Cursors.WaitCursor
            Icon = My.Forms.frmMain.Icon
            Me.Text = strSelectGenericMode & " " & ReplaceUnderscore(strSelectGenericType)
            FormatForm(Me)
            ' Layout reads strSelectGenericMode, so the mode must be set before the form loads.
            SizeAndPositionControls()
            SetToolTipText()
            If Len(strSelectGenericType) > 15 Then
                Dim parts() As String = Split(strSelectGenericType, "_")
                ' Long type names show only their last underscore-separated part, e.g.
                ' "Vehicle_Body_Type_Colour" (24 characters) gives "Colour"; a name with no
                ' underscore is shown whole.
                lblField.Text = parts(parts.Length - 1)
            Else
                lblField.Text = ReplaceUnderscore(strSelectGenericType)
            End If

            If strSelectGenericMode = "Maintain" Then
                txtField.Text = strSelectedItemName
            Else
                ' An ID of 0 is what the save call receives for a new item.
                intSelectedItemID = 0
            End If

            EnableSaveButtons()

            CenterToParent()


            Cursor = Cursors.Default
            Visible = True

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub SizeAndPositionControls()

        Try

            Me.Width = 328

            fraMaintainGenericSingleField.Width = Me.ClientSize.Width - 14
            fraMaintainGenericSingleField.Left = 7
            fraMaintainGenericSingleField.Top = 3

            lblField.Top = 15
            lblField.Left = 7
            lblField.Width = 82
            lblField.Height = 21
            lblField.TextAlign = ContentAlignment.MiddleRight
            
            txtField.Top = 15
            txtField.Width = 184
            txtField.Height = 21
            txtField.Left = lblField.Left + lblField.Width + 7
            txtField.MaxLength = 50
                               
            ' The frame height is derived from the text box: 15 + 21 + 7 = 43.
            fraMaintainGenericSingleField.Height = txtField.Top + txtField.Height + 7

            btnSave.Width = 57
            btnSaveAdd.Width = 57
            btnCancel.Width = 57
            btnCancel.Height = 24
            btnSave.Height = 24
            btnSaveAdd.Height = 24

            If strSelectGenericMode = "Add" Then
                ' With Width 328 this is (328 - 211) / 2 = 58.5, which rounds to 58 on assignment,
                ' giving lefts of 58, 135 and 212.
                btnSave.Left = (Me.Width - (57 + 20 + 57 + 20 + 57)) / 2 ' 3 buttons in a row
                btnSaveAdd.Left = btnSave.Left + 57 + 20
                btnCancel.Left = btnSave.Left + 57 * 2 + 40
            Else
                btnSaveAdd.Visible = False
                ' With Width 328: (328 - 134) / 2 = 97, so Cancel sits at 174.
                btnSave.Left = (Me.Width - (57 + 20 + 57)) / 2 ' 2 buttons in a row
                btnCancel.Left = btnSave.Left + 57 + 20
            End If

            ' The buttons sit 7 pixels below the frame: 3 + 43 + 7 = 53.
            btnSave.Top = fraMaintainGenericSingleField.Top + fraMaintainGenericSingleField.Height + 7
            btnSaveAdd.Top = btnSave.Top
            btnCancel.Top = btnSave.Top

            Me.Height = btnSave.Top + btnSave.Height + 7 + BorderSize + SystemInformation.CaptionHeight

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub SetToolTipText()

        Try

            ttp.SetToolTip(txtField, "Name")

            ttp.SetToolTip(btnSave, "Save " & strSelectGenericType)
            ttp.SetToolTip(btnSaveAdd, "Save " & strSelectGenericType & " and add another")
            ttp.SetToolTip(btnCancel, "Cancel")

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub txtField_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtField.KeyDown

        Try

            If e.KeyCode = Keys.Enter Then
                If Len(Trim(txtField.Text)) > 0 Then
                    ' Stops the Enter keystroke from reaching the text box. Blank text is ignored
                    ' here, matching the disabled save buttons.
                    e.SuppressKeyPress = True
                    ' Here sender is txtField, so the Select Case below falls to Case Else and the
                    ' form closes, as with Save.
                    btnSave_Click(sender, e)
                End If
            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub txtField_TextChanged(sender As Object, e As System.EventArgs) Handles txtField.TextChanged

        Try

            EnableSaveButtons()

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub btnSave_Click(sender As Object, e As System.EventArgs) Handles btnSave.Click, btnSaveAdd.Click

        Try

            Cursor = Cursors.WaitCursor

            Dim blnSaved As Boolean = False

            If strSelectGenericMode = "Add" Then
                blnSaved = MaintainSingleFieldData(strSelectGenericType, intSelectedItemID, Trim(txtField.Text))
            Else
                blnSaved = MaintainSingleFieldData(strSelectGenericType, intSelectedItemID, Trim(txtField.Text))
            End If

            If blnSaved = False Then
                Cursor = Cursors.Default
                ' On a failed save the form stays open with the typed text, so the user can
                ' correct it and retry.
                Exit Sub
            End If

            ' Late-bound lookup of the clicked control's name decides whether to close or to reset
            ' for another entry.
            Select Case sender.name
                Case "btnSave"
                    Me.Close()
                Case "btnSaveAdd"
                    ' Resetting the ID to 0 makes the next save a new item rather than an update
                    ' of the one just saved.
                    intSelectedItemID = 0
                    strSelectedItemName = ""
                    txtField.Text = ""
                    txtField.Focus()
                    txtField.SelectionStart = Len(txtField.Text)
                Case Else
                    Me.Close()
            End Select


            Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As System.EventArgs) Handles btnCancel.Click

        Try

            Cursor = Cursors.WaitCursor

            Me.Close()

            Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub EnableSaveButtons()

        Try

            ' Whitespace-only text counts as empty, so the save buttons stay disabled.
            If Len(Trim(txtField.Text)) > 0 Then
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

End Class
