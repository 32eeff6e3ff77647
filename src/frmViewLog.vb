''' <summary>
''' A form that loads a log file into a rich text box, lets the user edit it through a context menu
''' and key shortcuts, and writes it back to disk. Load hides the form, applies the shared
''' formatting, sets the client size, lays out the controls, fills the box, and then centers and
''' shows the form. Resize reruns the same layout so that the frame, text box and buttons follow the
''' client area. LogFileDirectory and LogFileName are public and are read by both Load and SaveLog,
''' so they need to be set before the form is shown.
''' </summary>
Public Class frmViewLog

	Public LogFileDirectory As String = ""
	Public LogFileName As String = ""
	Dim blnInitialLoad As Boolean = False
	Dim blnFontButtonClicked As Boolean = False
	Dim strLyricsSource As String = ""
	Dim blnSongVariablesPopulated As Boolean = False

	Private Sub frmViewLog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		'Load log text from log file into rich text box and display it.
		
		Try
			' The form stays hidden while it is sized and filled, so the layout steps are not
			' seen.
			Visible = False
			Cursor = Cursors.WaitCursor
			blnInitialLoad = True

			Icon = frmMain.Icon
			Text = "View Log - " & LogFileName

            FormatControls()

            ' The client is 600 wide, and its height is 736 less BorderSize and the system caption
            ' height.
            ClientSize = New Size(600, 736 - BorderSize - SystemInformation.CaptionHeight)
            SizeAndPositionControls()

            ' Text, not Rtf, takes the returned string, so the log appears as plain text.
            rtbLyrics.Text = OpenRtfFile(LogFileDirectory, LogFileName)

			CenterToParent()
			Cursor = Cursors.Default
			blnInitialLoad = False
			Visible = True
			rtbLyrics.Focus()
			' The caret goes to the start after focusing, so the view opens at the first line.
			rtbLyrics.SelectionStart = 0

		Catch ex As Exception
			ErrorProcess(ex)
		End Try

	End Sub
    Private Sub SizeAndPositionControls()
		'Size and position controls to fit form dimensions.
		
		Try

			' The frame is inset 7 px on each side. A 600-wide client gives a 586-wide frame and a
			' 572-wide text box.
			fraMaintainSongLyrics.Width = ClientSize.Width - 14
			fraMaintainSongLyrics.Left = 7
			fraMaintainSongLyrics.Top = 7
			rtbLyrics.Top = 15
			rtbLyrics.Left = 7
			rtbLyrics.Width = fraMaintainSongLyrics.Width - 14
            btnSave.Width = 57
            btnCancel.Width = 57
            btnCancel.Height = 24
            btnSave.Height = 24
            ' strMaintainSongLyricsMode is set outside this form. The button reads Ok in Add or
            ' Maintain mode and Save otherwise.
            If strMaintainSongLyricsMode = "Add" Or strMaintainSongLyricsMode = "Maintain" Then
                btnSave.Text = "&Ok"
            Else
                btnSave.Text = "&Save"
            End If
            ' The pair is centered as 57 + 20 + 57 = 134 px using the outer Width. An outer width
            ' of 616 puts Save at 241 and Cancel at 318.
            btnSave.Left = (Width - 134) / 2
            btnCancel.Left = btnSave.Left + btnSave.Width + 20
            btnSave.Top = ClientSize.Height - 7 - btnSave.Height
            btnCancel.Top = btnSave.Top
			' The frame fills the space down to 7 px above the buttons. The text box fills the
			' frame below its 15 px top offset with a 7 px bottom margin.
			fraMaintainSongLyrics.Height = btnSave.Top - fraMaintainSongLyrics.Top - 7
			rtbLyrics.Height = fraMaintainSongLyrics.Height - 7 - 15

		Catch ex As Exception
			ErrorProcess(ex)
		End Try

	End Sub
    Private Sub FormatControls()

        Try

            FormatForm(Me)
            FormatContextMenuStrip(cmsRichTextBox)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

	Private Sub frmViewLog_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
		Try
			SizeAndPositionControls()

		Catch ex As Exception
			ErrorProcess(ex)
		End Try

	End Sub
	Private Sub SetToolTipText()
		'Insert the tooltip text for the various controls on the form.

		Try

			ttp.SetToolTip(btnSave, "Save log and exit")
			ttp.SetToolTip(btnCancel, "Close")
			ttp.SetToolTip(rtbLyrics, "Log")

		Catch ex As Exception
			ErrorProcess(ex)
		End Try

	End Sub

	Private Sub cmsRichTextBox_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsRichTextBox.ItemClicked
		'Edit the rich text box when a menu item is clicked in cmsRichTextBox - the context menu strip.

		Dim clickeditem As System.Object
		Try

			clickeditem = e.ClickedItem
			' Separators and other non-menu items end the handler here.
			If clickeditem.GetType().Name <> "ToolStripMenuItem" Then
				Return
			End If

			Cursor = Cursors.WaitCursor

			EditContextMenuItemCliked(cmsRichTextBox, e.ClickedItem.Name, rtbLyrics)

			Cursor = Cursors.Default

		Catch ex As Exception
			ErrorProcess(ex)
		End Try

	End Sub
	Private Sub rtbNotes_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles rtbLyrics.MouseUp
		'Activate the context menu strip used to edit the rich text box - an ad hoc solution

		Try
			If e.Button <> Windows.Forms.MouseButtons.Right Then
				Return
			End If

			' The menu is rebuilt on each right-click from the selection's font, then shown at the
			' screen mouse position.
			PopulateEditContextMenu(cmsRichTextBox, rtbLyrics.SelectionFont)

			cmsRichTextBox.Show(MousePosition.X, MousePosition.Y)

		Catch ex As Exception
			ErrorProcess(ex)
		End Try

	End Sub
	Private Sub rtblyrics_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles rtbLyrics.KeyDown
		'Respond to editing key combinations in the rtbLyrics rich text box

		Try
            KeyDownEdit(sender, e)

        Catch ex As Exception
			ErrorProcess(ex)
		End Try

	End Sub

	Private Sub rtbLyrics_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles rtbLyrics.LinkClicked
		'Launch a website

		Try
            System.Diagnostics.Process.Start("xdg-open", e.LinkText)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

	Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

		Try
			Cursor = Cursors.WaitCursor
			' The form closes only when the write succeeds and stays open otherwise.
			If SaveLog() Then
                Close()
            End If
			
			Cursor = Cursors.Default

		Catch ex As Exception
			ErrorProcess(ex)
		End Try

	End Sub

	Public Function SaveLog() As Boolean
		'Save log.

		Dim txtfile As System.IO.StreamWriter = Nothing
		Dim x2 As Integer
        Dim line_of_data As String
			
		Try

            x2 = 0

            ' False overwrites the file. Directory and name are joined with no separator, so the
            ' directory needs its own trailing one.
            txtfile = New System.IO.StreamWriter(LogFileDirectory & LogFileName, False)
			' Each line is written with a terminator, so the file ends with a newline.
			For Each line_of_data In rtbLyrics.Lines
                txtfile.WriteLine(line_of_data)
            Next
			txtfile.Close()


            SaveLog = True

		Catch ex As Exception
			' On failure the writer is closed quietly and False is returned without calling
			' ErrorProcess.
			If txtfile IsNot Nothing Then
				Try
					txtfile.Close()
				Catch
				End Try
			End If
			SaveLog = False
		End Try
		
	End Function

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

		Try
			Cursor = Cursors.WaitCursor
			' The form closes without writing, so any edits are dropped.
			Close()

            Cursor = Cursors.Default

		Catch ex As Exception
			ErrorProcess(ex)
		End Try

	End Sub

End Class
