' Adds or edits one media type record: its name, a grid row highlight colour and an optional icon
' file. The shared strSelectGenericMode ("Add" or "Maintain") must be set before the form loads.
' Load lays out the controls and, in Maintain mode, copies the row with Id intSelectedItemID from
' rsMediaType into clsMaintainMediaType. Colour and icon edits go straight into that object, the
' trimmed name is copied in on save, and MaintainMediaTypeRecord writes it. Closing the form
' clears the mode string.
Imports System.IO

Public Class frmMaintainMediaType
    ''' <summary>
    ''' Working copy of the record being edited; Save and Add replaces it with a new instance.
    ''' </summary>
    Private clsMaintainMediaType As New clsMediaType

    Private Sub frmMaintainMediaType_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' Clearing the mode means the next opening must set it again; with an empty mode Load
            ' matches neither case and the title is just " Media Type".
            strSelectGenericMode = ""

        Catch excError As Exception

            ErrorProcess(excError)

        End Try

    End Sub

    Private Sub frmMaintainMediaType_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            ' The form stays hidden while layout and data are prepared and is shown at the end; an
            ' exception skips the last two steps, leaving it hidden with the wait cursor.
            Me.Visible = False
            Me.Cursor = Cursors.WaitCursor
            Me.Icon = frmMain.Icon
            Me.Text = strSelectGenericMode & " Media Type"

            'Adjust the form
            FormatForm(Me)

            'Size and position the controls on the form
            SizeAndPositionControls()

            ' Only "Add" and "Maintain" are handled; any other value leaves every field at its
            ' designer default.
            Select Case strSelectGenericMode

                Case "Add"

                    pctIcon.Image = frmMain.imgMediaTypes.Images("New")

                    ' A new record defaults to the application's alternate row colour, stored as
                    ' text through RGB_ToString and shown in the swatch.
                    clsMaintainMediaType.DataGridRowHighlightColour = RGB_ToString(clrAlternateRow.R, clrAlternateRow.G, clrAlternateRow.B)
                    pctDiscographyHighlight.BackColor = clrAlternateRow

                Case "Maintain"

                    'Populate the data fields
                    PopulateFieldsMaintainMode()

            End Select

            'Enable/disable the buttons
            EnableSaveButtons()

            'Set the focus
            txtName.Focus()
            ' Puts the caret after any loaded name rather than selecting it.
            txtName.SelectionStart = Len(txtName.Text)

            'Centre the form
            Me.CenterToParent()

            Me.Cursor = Cursors.Default
            Me.Visible = True

        Catch excError As Exception

            ErrorProcess(excError)

        End Try

    End Sub

    Private Sub SizeAndPositionControls()

        'Called from: frmMaintainMediaType_Load

        Try

            ' The width is fixed at 328, and every position below is derived from it, the client
            ' width and 7-pixel gaps.
            Me.Width = 328

            'Main frame
            fraMaintainMediaType.Width = Me.ClientSize.Width - 14
            fraMaintainMediaType.Left = 7
            fraMaintainMediaType.Top = 3

            'Title
            lblName.Top = 15
            lblName.Left = 7
            lblName.Width = 82
            lblName.Height = 21
            lblName.TextAlign = ContentAlignment.MiddleRight

            txtName.Top = 15
            txtName.Width = 184
            txtName.Height = 21
            txtName.Left = lblName.Left + lblName.Width + 7
            txtName.MaxLength = 50

            'Discography highlight colour
            lblDiscographyHighlight.Top = lblName.Top + lblName.Height + 7
            lblDiscographyHighlight.Left = 7
            lblDiscographyHighlight.Width = 110
            lblDiscographyHighlight.Height = 21
            lblDiscographyHighlight.TextAlign = ContentAlignment.MiddleRight

            pctDiscographyHighlight.Top = lblDiscographyHighlight.Top
            pctDiscographyHighlight.Width = 21
            pctDiscographyHighlight.Height = 21
            ' Centres the 21-pixel swatch under the 184-pixel text box: 7 + 110 - 21 + (184 - 21)
            ' / 2 = 177.5, which rounds to 178 on assignment.
            pctDiscographyHighlight.Left = lblDiscographyHighlight.Left + lblDiscographyHighlight.Width - 21 + ((txtName.Width - pctDiscographyHighlight.Width) / 2)

            'Icon
            lblIcon.Top = lblDiscographyHighlight.Top + lblDiscographyHighlight.Height + 7
            lblIcon.Left = 7
            lblIcon.Width = 82
            lblIcon.Height = 21
            lblIcon.TextAlign = ContentAlignment.MiddleRight

            pctIcon.Top = lblIcon.Top
            pctIcon.Width = 16
            pctIcon.Height = 16
            ' Centres the 16-pixel icon under the text box: 96 + (184 - 16) / 2 = 180.
            pctIcon.Left = lblIcon.Left + lblIcon.Width + 7 + ((txtName.Width - pctIcon.Width) / 2)
            pctIcon.SizeMode = PictureBoxSizeMode.Zoom

            btnIconAdd.Width = 57
            btnIconAdd.Height = 24
            btnIconAdd.Top = lblIcon.Top + lblIcon.Height + 7
            ' 121 is the width of the two 57-pixel icon buttons plus their 7-pixel gap, so 96 +
            ' (184 - 121) / 2 = 127.5 rounds to 128 and centres the pair.
            btnIconAdd.Left = lblIcon.Left + lblIcon.Width + 7 + ((txtName.Width - 121) / 2)

            btnIconRemove.Width = 57
            btnIconRemove.Height = 24
            btnIconRemove.Top = lblIcon.Top + lblIcon.Height + 7
            btnIconRemove.Left = btnIconAdd.Left + btnIconAdd.Width + 7

            'Change the height to incorporate the main frame
            fraMaintainMediaType.Height = btnIconAdd.Top + btnIconAdd.Height + 7

            'Buttons
            '-------
            btnSave.Width = 57
            btnSaveAdd.Width = 57
            btnCancel.Width = 57
            btnCancel.Height = 24
            btnSave.Height = 24
            btnSaveAdd.Height = 24

            If strSelectGenericMode = "Add" Then

                ' 211 is three 57-pixel buttons plus two 20-pixel gaps; (328 - 211) / 2 = 58.5
                ' rounds to 58, putting the buttons at 58, 135 and 212.
                btnSave.Left = (Me.Width - 211) / 2 'Three buttons
                btnSaveAdd.Left = btnSave.Left + 57 + 20
                btnCancel.Left = btnSave.Left + (2 * 57) + (2 * 20)

            Else

                ' Save and Add is offered only when adding, so in Maintain mode just two buttons
                ' are centred, using 134 (two buttons and one gap): (328 - 134) / 2 = 97.
                btnSaveAdd.Visible = False
                btnSave.Left = (Me.Width - 134) / 2 'Two buttons
                btnCancel.Left = btnSave.Left + 57 + 20

            End If

            btnSave.Top = fraMaintainMediaType.Top + fraMaintainMediaType.Height + 7
            btnSaveAdd.Top = btnSave.Top
            btnCancel.Top = btnSave.Top

            'Set the screen height
            Me.Height = btnSave.Top + btnSave.Height + 7 + BorderSize + SystemInformation.CaptionHeight

        Catch excError As Exception

            ErrorProcess(excError)

        End Try

    End Sub

    ''' <summary>
    ''' Sets hover text for the main controls through the form's ttp component.
    ''' </summary>
    Private Sub Tooltips()

        Try

            ttp.SetToolTip(txtName, "Name")
            ttp.SetToolTip(btnSave, "Save media type and exit")
            ttp.SetToolTip(btnSaveAdd, "Save media type and add another")
            ttp.SetToolTip(btnCancel, "Cancel")
            ttp.SetToolTip(pctDiscographyHighlight, "Discography grid row highlight colour")
            ttp.SetToolTip(pctIcon, "Icon (16*16)")
            ttp.SetToolTip(btnIconAdd, "Add icon")

        Catch excError As Exception

            ErrorProcess(excError)

        End Try

    End Sub

    Private Sub PopulateFieldsMaintainMode()

        Try

            'MediaType
            rsMediaType.Filter = "Id = " & intSelectedItemID

            ' The filter set just above narrows the shared recordset to the selected Id, so each
            ' Fields read returns that row's values.
            clsMaintainMediaType.ID = intSelectedItemID
            clsMaintainMediaType.Name = rsMediaType.Fields("Name").Value
            clsMaintainMediaType.DataGridRowHighlightColour = rsMediaType.Fields("DataGridRowHighlightColour").Value
            clsMaintainMediaType.ImageLocation = rsMediaType.Fields("ImageLocation").Value
            clsMaintainMediaType.AllowEdit = rsMediaType.Fields("AllowEdit").Value

            ' A record that doesn't allow editing has its name and icon buttons disabled; the
            ' colour swatch stays clickable.
            If CBool(clsMaintainMediaType.AllowEdit) Then

            Else

                txtName.Enabled = False
                btnIconAdd.Enabled = False
                btnIconRemove.Enabled = False

            End If

            ' Remove is enabled only when a stored image path exists and editing is allowed; this
            ' decides Remove's state regardless of the block above.
            If Len(clsMaintainMediaType.ImageLocation) > 0 AndAlso CBool(clsMaintainMediaType.AllowEdit) Then

                btnIconRemove.Enabled = True

            Else

                btnIconRemove.Enabled = False

            End If

            ' The filter is cleared so other code using rsMediaType sees all rows again.
            rsMediaType.Filter = ADODB.FilterGroupEnum.adFilterNone 'Remove the filter

            txtName.Text = clsMaintainMediaType.Name
            pctDiscographyHighlight.BackColor = RGB_FromString(clsMaintainMediaType.DataGridRowHighlightColour)

            ' The preview comes from frmMain's image list keyed by the record name, not from
            ' ImageLocation; a name with no entry shows the "New" image.
            If frmMain.imgMediaTypes.Images(clsMaintainMediaType.Name) Is Nothing Then

                pctIcon.Image = frmMain.imgMediaTypes.Images("New")

            Else

                pctIcon.Image = frmMain.imgMediaTypes.Images(clsMaintainMediaType.Name)

            End If

        Catch excError As Exception

            ErrorProcess(excError)

        End Try

    End Sub

    Private Sub txtName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtName.KeyDown

        Try

            ' Enter saves only when saving is enabled. SuppressKeyPress stops the key reaching the
            ' text box. Because the text box is passed as sender, btnSave_Click reaches its Case
            ' Else and closes the form.
            If e.KeyCode = Keys.Enter AndAlso btnSave.Enabled Then

                e.SuppressKeyPress = True
                btnSave_Click(sender, e)

            End If

        Catch excError As Exception

            ErrorProcess(excError)

        End Try

    End Sub

    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged

        Try

            EnableSaveButtons()

        Catch excError As Exception

            ErrorProcess(excError)

        End Try

    End Sub

    Private Sub pctDiscographyHighlight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctDiscographyHighlight.Click

        Dim udtSelectedColour As Color

        Try

            ' The dialog opens on the stored colour. Its result isn't checked, so the two lines
            ' below run whether or not the user confirms.
            cdgMaintainMediaType.Color = RGB_FromString(clsMaintainMediaType.DataGridRowHighlightColour)

            cdgMaintainMediaType.ShowDialog()

            pctDiscographyHighlight.BackColor = cdgMaintainMediaType.Color
            clsMaintainMediaType.DataGridRowHighlightColour = RGB_ToString(cdgMaintainMediaType.Color.R, cdgMaintainMediaType.Color.G, cdgMaintainMediaType.Color.B)

        Catch excError As Exception

            ErrorProcess(excError)

        End Try

    End Sub

    Private Sub btnIconAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIconAdd.Click

        Try

            AddIcon()

        Catch excError As Exception

            ErrorProcess(excError)

        End Try

    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIconRemove.Click

        Try

            ' An empty ImageLocation marks the record as having no custom icon. The preview falls
            ' back to imgMediaTypesOriginal keyed by name, then to its "New" image.
            clsMaintainMediaType.ImageLocation = ""

            If imgMediaTypesOriginal.Images(clsMaintainMediaType.Name) Is Nothing Then

                pctIcon.Image = imgMediaTypesOriginal.Images("New")

            Else

                pctIcon.Image = imgMediaTypesOriginal.Images(clsMaintainMediaType.Name)

            End If

            btnIconRemove.Enabled = False

        Catch excError As Exception

            ErrorProcess(excError)

        End Try


    End Sub

    Private Sub AddIcon()

        'Called from: btnIconAdd_Click()

        Try

            ' The first filter entry shows .ico files only; the second covers several picture
            ' formats.
            dlgOpenPicture.Filter = "Icon|*.ico|All Picture Files|*.jpg;*.bmp;*.cur;*.ico;*.gif;*.jpg"
            dlgOpenPicture.FileName = ""

            ' Browsing starts in the folder of the current icon file if one is set, otherwise in
            ' the reference data image directory.
            If Len(Trim(clsMaintainMediaType.ImageLocation)) > 0 Then dlgOpenPicture.InitialDirectory = Path.GetDirectoryName(clsMaintainMediaType.ImageLocation) Else dlgOpenPicture.InitialDirectory = clsReferenceData.ImageDirectory

            If dlgOpenPicture.ShowDialog = DialogResult.OK Then

                If File.Exists(dlgOpenPicture.FileName) Then

                    Dim fs As FileStream = Nothing
                    Dim bmp As Image = Nothing

                    ' The image is copied into a new Bitmap before the stream is disposed, so the
                    ' preview doesn't depend on the open stream and the file is released at once.
                    fs = New FileStream(dlgOpenPicture.FileName, FileMode.Open, FileAccess.Read)
                    Try
                        Using imgLoaded As Image = Image.FromStream(fs)
                            bmp = New Bitmap(imgLoaded)
                        End Using
                    Finally
                        fs.Dispose()
                    End Try
                    pctIcon.Image = bmp
                    ' Only the chosen file's path is kept on the record; the image shown is a copy
                    ' made for preview.
                    pctIcon.Tag = dlgOpenPicture.FileName
                    clsMaintainMediaType.ImageLocation = dlgOpenPicture.FileName

                    btnIconRemove.Enabled = True

                End If

            End If

        Catch excError As Exception

            ErrorProcess(excError)

        End Try

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnSaveAdd.Click

        Dim blnSave As Boolean

        Try

            Me.Cursor = Cursors.WaitCursor

            'Save the data into variables
            blnSave = False
            ' The name is trimmed. AllowEdit is forced True, so any record saved here is stored as
            ' editable.
            clsMaintainMediaType.Name = Trim(txtName.Text)
            clsMaintainMediaType.AllowEdit = True

            'Update the database
            blnSave = MaintainMediaTypeRecord(clsMaintainMediaType)

            ' A failed save leaves the form open with the entered values so the user can retry or
            ' cancel.
            If Not blnSave Then

                Me.Cursor = Cursors.Default
                Exit Sub

            End If

            ' The late-bound sender name picks what follows: btnSave closes, btnSaveAdd resets for
            ' another entry, and anything else, such as the Enter key in txtName, closes.
            Select Case sender.name

                Case "btnSave" : Close()

                Case "btnSaveAdd"

                    ' Clearing the shared selection and replacing the object makes the next save
                    ' start from a fresh clsMediaType. The mode stays "Add", the only mode that
                    ' shows this button.
                    intSelectedItemID = 0
                    strSelectedItemName = ""
                    clsMaintainMediaType = New clsMediaType

                    txtName.Text = ""
                    pctIcon.Image = frmMain.imgMediaTypes.Images("New")
                    clsMaintainMediaType.DataGridRowHighlightColour = RGB_ToString(clrAlternateRow.R, clrAlternateRow.G, clrAlternateRow.B)
                    pctDiscographyHighlight.BackColor = clrAlternateRow

                    txtName.Focus()
                    txtName.SelectionStart = Len(txtName.Text)

                Case Else : Close()

            End Select

            Me.Cursor = Cursors.Default

        Catch excError As Exception

            ErrorProcess(excError)

        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Try

            Me.Cursor = Cursors.WaitCursor

            ' The shared selection is cleared before closing; FormClosed then clears the mode.
            intSelectedItemID = 0
            strSelectedItemName = ""

            Close()

            Me.Cursor = Cursors.Default

        Catch excError As Exception

            ErrorProcess(excError)

        End Try

    End Sub

    Private Sub EnableSaveButtons()

        Try

            ' A name of only spaces counts as empty, so both save buttons stay disabled until it
            ' has a visible character.
            If Len(Trim(txtName.Text)) > 0 Then

                btnSave.Enabled = True
                btnSaveAdd.Enabled = True
            Else

                btnSave.Enabled = False
                btnSaveAdd.Enabled = False

            End If

        Catch excError As Exception

            ErrorProcess(excError)

        End Try

    End Sub

End Class
