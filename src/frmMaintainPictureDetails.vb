' Lets the user edit a picture's caption and rich-text notes, writing them back to the shared
' SelectedPicture object. On load, strMaintainPictureCaptionMode decides how the fields are
' filled. "Add" seeds the caption from the selected album's or artist's name, and "Maintain"
' copies the picture's existing caption and notes. SizeAndPositionControls sets the layout in code
' after FormatForm runs. Saving is triggered by the Save button or by Enter in the caption box,
' and both then close the form.
Imports Microsoft.VisualBasic.ControlChars
Imports System.Drawing
Imports System.Windows.Forms.Clipboard

Imports ADODB
Imports ADOX

Public Class frmMaintainPictureDetails

    Private Sub frmMaintainPictureAddCaption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The form stays hidden with a wait cursor while it is laid out and filled, and it is
            ' shown only at the end of a successful load.
            Me.Visible = False
            Me.Cursor = Cursors.WaitCursor

            Me.Icon = frmMain.Icon
            Me.Text = strMaintainPictureCaptionMode & " Caption / Notes"

            Me.MinimumSize = New Size(500, 500)
            Me.Width = 500
            Me.Height = 500

            FormatForm(Me)
            FormatContextMenuStrip(cmsRichTextBox)

            SizeAndPositionControls()

            Select Case strMaintainPictureCaptionMode

                Case "Add"
                    'See if maintaining an album
                    Select Case strMaintainPictureMode

                        Case "Album"
                            'See if the user is adding a picture to one of the albums
                            If clsSelectedAlbum.ID > 0 Then
                                ' The filter narrows the shared recordset to the one matching row
                                ' so Fields reads that row. It is cleared straight after so other
                                ' users of rsAlbum see every row again.
                                rsAlbum.Filter = "Id = " & clsSelectedAlbum.ID
                                'Update the album detail fields
                                Me.txtCaption.Text = rsAlbum.Fields("Name").Value
                                rsAlbum.Filter = FilterGroupEnum.adFilterNone
                            End If

                        Case "Artist"
                            If clsSelectedArtist.ID > 0 Then
                                rsArtist.Filter = "Id = " & clsSelectedArtist.ID
                                'Update the artist detail fields
                                Me.txtCaption.Text = rsArtist.Fields("Name").Value
                                rsArtist.Filter = FilterGroupEnum.adFilterNone
                            End If
                    End Select

                Case "Maintain"
                    txtCaption.Text = SelectedPicture.Caption
                    ' Stored notes may be plain text rather than RTF markup. Assigning non-RTF
                    ' text to Rtf throws, so the text is loaded as plain Text instead.
                    Try
                        rtbNotes.Rtf = SelectedPicture.Notes
                    Catch ex As Exception
                        rtbNotes.Text = SelectedPicture.Notes
                    End Try

            End Select

            Me.CenterToParent()

            Me.Cursor = Cursors.Default
            Me.Visible = True

        Catch ex As System.Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub SizeAndPositionControls()

        Try

            ' The frame keeps a 7-pixel margin on each side. Its height leaves 7 above, 7 below
            ' and 24 for the button row. For example, a client height of 461 gives a frame height
            ' of 423.
            fraMaintainPictureDetails.Width = Me.ClientSize.Width - 14
            fraMaintainPictureDetails.Left = 7
            fraMaintainPictureDetails.Top = 3
            fraMaintainPictureDetails.Height = Me.ClientSize.Height - 7 - 7 - 24

            lblCaption.Top = 15
            lblCaption.Left = 7
            lblCaption.Width = 55
            lblCaption.Height = 21
            lblCaption.TextAlign = ContentAlignment.MiddleRight
            lblCaption.UseMnemonic = False

            txtCaption.Top = 15
            ' The caption box fills the rest of the frame row. With a frame width of 470, the
            ' width is 470 - 14 - 7 - 55 = 394, starting at left 69.
            txtCaption.Width = fraMaintainPictureDetails.Width - 14 - lblCaption.Left - lblCaption.Width
            txtCaption.Height = 21
            txtCaption.Left = lblCaption.Left + lblCaption.Width + 7
            txtCaption.MaxLength = 100

            lblNotes.Top = lblCaption.Top + lblCaption.Height + 7
            lblNotes.Left = 7
            lblNotes.Width = 55
            lblNotes.Height = 21
            lblNotes.TextAlign = ContentAlignment.MiddleRight

            rtbNotes.Width = fraMaintainPictureDetails.Width - 7 - txtCaption.Left
            ' The notes box starts 7 below the caption box, at top 43. It stretches to 7 pixels
            ' above the frame's bottom edge, so its height is the frame height minus 50.
            rtbNotes.Height = fraMaintainPictureDetails.Height - txtCaption.Top - txtCaption.Height - 7 - 7
            rtbNotes.Left = txtCaption.Left
            rtbNotes.Top = txtCaption.Top + txtCaption.Height + 7

            btnSave.Width = 57
            btnSave.Height = 24
            ' Centring uses the outer form width, and the Double result is rounded on assignment.
            ' For example, (500 - 57) / 2 = 221.5, which becomes 222.
            btnSave.Left = (Me.Width - 57) / 2
            btnSave.Top = fraMaintainPictureDetails.Top + fraMaintainPictureDetails.Height + 7


        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub SetToolTipText()
        Try
            ttp.SetToolTip(txtCaption, "Caption")
            ttp.SetToolTip(rtbNotes, "Notes")

            ttp.SetToolTip(btnSave, "Save picture details")
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub cmsRichTextBox_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsRichTextBox.ItemClicked

        Try

            ' Only real menu items are forwarded, so clicks on separators or other strip items do
            ' nothing.
            Select Case e.ClickedItem.GetType().Name

                Case "ToolStripMenuItem"

                Case Else
                    Return
            End Select

            Me.Cursor = Cursors.WaitCursor
            EditContextMenuItemCliked(cmsRichTextBox, e.ClickedItem.Name, rtbNotes)
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub rtbNotes_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rtbNotes.MouseUp

        Try

            If e.Button = System.Windows.Forms.MouseButtons.Right Then

                ' The menu is rebuilt on every right-click from the current selection's font, then
                ' shown at the screen mouse position.
                PopulateEditContextMenu(cmsRichTextBox, rtbNotes.SelectionFont)

                cmsRichTextBox.Show(System.Windows.Forms.Control.MousePosition.X, System.Windows.Forms.Control.MousePosition.Y)

            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub rtbNotes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rtbNotes.KeyDown

        Try
            KeyDownEdit(sender, e)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub rtbNotes_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles rtbNotes.LinkClicked

        Try
            ' The clicked link is handed to xdg-open, which opens it with the desktop's default
            ' handler.
            System.Diagnostics.Process.Start("xdg-open", e.LinkText)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub txtCaption_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCaption.KeyDown

        Try
            If e.KeyCode = System.Windows.Forms.Keys.Enter Then

                ' Suppressing the key stops the Enter from reaching the text box before the
                ' details are saved and the form closes.
                e.SuppressKeyPress = True
                SaveDetails()
                Me.Close()

            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        Try
            Me.Cursor = Cursors.WaitCursor
            SaveDetails()
            Me.Cursor = Cursors.Default
            Me.Close()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub SaveDetails()

        Try

            SelectedPicture.Caption = txtCaption.Text

            ' The RTF of an empty box is still non-empty markup. Notes that are blank or only
            ' whitespace are therefore stored as an empty string, while any visible text keeps its
            ' formatting as RTF.
            If Len(Trim(rtbNotes.Text)) > 0 Then SelectedPicture.Notes = rtbNotes.Rtf Else SelectedPicture.Notes = ""

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

End Class
