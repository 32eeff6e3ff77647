''' <summary>
''' A dialog that asks the user to donate: on load it hides itself, applies shared formatting, lays
''' out its frame, two labels and two buttons in code, fills in the text, centres itself on its
''' parent and only then becomes visible. The donate button sets the isDonate flag, declared outside
''' this class, to True and then closes the form, while the close button only closes it. Each method
''' passes any exception to ErrorProcess.
''' </summary>
Public Class frmDonate

    Private Sub frmDonate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Make the form invisible
            Me.Visible = False

            'Display the hourglass
            Me.Cursor = Cursors.WaitCursor

            'Load the icon
            Me.Icon = frmMain.Icon

            'Format the controls on the form
            modFormatControls.FormatForm(Me)

            'Size and position the controls
            SizeAndPositionControls()

            'Display the text
            lblDonate.Text = "Thank you for using TORVIRIA Music Catalogue." & vbNewLine & vbNewLine & _
                             "If you appreciate the many hundreds of hours of hard work that I put " & _
                             "into making TORVIRIA Music Catalogue then please consider making a donation. " & _
                             "A donation, however small, will be greatly appreciated." & vbNewLine & vbNewLine & _
                             "I recently graduated from Nottingham University and currently have student debts of approximately £25,000 ($37,500 €31250)."

            ' The two leading blank lines push the sign-off down inside its 75-pixel label, and
            ' the label's text is centred horizontally.
            lblDonateCentre.Text = vbNewLine & vbNewLine & "Thank you for your support." & vbNewLine & "Sam"
            lblDonateCentre.TextAlign = ContentAlignment.TopCenter

            'Set the size of the text
            lblDonate.Font = fntMediumSize
            lblDonateCentre.Font = fntMediumSize

            'Center on parent
            CenterToParent()

            'Remove the hourglass
            Me.Cursor = Cursors.Default

            'Make the form visible
            Me.Visible = True
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lays out the controls in fixed pixels with 7-pixel margins, working from the top of the form
    ''' down, and sets the form height last so that it depends on where the buttons end up.
    ''' </summary>
    Private Sub SizeAndPositionControls()
        Try
            'Form
            Me.Width = 328

            'fraDonate
            fraDonate.Width = Me.ClientSize.Width - 7 - 7
            fraDonate.Left = 7
            fraDonate.Top = 6
            fraDonate.Height = 300

            'lblDonate
            lblDonate.Top = 20
            lblDonate.Left = 7
            ' Worked example: with a 300-pixel frame this gives 300 - 7 - 20 - 7 - 75 = 191. That
            ' leaves room for the 20-pixel top offset, a 7-pixel gap, the 75-pixel centre label
            ' and a 7-pixel bottom margin.
            lblDonate.Height = fraDonate.Height - 7 - 20 - 7 - 75
            lblDonate.Width = fraDonate.Width - 7 - 7

            ' With the sizes above this is 20 + 191 + 7 = 218, so the centre label ends at 293, 7
            ' pixels above the bottom of the frame.
            lblDonateCentre.Top = lblDonate.Top + lblDonate.Height + 7
            lblDonateCentre.Left = 7
            lblDonateCentre.Height = 75
            lblDonateCentre.Width = fraDonate.Width - 7 - 7

            'btnDonate
            btnDonate.Width = 57
            btnClose.Width = 57
            btnDonate.Height = 24
            btnClose.Height = 24

            ' 134 is 57 + 20 + 57, the width of both buttons plus the gap between them, which
            ' centres the pair across the form width: (328 - 134) / 2 = 97, so btnClose sits at
            ' 174.
            btnDonate.Left = (Me.Width - 134) / 2
            btnClose.Left = btnDonate.Left + 57 + 20

            ' The buttons sit 7 pixels below the frame: 6 + 300 + 7 = 313.
            btnDonate.Top = fraDonate.Top + fraDonate.Height + 7
            btnClose.Top = btnDonate.Top

            'Form
            Me.Height = btnDonate.Top + _
                        btnDonate.Height + _
                        7 + _
                        BorderSize + _
                        SystemInformation.CaptionHeight

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            'Display the hourglass
            Me.Cursor = Cursors.WaitCursor

            'Close the form
            Me.Close()

            'Remove the hourglass
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The flag is set before Close, so it already reads True once the form has closed.
    ''' </summary>
    Private Sub btnSend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDonate.Click
        Try
            'Display the hourglass
            Me.Cursor = Cursors.WaitCursor

            'Set the flag
            isDonate = True

            'Close the form
            Me.Close()

            'Remove the hourglass
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
End Class
