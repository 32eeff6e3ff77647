Public Class frmReportBug

    ''' <summary>
    ''' The caller sets one of these before showing the form. If neither is set, the title keeps the
    ''' designer text and Send does nothing; if both are set, the bug report path wins.
    ''' </summary>
    Public isBugReport As Boolean = False
    Public isFeatureRequest As Boolean = False

    Private Sub frmReportBug_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            'hide the form while we're creating it
            Me.Visible = False

            'use a waitcursor whilst loading
            Me.Cursor = Cursors.WaitCursor

            'set the icon
            Me.Icon = frmMain.Icon

            modFormatControls.FormatForm(Me)

            Call SizeAndPositionControls()

            'set the title
            If isBugReport = True Then
                Me.Text = "Report Error"
            ElseIf isFeatureRequest = True Then
                Me.Text = "Request Feature"
            End If

            'center to parent
            Me.CenterToParent()

            'set the default cursor
            Me.Cursor = Cursors.Default

            'show the form now that we're finished formatting
            Me.Visible = True

        Catch ex As Exception
            modMain.ErrorProcess(ex)
        End Try

    End Sub

    Private Sub SizeAndPositionControls()

        Try

            ' The width must be set before the frame, because the frame's width is derived from
            ' the new client width.
            Me.Width = 328

            ' fraReportError properties
            fraReportError.Width = Me.ClientSize.Width - (2 * 7)
            fraReportError.Left = 7
            fraReportError.Top = 6
            fraReportError.Height = 300

            ' rtbReportError properties
            rtbReportError.Top = 20
            rtbReportError.Left = 7
            ' This leaves the 20-pixel top offset and a 7-pixel bottom margin inside the frame,
            ' e.g. 300 - 7 - 20 = 273.
            rtbReportError.Height = (fraReportError.Height - 7 - 20)
            rtbReportError.Width = fraReportError.Width - (2 * 7)

            'command button properties
            btnSave.Width = 57
            btnCancel.Width = 57
            btnSave.Height = 24
            btnCancel.Height = 24
            ' 134 is two 57-pixel buttons plus the 20-pixel gap, so the pair is centred, e.g. (328
            ' - 134) / 2 = 97.
            btnSave.Left = CInt((Me.Width - 134) / 2)
            btnCancel.Left = btnSave.Left + 57 + 20
            btnSave.Top = fraReportError.Top + fraReportError.Height + 7
            btnCancel.Top = btnSave.Top

            ' set height
            Me.Height = btnSave.Top + btnSave.Height + 7 + modMain.BorderSize + SystemInformation.CaptionHeight

        Catch ex As Exception
            modMain.ErrorProcess(ex)
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Try

            'use a wait cursor because this might take a while
            Me.Cursor = Cursors.WaitCursor

            Me.Close()

            'return the cursor
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            modMain.ErrorProcess(ex)
        End Try

    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        Try

            'use a wait cursor because this might take a while
            Me.Cursor = Cursors.WaitCursor

            Dim blnSuccess As Boolean

            If isBugReport = True Then

                blnSuccess = modNetwork.SendEmail("USER REPORTED ERROR", Me.rtbReportError.Text, "support@app-mail.example", "support@app-mail.example", "", True)

                ' The form only closes when sending succeeds, so on failure the typed text stays
                ' for another try.
                If blnSuccess = True Then Call Me.Close()

            ElseIf isFeatureRequest Then

                blnSuccess = modNetwork.SendEmail("User Reported Feature Request", Me.rtbReportError.Text, "features@app-mail.example", "features@app-mail.example", "", True)

                If blnSuccess = True Then Call Me.Close()
            End If

            'return the cursor
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            modMain.ErrorProcess(ex)
        End Try

    End Sub

End Class
