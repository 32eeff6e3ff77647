''' <summary>
''' A dialog for adding or editing one media record, driven by the mode string strSelectGenericMode
''' ("Add" or "Maintain") and the record ID intSelectedItemID. On load, it lays out the controls in
''' code and fills the type combo from rsMediaType. In Maintain mode it then copies the matching
''' rsMedia row into the controls. Both save buttons share one handler that passes the trimmed name,
''' type ID and two option flags to MaintainMediaRecord. Closing the form clears the mode string,
''' which the title and button layout depend on.
''' </summary>
Public Class frmMaintainMedia
    Private Sub frmMaintainMedia_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            txtName.Focus()
            ' Each time the form is activated, the caret goes to the end of the name so typing
            ' appends to it.
            txtName.SelectionStart = Len(txtName.Text)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub


    Private Sub frmMaintainMedia_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Clearing the mode on close means the next open must set it again rather than inherit
            ' this one.
            strSelectGenericMode = ""
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub frmMaintainMedia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Visible = False
            Cursor = Cursors.WaitCursor

            Me.Icon = frmMain.Icon
            Me.Text = strSelectGenericMode & " Media"

            FormatForm(Me)

            SizeAndPositionControls()

            ' The combo must be filled before the Maintain branch below, which selects an item by
            ' matching its ID.
            PopulateComboBox()

            EnableSaveButtons()

            If strSelectGenericMode = "Maintain" Then

                ' The filter narrows rsMedia to the edited record so the field reads below come
                ' from that row; if no row matches, the reads fail on an empty recordset and
                ' ErrorProcess handles the error.
                rsMedia.Filter = "ID = " & intSelectedItemID

                txtName.Text = rsMedia.Fields("Name").Value

                Dim intCount As Short
                ' The loop looks for the combo item whose intitemindex equals the record's
                ' FK_MediaTypeId; with no match, the selection stays at index 0 as set by
                ' PopulateComboBox.
                For intCount = 0 To cmbImage.Items.Count - 1
                    If cmbImage.Items(intCount).intitemindex = rsMedia.Fields("FK_MediaTypeId").Value Then
                        cmbImage.SelectedIndex = intCount
                        Exit For
                    End If
                Next


                If rsMedia.Fields("Alpha").Value = True Then
                    optAlpha.Checked = True
                Else
                    optNumerical.Checked = True
                End If

                If rsMedia.Fields("Side").Value = True Then
                    optSide.Checked = True
                Else
                    optDisc.Checked = True
                End If
                ' The filter is removed so later use of rsMedia sees every row again.
                rsMedia.Filter = ADODB.FilterGroupEnum.adFilterNone

            Else

                ' Add mode starts from ID 0, the same value that Save-and-add resets to before the
                ' next entry.
                intSelectedItemID = 0
            End If

            CenterToParent()
            Cursor = Cursors.Default

            Me.Visible = True
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub SizeAndPositionControls()
        Try
            Me.Width = 328

            fraMaintainMedia.Width = ClientSize.Width - 14
            fraMaintainMedia.Left = 7
            fraMaintainMedia.Top = 3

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

            lblImage.Top = lblName.Top + lblName.Height + 7
            lblImage.Left = 7
            lblImage.Width = 82
            lblImage.Height = 21
            lblImage.TextAlign = ContentAlignment.MiddleRight

            cmbImage.Top = txtName.Top + txtName.Height + 7
            cmbImage.Width = 184
            cmbImage.ItemHeight = 14
            cmbImage.Left = lblImage.Left + lblImage.Width + 7

            optDisc.Top = 15
            ' Subtracting both option widths from the frame width and dividing by 3 leaves equal
            ' gaps before, between and after the two buttons.
            optDisc.Left = (fraDiscSideNum.Width - optDisc.Width - optSide.Width) / 3

            optSide.Top = 15
            optSide.Left = optDisc.Left + optDisc.Width + (fraDiscSideText.Width - optDisc.Width - optSide.Width) / 3

            optNumerical.Top = 15
            optNumerical.Left = optDisc.Left

            optAlpha.Top = 15
            optAlpha.Left = optSide.Left

            fraDiscSideText.Top = cmbImage.Top + cmbImage.Height + 7
            fraDiscSideText.Width = 184
            fraDiscSideText.Height = optDisc.Top + optDisc.Height + 7
            fraDiscSideText.Left = lblImage.Left + lblImage.Width + 7

            lblDiscSideText.Width = 82
            lblDiscSideText.Height = 21
            ' The label is centred vertically against its frame: the frame top plus half of the
            ' frame height minus the label height.
            lblDiscSideText.Top = fraDiscSideText.Top + (fraDiscSideText.Height - lblDiscSideText.Height) / 2
            lblDiscSideText.Left = 7
            lblDiscSideText.TextAlign = ContentAlignment.MiddleRight

            fraDiscSideNum.Top = fraDiscSideText.Top + fraDiscSideText.Height + 7
            fraDiscSideNum.Width = 184
            fraDiscSideNum.Height = optAlpha.Top + optAlpha.Height + 7
            fraDiscSideNum.Left = lblDiscSideText.Left + lblDiscSideText.Width + 7

            lblDiscSideNum.Width = 82
            lblDiscSideNum.Height = 21
            lblDiscSideNum.Top = fraDiscSideNum.Top + (fraDiscSideNum.Height - lblDiscSideNum.Height) / 2
            lblDiscSideNum.Left = 7
            lblDiscSideNum.TextAlign = ContentAlignment.MiddleRight

            fraMaintainMedia.Height = fraDiscSideNum.Top + fraDiscSideNum.Height + 7

            btnSave.Width = 57
            btnSaveAdd.Width = 57
            btnCancel.Width = 57
            btnCancel.Height = 24
            btnSave.Height = 24
            btnSaveAdd.Height = 24

            ' Three 57-pixel buttons with two 20-pixel gaps make 211 pixels. For a 328-wide form
            ' that gives (328-211)/2 = 58.5, which VB rounds to 58, so Save-and-add sits at 135
            ' and Cancel at 212.
            If strSelectGenericMode = "Add" Then
                btnSave.Left = (Width - 211) / 2
                btnSaveAdd.Left = btnSave.Left + 57 + 20
                btnCancel.Left = btnSave.Left + 114 + 40

            Else
                btnSaveAdd.Visible = False
                ' Two buttons and one gap make 134 pixels: (328-134)/2 = 97, so Cancel is placed
                ' at 174.
                btnSave.Left = (Width - 134) / 2
                btnCancel.Left = btnSave.Left + 57 + 20
            End If

            btnSave.Top = fraMaintainMedia.Top + fraMaintainMedia.Height + 7
            btnSaveAdd.Top = btnSave.Top
            btnCancel.Top = btnSave.Top

            ' The form height is sized to end 7 pixels below the buttons, plus the border and
            ' title bar.
            Height = btnSave.Top + btnSave.Height + 7 + BorderSize + SystemInformation.CaptionHeight
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub Tooltips()
        Try
            ttp.SetToolTip(txtName, "Name")
            ttp.SetToolTip(btnSave, "Save media and exit")
            ttp.SetToolTip(btnSaveAdd, "Save media and add another")
            ttp.SetToolTip(btnCancel, "Cancel")

            ttp.SetToolTip(cmbImage, "Media type")
            ttp.SetToolTip(optAlpha, "Numerical")
            ttp.SetToolTip(optNumerical, "Alphabetical")
            ttp.SetToolTip(optDisc, "Disc")
            ttp.SetToolTip(optSide, "Side")

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub txtName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtName.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                e.SuppressKeyPress = True
                ' Calling the handler with txtName as the sender means sender.name matches neither
                ' button, so Case Else closes the form just as Save does.
                If btnSave.Enabled Then btnSave_Click(sender, e)
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        Try
            ' The save buttons are re-evaluated on every keystroke, so they stay disabled while
            ' the name is blank.
            EnableSaveButtons()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub PopulateComboBox()
        Try
            FormatComboBox(cmbImage)
            cmbImage.Items.Clear()

            ' The filter is cleared and the rows sorted by Name so the combo lists every type
            ' alphabetically.
            rsMediaType.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsMediaType.Sort = "Name"

            Do While Not rsMediaType.EOF
                cmbImage.Items.Add(New clsGenericClasses.ListComboboxItem(rsMediaType.Fields("Name").Value, rsMediaType.Fields("Id").Value, rsMediaType.Fields("Name").Value))

                rsMediaType.MoveNext()
            Loop
            ' If rsMediaType has no rows, this index assignment raises an error that ErrorProcess
            ' handles.
            cmbImage.SelectedIndex = 0
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub cmbImage_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbImage.DrawItem
        Try
            ' Items are owner-drawn through DrawImageComboBoxItems with imgMediaTypesComboBox, so
            ' any change to how items look belongs in that routine.
            DrawImageComboBoxItems(imgMediaTypesComboBox, sender, e)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnSaveAdd.Click
        Try
            Cursor = Cursors.WaitCursor
            Dim blnSaved As Boolean = False

            Dim liItem As clsGenericClasses.ListComboboxItem = cmbImage.Items(cmbImage.SelectedIndex)

            ' The saved values are the trimmed name, the selected type's intItemIndex, and whether
            ' Side and Alpha are checked. A False result keeps the form open with its input
            ' unchanged.
            blnSaved = MaintainMediaRecord(intSelectedItemID, Trim(txtName.Text), liItem.intItemIndex, optSide.Checked, optAlpha.Checked)

            If blnSaved = False Then
                Cursor = Cursors.Default
                Return
            End If

            ' The late-bound sender name tells apart the two buttons that share this handler.
            Select Case sender.name
                Case "btnSave"
                    Me.Close()
                Case "btnSaveAdd"
                    intSelectedItemID = 0
                    strSelectedItemName = ""
                    ' Clearing the name fires TextChanged, which disables both save buttons until
                    ' a new name is typed.
                    txtName.Text = ""
                    optDisc.Checked = True
                    optNumerical.Checked = True
                    cmbImage.SelectedIndex = 0
                    txtName.Focus()
                    txtName.SelectionStart = Len(txtName.Text)
                Case Else
                    Me.Close()
            End Select

            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Cursor = Cursors.WaitCursor
            ' Close runs FormClosed, which clears the mode before the cursor is reset.
            Me.Close()
            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub EnableSaveButtons()
        Try

            ' The trim means a name of spaces alone counts as empty, matching the trimmed value
            ' that gets saved.
            If Len(Trim(txtName.Text)) > 0 Then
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
