''' <summary>
''' Lets the user view, edit, import and save the lyrics, lyric source and instrumental flag of one
''' song, in one of three modes read from the shared strMaintainSongLyricsMode. Load hides the form,
''' lays out the controls, then PopulateSongDetails fills them from frmMaintainSong and
''' clsSelectedSong ("Add", "Maintain") or from the rsSong record ("Maintain Main Form"). Save
''' copies the edited values back into clsSelectedSong before closing, and Cancel marks the song ID
''' as -1 only in the main form mode. The mode must be set before the form loads, and FormClosed
''' clears it again. Layout is recomputed on every resize, and the song name font is refitted when a
''' resize ends.
''' </summary>
Public Class frmMaintainSongLyrics

    ''' <summary>
    ''' True only while the Load handler is building the form.
    ''' </summary>
    Private blnInitialLoad As Boolean = False

    Private blnFontButtonClicked As Boolean = False

    ''' <summary>
    ''' Path of the last lyrics file opened here, used as the default in both file dialogs. It
    ''' starts empty, so both dialogs first open in My Documents, and only a successful open sets
    ''' it.
    ''' </summary>
    Private strLyricsSource As String = ""

    ''' <summary>
    ''' True when the song details came from frmMaintainSong and clsSelectedSong ("Add" and
    ''' "Maintain" modes), False when they came from rsSong. It is passed on to the lyrics import.
    ''' </summary>
    Private blnSongVariablesPopulated As Boolean = False

    Private Sub frmMaintainSongLyrics_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            strMaintainSongLyricsMode = ""

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub frmMaintainSongLyrics_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' Kept hidden so the user does not see the controls move and fill. It is shown again
            ' only after layout, population and centring are done.
            Me.Visible = False

            Me.Cursor = Cursors.WaitCursor

            lblTemp.Visible = False

            blnInitialLoad = True

            Me.Icon = frmMain.Icon

            If strMaintainSongLyricsMode = "Add" Then

                Me.Text = "Add Song Lyrics"

            Else

                Me.Text = "Maintain Song Lyrics"

            End If

            FormatControls()

            ' The 600 by 736 outer size is turned into a client size by taking off the border and
            ' caption heights, so the layout below starts from the real drawable area.
            Me.ClientSize = New Size(600, 736 - BorderSize - SystemInformation.CaptionHeight)

            SizeAndPositionControls()

            PopulateSongDetails()

            Me.CenterToParent()

            Me.Cursor = Cursors.Default

            blnInitialLoad = False

            Me.Visible = True

            rtbLyrics.Focus()

            ' Puts the caret at the start of the lyrics rather than where populating the text left
            ' it.
            rtbLyrics.SelectionStart = &H0

        Catch ex As Exception

            ErrorProcess(ex)

        End Try


    End Sub


    ''' <summary>
    ''' Stacks the controls top to bottom below the menu, with 7-pixel margins: song name,
    ''' composers, then a frame holding the instrumental box, lyrics, and the source row. The
    ''' buttons are pinned to the bottom and everything else fits the space left. On a 600-wide
    ''' client the text boxes are 586 wide.
    ''' </summary>
    Private Sub SizeAndPositionControls()

        Try

            txtSongName.Top = mnuMaintainLyrics.Height + 3

            txtSongName.Height = 25

            txtSongName.Width = Me.ClientSize.Width - 14

            txtSongName.Left = 7

            txtComposers.Top = txtSongName.Top + txtSongName.Height + 7

            txtComposers.Left = txtSongName.Left

            txtComposers.Width = Me.ClientSize.Width - 14

            txtComposers.Height = 21

            fraMaintainSongLyrics.Width = Me.ClientSize.Width - 14

            fraMaintainSongLyrics.Left = 7

            fraMaintainSongLyrics.Top = txtComposers.Top + txtComposers.Height + 7

            chkInstrumental.Top = 15

            chkInstrumental.Width = 184

            chkInstrumental.Left = 7

            rtbLyrics.Left = chkInstrumental.Left

            rtbLyrics.Width = fraMaintainSongLyrics.Width - 14

            lblLyricSource.Left = rtbLyrics.Left

            lblLyricSource.Width = 41

            lblLyricSource.Height = 21

            lblLyricSource.TextAlign = ContentAlignment.MiddleRight

            rtbLyricsSource.Left = lblLyricSource.Left + lblLyricSource.Width + 7
            ' The label (41) plus a 7 gap plus this box add up to exactly the lyrics box width, so
            ' the source row lines up with the lyrics.
            rtbLyricsSource.Width = rtbLyrics.Width - 7 - lblLyricSource.Width
            rtbLyricsSource.Height = 21

            rtbLyricsSource.MaxLength = 255

            btnSave.Width = 57

            btnCancel.Width = 57

            btnCancel.Height = 24

            btnSave.Height = 24

            btnImportLyrics.Width = 57

            btnImportLyrics.Height = 24

            rtbLyrics.Top = chkInstrumental.Top + chkInstrumental.Height + 7

            ' In the two modes that only hand values back to the song being edited, the button
            ' reads "Ok". Otherwise it reads "Save".
            If strMaintainSongLyricsMode = "Add" Or _
                strMaintainSongLyricsMode = "Maintain" Then

                btnSave.Text = "&Ok"

            Else

                btnSave.Text = "&Save"


            End If

            ' 211 is the width of the three 57-wide buttons plus the two 20-pixel gaps between
            ' them (171 + 40), so this centres the button row.
            btnImportLyrics.Left = (Me.Width - 211) / 2


            btnSave.Left = btnImportLyrics.Left + btnImportLyrics.Width + 20

            btnCancel.Left = btnSave.Left + btnSave.Width + 20

            btnSave.Top = Me.ClientSize.Height - 7 - btnSave.Height

            btnCancel.Top = btnSave.Top

            btnImportLyrics.Top = btnSave.Top

            ' The frame must be sized after the buttons are placed, because its bottom is tied to
            ' the button top.
            fraMaintainSongLyrics.Height = btnSave.Top - fraMaintainSongLyrics.Top - 7

            ' Leaves room under the lyrics for the source row: a 7 gap, the 21-high source box,
            ' and a 7 bottom margin inside the frame.
            rtbLyrics.Height = fraMaintainSongLyrics.Height - rtbLyrics.Top - 7 - 7 - rtbLyricsSource.Height

            lblLyricSource.Top = rtbLyrics.Top + rtbLyrics.Height + 7

            rtbLyricsSource.Top = rtbLyrics.Top + rtbLyrics.Height + 7

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub FormatControls()

        Try

            FormatForm(Me)

            FormatContextMenuStrip(cmsRichTextBox)

            mnuFileOpenLyrics.Image = frmMain.imgIcon.Images("OpenFile")

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Runs on every size change, so layout follows the window continuously. The font refit waits
    ''' for ResizeEnd.
    ''' </summary>
    Private Sub frmMaintainSongLyrics_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        Try

            SizeAndPositionControls()

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub frmMaintainSongLyrics_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd

        Try

            SetFontSize(txtSongName, lblTemp)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub SetToolTipText()

        Try

            ttp.SetToolTip(chkInstrumental, "Instrumental")
            ttp.SetToolTip(btnSave, "Save lyrics and exit")
            ttp.SetToolTip(btnCancel, "Cancel")
            ttp.SetToolTip(rtbLyrics, "Lyrics")
            ttp.SetToolTip(rtbLyricsSource, "Lyrics sourec")


        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub


    Private Sub mnuFileOpenLyrics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileOpenLyrics.Click

        Try

            Dim ofd As New OpenFileDialog

            ofd.Filter = "Text Files (*.rtf,*.txt)|*.rtf;*.txt|Rich Text Format (*.rtf)|*.rtf|Plain Text Files (*.txt)|*.txt"
            ofd.CheckFileExists = True
            ofd.Multiselect = False

            ' The previous file is preselected only if its drive root still exists. A missing root
            ' or no previous file falls back to My Documents.
            If Len(strLyricsSource) > 0 Then

                If System.IO.Directory.Exists(System.IO.Directory.GetDirectoryRoot(strLyricsSource)) Then

                    ofd.FileName = strLyricsSource

                Else

                    ofd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

                End If

            Else

                ofd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

            End If

            If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' Remembered so the next open or save dialog starts at this file.
                strLyricsSource = ofd.FileName

                Dim strLyrics As String = ""

                strLyrics = My.Computer.FileSystem.ReadAllText(ofd.FileName)

                ' The text is first tried as RTF. Setting Rtf to text that is not valid RTF
                ' throws, so plain .txt content falls through to being loaded as plain text.
                Try

                    rtbLyrics.Rtf = strLyrics

                Catch

                    rtbLyrics.Text = strLyrics

                End Try

            End If


        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub mnuFileSaveLyricsToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSaveLyricsToFile.Click

        Try

            Dim sfd As New SaveFileDialog

            sfd.Filter = "Rich Text Format (*.rtf)|*.rtf|Text File (*.txt)|*.txt"


            ' Uses the same default-location rule as opening a file.
            If Len(strLyricsSource) > 0 Then

                If System.IO.Directory.Exists(System.IO.Directory.GetDirectoryRoot(strLyricsSource)) Then

                    sfd.FileName = strLyricsSource

                Else

                    sfd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

                End If

            Else

                sfd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

            End If

            If sfd.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' Any name containing ".rtf" is saved with formatting; every other name is saved
                ' as plain text.
                If InStr(sfd.FileName, ".rtf") > 0 Then

                    rtbLyrics.SaveFile(sfd.FileName, RichTextBoxStreamType.RichText)

                Else

                    rtbLyrics.SaveFile(sfd.FileName, RichTextBoxStreamType.PlainText)

                End If

            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub mnuFileImportFromLyricWiki_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileImportLyrics.Click, btnImportLyrics.Click

        Try

            ' Stops here when there is no connection.
            If IsConnectedToInternet(True) = False Then

                Exit Sub

            End If

            Me.Cursor = Cursors.WaitCursor

            ' The form fields are overwritten only when the import reports success. The imported
            ' values are read back from clsSelectedSong.
            If GetLyricsArtistUnknown(clsSelectedSong.ID, False, blnSongVariablesPopulated, True) Then

                rtbLyrics.Text = clsSelectedSong.Lyrics
                rtbLyricsSource.Text = clsSelectedSong.LyricSource
                chkInstrumental.Checked = clsSelectedSong.Instrumental

            End If

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try


    End Sub

#Region "Song details"

    ''' <summary>
    ''' Fills the controls according to the mode. "Add" and "Maintain" take the name and
    ''' instrumental flag from frmMaintainSong and the lyrics and source from clsSelectedSong.
    ''' "Maintain Main Form" filters rsSong to the selected ID and reads every field from that
    ''' record. Each branch tries the lyrics as RTF first and falls back to plain text.
    ''' </summary>
    Private Sub PopulateSongDetails()

        Try

            Select Case strMaintainSongLyricsMode

                Case "Add"

                    blnSongVariablesPopulated = True

                    txtSongName.Text = frmMaintainSong.txtName.Text

                    txtComposers.Text = strComposers

                    chkInstrumental.Checked = frmMaintainSong.chkInstrumental.Checked

                    rtbLyricsSource.Text = clsSelectedSong.LyricSource

                    Try

                        rtbLyrics.Rtf = clsSelectedSong.Lyrics

                    Catch ex As Exception

                        ' Clears any partial RTF state and restores the normal font before loading
                        ' the stored lyrics as plain text.
                        rtbLyrics.Rtf = ""

                        rtbLyrics.Font = fntNormalSize

                        rtbLyrics.Text = clsSelectedSong.Lyrics

                    End Try

                Case "Maintain"

                    blnSongVariablesPopulated = True

                    txtSongName.Text = frmMaintainSong.txtName.Text

                    txtComposers.Text = strComposers

                    chkInstrumental.Checked = frmMaintainSong.chkInstrumental.Checked

                    Try

                        rtbLyrics.Rtf = clsSelectedSong.Lyrics

                    Catch ex As Exception

                        rtbLyrics.Rtf = ""

                        rtbLyrics.Font = fntNormalSize

                        rtbLyrics.Text = clsSelectedSong.Lyrics

                    End Try

                    rtbLyricsSource.Text = clsSelectedSong.LyricSource


                Case "Maintain Main Form"

                    blnSongVariablesPopulated = False

                    ' Filters the record set to the single song, so the Fields reads below come
                    ' from that record.
                    rsSong.Filter = "ID = " & clsSelectedSong.ID

                    txtSongName.Text = rsSong.Fields("Name").Value

                    txtComposers.Text = FormatSongComposers(clsSelectedSong.ID, 0, "DisplayName")

                    Try

                        rtbLyrics.Rtf = rsSong.Fields("Lyrics").Value

                    Catch ex As Exception

                        rtbLyrics.Rtf = ""

                        rtbLyrics.Font = fntNormalSize

                        rtbLyrics.Text = rsSong.Fields("Lyrics").Value

                    End Try

                    rtbLyricsSource.Text = rsSong.Fields("LyricSource").Value

                    chkInstrumental.Checked = rsSong.Fields("Instrumental").Value


            End Select

            SetFontSize(txtSongName, lblTemp)

            ' Runs after the lyrics are loaded, so an instrumental song with no lyrics shows the
            ' placeholder straight away.
            ChangeInstrumentalCheckState()

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub txtSongName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSongName.TextChanged

        Try

            SetFontSize(txtSongName, lblTemp)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub chkInstrumental_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkInstrumental.CheckedChanged

        Try

            ChangeInstrumentalCheckState()


        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Keeps the "&lt;Instrumental&gt;" placeholder in step with the checkbox. It is added only
    ''' when the box is ticked and the lyrics are empty, and removed only when the box is cleared
    ''' and the text is still exactly the placeholder, so real lyrics are never overwritten. While
    ''' ticked, the placeholder counts as non-blank text and is stored as lyrics on Save.
    ''' </summary>
    Private Sub ChangeInstrumentalCheckState()

        Try

            If chkInstrumental.Checked And rtbLyrics.Text = "" Then

                rtbLyrics.Text = "<Instrumental>"

            End If

            If Not chkInstrumental.Checked And rtbLyrics.Text = "<Instrumental>" Then

                rtbLyrics.Text = ""

            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

#End Region

    Private Sub cmsRichTextBox_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsRichTextBox.ItemClicked


        Try

            ' Only items whose runtime type name is exactly ToolStripMenuItem go on to be handled.
            ' Any other kind of item returns straight away.
            Dim objToolstripItem As Object = e.ClickedItem

            'Do nothing if the clicked item is a menu i.e. if it has subitems
            If objToolstripItem.GetType().Name = "ToolStripMenuItem" Then

            Else

                Exit Sub

            End If

            Me.Cursor = Cursors.WaitCursor

            EditContextMenuItemCliked(cmsRichTextBox, e.ClickedItem.Name, rtbLyrics)

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub rtbNotes_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rtbLyrics.MouseUp

        Try

            If e.Button = Windows.Forms.MouseButtons.Right Then

                ' The menu is rebuilt from the font at the current selection before being shown at
                ' the mouse's screen position.
                PopulateEditContextMenu(cmsRichTextBox, rtbLyrics.SelectionFont)

                cmsRichTextBox.Show(Control.MousePosition.X, Control.MousePosition.Y)

            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub rtblyrics_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rtbLyrics.KeyDown

        Try

            ' Key handling for the lyrics box is delegated to the shared edit routine.
            KeyDownEdit(sender, e)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try


    End Sub

    Private Sub rtbLyrics_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles rtbLyrics.LinkClicked

        Try

            ' Passes the clicked link text to xdg-open as its argument.
            Process.Start("xdg-open", e.LinkText)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub rtbLyricsSource_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles rtbLyricsSource.LinkClicked

        Try

            Process.Start("xdg-open", e.LinkText)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Writes the edited values into clsSelectedSong in all three modes and then closes the form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        Try

            Me.Cursor = Cursors.WaitCursor

            Select Case strMaintainSongLyricsMode

                Case "Add"

                    ' Lyrics are stored as trimmed RTF only when the visible text is not blank.
                    ' Otherwise an empty string is stored, so an empty box does not save RTF
                    ' header markup.
                    If Len(Trim(rtbLyrics.Text)) > 0 Then

                        clsSelectedSong.Lyrics = Trim(rtbLyrics.Rtf)

                    Else

                        clsSelectedSong.Lyrics = ""

                    End If

                    clsSelectedSong.Instrumental = chkInstrumental.Checked

                    clsSelectedSong.LyricSource = rtbLyricsSource.Text

                Case "Maintain"

                    If Len(Trim(rtbLyrics.Text)) > 0 Then

                        clsSelectedSong.Lyrics = Trim(rtbLyrics.Rtf)

                    Else

                        clsSelectedSong.Lyrics = ""

                    End If

                    clsSelectedSong.Instrumental = chkInstrumental.Checked

                    clsSelectedSong.LyricSource = rtbLyricsSource.Text


                Case "Maintain Main Form"

                    clsSelectedSong.Instrumental = chkInstrumental.Checked

                    If Len(Trim(rtbLyrics.Text)) > 0 Then

                        clsSelectedSong.Lyrics = Trim(rtbLyrics.Rtf)

                    Else

                        clsSelectedSong.Lyrics = ""

                    End If

                    clsSelectedSong.LyricSource = rtbLyricsSource.Text

            End Select

            Me.Cursor = Cursors.Default

            Me.Close()


        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Closes the form without copying any edits back.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Try

            Me.Cursor = Cursors.WaitCursor

            Select Case strMaintainSongLyricsMode

                Case "Add"

                   
                Case "Maintain"


                Case "Maintain Main Form"

                    ' In the main form mode the selected ID is set to -1. The other two modes
                    ' leave clsSelectedSong unchanged.
                    clsSelectedSong.ID = -1

            End Select

            Me.Close()

            Me.Cursor = Cursors.Default


        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

End Class
