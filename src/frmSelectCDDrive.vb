Imports System.Drawing.Drawing2D

Public Class frmSelectCDDrive

    ''' <summary>
    ''' Set only while the drive list is being cleared, so DrawItem skips drawing items that are
    ''' being removed.
    ''' </summary>
    Private blnComboClear As Boolean = False

    Private Sub frmSelectedCDDrive_Activated(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles Me.Activated

        Try

            ' Focus goes to the combobox so the keyboard can pick a drive at once.
            cmbDrive.Focus()

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub frmelectedCDDrive_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' The form stays hidden while controls are resized and it is centred, so the user
            ' never sees the layout move.
            Visible = False
            Cursor = Cursors.WaitCursor

            Me.Icon = frmMain.Icon

            FormatForm(Me)

            Call SizeAndPositionControls()

            Call PopulateDriveComboBox()
            Call SetToolTipText()

            CenterToParent()

            Cursor = Cursors.Default
            Visible = True

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub SizeAndPositionControls()

        Try

            'Controls on this form are positioned one below the
            ' other with no overlap.
            '
            'Controls on this form are sized to the with of their container,
            ' ie the various 'GroupBoxes'

            '***** WIDTHS FIRST  *****

            'form
            Width = 328

            'group boxes
            fraSelectCDDrive.Width = ClientSize.Width - 14

            '***** TOP *****

            'group box
            fraSelectCDDrive.Left = 7
            fraSelectCDDrive.Top = 3

            'label
            lblDrive.Top = 15

            '***** LEFT *****

            'label
            lblDrive.Left = 7
            lblDrive.Width = 82
            lblDrive.Height = 21
            lblDrive.TextAlign = ContentAlignment.MiddleRight

            'combobox
            cmbDrive.Top = 15
            cmbDrive.ItemHeight = 14
            cmbDrive.Height = 21
            ' Puts the combobox 7 pixels right of the label, at 7 + 82 + 7 = 96.
            cmbDrive.Left = lblDrive.Left + lblDrive.Width + 7

            '***** HEIGHT *****
            'adjust height of groupboxes as needed to contain controls
            fraSelectCDDrive.Height = cmbDrive.Top + cmbDrive.Height + 7

            'Command buttons
            btnOK.Width = 57
            btnCancel.Width = 57
            btnCancel.Height = 24
            btnOK.Height = 24
            ' 134 is the two 57-wide buttons plus the 20 gap between them, so the pair is centred.
            ' With Width 328 this gives (328 - 134) / 2 = 97.
            btnOK.Left = CInt((Width - 134) / 2)
            btnCancel.Left = btnOK.Left + 57 + 20
            btnOK.Top = fraSelectCDDrive.Top + fraSelectCDDrive.Height + 7
            btnCancel.Top = btnOK.Top

            'adjust height of form to contain controls
            Height = btnOK.Top + btnOK.Height + 7 + BorderSize + _
                   SystemInformation.CaptionHeight

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub SetToolTipText()

        Try

            ttp.SetToolTip(cmbDrive, "CD drive")
            ttp.SetToolTip(btnOK, "Select drive")
            ttp.SetToolTip(btnCancel, "Cancel")

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Owner draw items in the drive combobox.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub cmb_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbDrive.DrawItem

        Try

            'If the combobox has been cleared the do nothing
            If blnComboClear Then Exit Sub
            'Assign text and fore and background colors to listitem
            DrawComboBoxItems(sender, e)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Populate the combobox
    ''' </summary>
    Private Sub PopulateDriveComboBox()

        Try

            Dim i As Integer = 0
            'Clear combobox of drives
            blnComboClear = True
            cmbDrive.Items.Clear()
            ' Reset before adding, so the new items are drawn.
            blnComboClear = False
            'Add drives in array to combobox
            For i = 0 To arrCDDrives.Count - 1
                cmbDrive.Items.Add(arrCDDrives(i))
            Next

            ' Preselects the first drive. If arrCDDrives is empty, index 0 is out of range and the
            ' exception goes to ErrorProcess.
            cmbDrive.SelectedIndex = 0

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Try

            ' -1 records that no drive was chosen.
            intSelectedCDDrive = -1
            Close()

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Try

            ' Items were added in arrCDDrives order, so this index also indexes arrCDDrives. It is
            ' -1 if nothing is selected.
            intSelectedCDDrive = cmbDrive.SelectedIndex
            Close()

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub


End Class
