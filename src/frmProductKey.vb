''' <summary>
''' Collects a product key typed as five uppercase parts, lays the form out in code, and passes the
''' joined key to checkLicence for validation. Load builds the layout, sets the Validate button
''' state and optionally opens the donate page when the caller has set launchDonate beforehand.
''' Every edit to any part uppercases the text and re-runs setButtonState, so Validate is enabled
''' only while all five parts hold exactly five characters. A successful check disables the product
''' key menu item on frmMain and closes the form; a failed check leaves the form open with the
''' entered text intact.
''' </summary>
Public Class frmProductKey

    'Constants
    Private Const KEY_PART_MAX_LENGTH As Integer = 5

    'Variables
    Public launchDonate As Boolean = False

    Private Sub frmProductKey_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' The form is hidden while the layout is rebuilt and shown again once it is sized and
            ' centered.
            Me.Visible = False
            Me.Cursor = Cursors.WaitCursor
            Me.Icon = frmMain.Icon

            FormatForm(Me)

            SizeAndPositionControls()
            setButtonState()
            Me.CenterToParent()
            Me.Cursor = Cursors.Default
            Me.Visible = True

            'Start out focused on the first textbox
            Me.txtKeyPart1.Focus()

            'Launch donate page
            If Me.launchDonate = True Then
                ' Runs after the form is visible, so the donate page opens on top of an already
                ' displayed key form.
                LaunchDonatePageInBrowser()
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub SizeAndPositionControls()

        Dim theSize As Size

        Try

            Me.fraProductKey.Left = 7
            Me.fraProductKey.Top = 3

            Me.lblProductKey.Top = 20
            Me.lblProductKey.Left = 7
            ' Uses the frame height from the designer, which is only recalculated later in this
            ' method, so the label is sized before the frame shrinks to fit the text boxes.
            Me.lblProductKey.Height = Me.fraProductKey.Height - 7 - 20
            Me.lblProductKey.Width = Me.fraProductKey.Width - 14

            Me.txtKeyPart1.Top = Me.lblProductKey.Top
            Me.txtKeyPart1.Width = 61
            Me.txtKeyPart1.Height = 21
            ' Each text box starts 7 pixels right of the element before it, and each splitter is
            ' 184 wide, so every box-and-splitter pair advances the next box by 61 + 7 + 184 + 7 =
            ' 259 pixels.
            Me.txtKeyPart1.Left = Me.lblProductKey.Left + Me.lblProductKey.Width + 7
            Me.txtKeyPart1.MaxLength = KEY_PART_MAX_LENGTH

            Me.lblKeySplitter1.Top = Me.lblProductKey.Top
            Me.lblKeySplitter1.Width = 184
            Me.lblKeySplitter1.Height = 21
            Me.lblKeySplitter1.Left = Me.txtKeyPart1.Left + Me.txtKeyPart1.Width + 7
            Me.lblKeySplitter1.TextAlign = ContentAlignment.MiddleCenter

            Me.txtKeyPart2.Top = Me.lblProductKey.Top
            Me.txtKeyPart2.Width = 61
            Me.txtKeyPart2.Height = 21
            Me.txtKeyPart2.Left = Me.lblKeySplitter1.Left + Me.lblKeySplitter1.Width + 7
            Me.txtKeyPart2.MaxLength = KEY_PART_MAX_LENGTH

            Me.lblKeySplitter2.Top = Me.lblProductKey.Top
            Me.lblKeySplitter2.Width = 184
            Me.lblKeySplitter2.Height = 21
            Me.lblKeySplitter2.Left = Me.txtKeyPart2.Left + Me.txtKeyPart2.Width + 7
            Me.lblKeySplitter2.TextAlign = ContentAlignment.MiddleCenter


            Me.txtKeyPart3.Top = Me.lblProductKey.Top
            Me.txtKeyPart3.Width = 61
            Me.txtKeyPart3.Height = 21
            Me.txtKeyPart3.Left = Me.lblKeySplitter2.Left + Me.lblKeySplitter2.Width + 7
            Me.txtKeyPart3.MaxLength = KEY_PART_MAX_LENGTH

            Me.lblKeySplitter3.Top = Me.lblProductKey.Top
            Me.lblKeySplitter3.Width = 184
            Me.lblKeySplitter3.Height = 21
            Me.lblKeySplitter3.Left = Me.txtKeyPart3.Left + Me.txtKeyPart3.Width + 7
            Me.lblKeySplitter3.TextAlign = ContentAlignment.MiddleCenter

            Me.txtKeyPart4.Top = Me.lblProductKey.Top
            Me.txtKeyPart4.Width = 61
            Me.txtKeyPart4.Height = 21
            Me.txtKeyPart4.Left = Me.lblKeySplitter3.Left + Me.lblKeySplitter3.Width + 7
            Me.txtKeyPart4.MaxLength = KEY_PART_MAX_LENGTH

            Me.lblKeySplitter4.Top = Me.lblProductKey.Top
            Me.lblKeySplitter4.Width = 184
            Me.lblKeySplitter4.Height = 21
            Me.lblKeySplitter4.Left = Me.txtKeyPart4.Left + Me.txtKeyPart4.Width + 7
            Me.lblKeySplitter4.TextAlign = ContentAlignment.MiddleCenter

            Me.txtKeyPart5.Top = Me.lblProductKey.Top
            Me.txtKeyPart5.Width = 61
            Me.txtKeyPart5.Height = 21
            Me.txtKeyPart5.Left = Me.lblKeySplitter4.Left + Me.lblKeySplitter4.Width + 7
            Me.txtKeyPart5.MaxLength = KEY_PART_MAX_LENGTH

            ' Frame height is 20 + 21 + 7 = 48, wrapping the row of text boxes with a 7-pixel
            ' margin below.
            Me.fraProductKey.Height = Me.txtKeyPart5.Top + Me.txtKeyPart5.Height + 7
            Me.fraProductKey.Width = Me.txtKeyPart5.Left + Me.txtKeyPart5.Width + 7

            Me.btnValidate.Width = 57
            Me.btnCancel.Width = 57
            Me.btnValidate.Height = 24
            Me.btnCancel.Height = 24
            Me.btnValidate.Top = Me.fraProductKey.Top + Me.fraProductKey.Height + 7
            Me.btnCancel.Top = Me.btnValidate.Top
            ' The client area adds a 7-pixel margin on each side of the frame and below the
            ' buttons.
            Me.ClientSize = New Size(Me.fraProductKey.Width + 14, Me.btnValidate.Top + Me.btnValidate.Height + 7)
            ' 134 is both button widths plus the 20-pixel gap (57 + 20 + 57), so a form width of
            ' 534 gives Validate a Left of 200 and Cancel a Left of 277.
            Me.btnValidate.Left = CInt((Me.Width - 134) / 2)
            Me.btnCancel.Left = Me.btnValidate.Left + 57 + 20

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub setButtonState()

        Try

            ' The literal 5 matches KEY_PART_MAX_LENGTH, so a part counts as complete only when it
            ' is full.
            If Me.txtKeyPart1.TextLength = 5 And _
            Me.txtKeyPart2.TextLength = 5 And _
            Me.txtKeyPart3.TextLength = 5 And _
            Me.txtKeyPart4.TextLength = 5 And _
            Me.txtKeyPart5.TextLength = 5 Then

                Me.btnValidate.Enabled = True

            Else

                Me.btnValidate.Enabled = False

            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Try

            Me.Cursor = Cursors.WaitCursor

            Me.Close()

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValidate.Click

        Try

            Me.Cursor = Cursors.WaitCursor

            ' The parts are joined with hyphens, producing a key shaped like
            ' AAAAA-BBBBB-CCCCC-DDDDD-EEEEE.
            If checkLicence(Me.txtKeyPart1.Text & "-" & Me.txtKeyPart2.Text & "-" & Me.txtKeyPart3.Text & "-" & Me.txtKeyPart4.Text & "-" & Me.txtKeyPart5.Text, True) = True Then
                DisplayMessagebox("Product Key Validated", "The product key you have entered has been validated.", MsgBoxStyle.Information)
                ' Disabling the menu item stops the key from being entered again once it has been
                ' accepted.
                frmMain.mnuEnterProductKey.Enabled = False
                Me.Close()
            Else
                DisplayMessagebox("Invalid Product Key", "The product key you have entered is inavlid, please try again.", MsgBoxStyle.Critical)
            End If

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Shared by all five key text boxes, and relies on late binding through sender to reach the
    ''' TextBox members.
    ''' </summary>
    Private Sub txtKeyPart1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKeyPart1.TextChanged, txtKeyPart2.TextChanged, txtKeyPart3.TextChanged, txtKeyPart4.TextChanged, txtKeyPart5.TextChanged

        Dim startPos, theLength As Integer

        Try

            ' Assigning Text moves the caret, so the selection is saved here and restored after
            ' uppercasing, letting typing continue at the same position.
            startPos = sender.SelectionStart
            theLength = sender.SelectionLength
            sender.Text = sender.Text.ToUpper
            sender.SelectionStart = startPos
            sender.SelectionLength = theLength
            setButtonState()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

End Class
