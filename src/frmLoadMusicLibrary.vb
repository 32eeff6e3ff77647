''' <summary>
''' Lets the user pick the source for a music catalogue load: either an iTunes library XML file or
''' an MP3 / WMA folder, chosen by the shared strCatalogueAlbumMode string that every handler
''' switches on. On load the form lays itself out and sets captions and tooltips for that mode. It
''' then fills the location box and the append-only checkbox from clsReferenceData. The browse
''' button opens a file or folder dialog at the nearest existing directory, found by
''' GetExistingDirectory through the form-level strExistingDirectory field. The load button checks
''' that the path exists, saves location and append-only flag through MaintainReferenceData and into
''' clsReferenceData, then opens frmProgress under a matching strProgressMode before closing.
''' </summary>
Public Class frmLoadMusicLibrary

    ''' <summary>
    ''' Result slot for GetExistingDirectory, which returns nothing and writes the nearest existing
    ''' ancestor here for the browse handler to read right after the call; it stays empty if the
    ''' lookup fails.
    ''' </summary>
    Private strExistingDirectory As String = ""
#Region " Form Load and Closing Procs "
    Private Sub frmItunesLoadLibrary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' The form stays hidden while layout, text and values are applied, so only the
            ' finished form is shown when it becomes visible again at the end.
            Me.Visible = False
            Me.Cursor = Cursors.WaitCursor

            Me.Icon = frmMain.Icon

            Me.Cursor = Cursors.WaitCursor

            Me.Text = "Load " & strCatalogueAlbumMode
            modFormatControls.FormatForm(Me)
            SizeAndPositionControls()
            SetText()

            ' Setting the location text fires the TextChanged handler, which in iTunes mode
            ' enables the checkbox when the text matches the stored location. The check after it
            ' runs later and so wins, disabling the option when no track has been loaded (last
            ' track ID 0 or below). These assignments also replace the checkbox state set in
            ' SizeAndPositionControls.
            Select Case strCatalogueAlbumMode
                Case "iTunes Music Library"
                    txtMusicLibraryLocation.Text = clsReferenceData.ItunesMusicLibraryXMlLocation

                    If clsReferenceData.ItunesMusicLibraryXMlLastTrackIDLoaded > 0 Then
                        chkAppendOnly.Checked = clsReferenceData.ItunesMusicLibraryXMlAppendOnly
                    Else
                        ' There are no tracks in the music library, disable the append only flag
                        chkAppendOnly.Enabled = False
                        chkAppendOnly.Checked = False
                    End If

                Case "MP3 / WMA"
                    txtMusicLibraryLocation.Text = clsReferenceData.MP3MusicFolder
                    chkAppendOnly.Checked = clsReferenceData.MP3MusicFolderAppendOnly
            End Select

            txtMusicLibraryLocation.Focus()
            ' The caret goes after the last character, so the end of a long path is visible and
            ' typing appends.
            txtMusicLibraryLocation.SelectionStart = Len(txtMusicLibraryLocation.Text)

            CenterToParent()

            Me.Cursor = Cursors.Default
            Me.Visible = True

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
#End Region
#Region " Form Controls "
    Private Sub SizeAndPositionControls()

        Try
            ' Fixed pixel layout: the frame keeps a 7-pixel margin on each side, and each control
            ' is placed from the one before with 7-pixel gaps. The label at 7 with width 164 puts
            ' the text box at 178 and the browse button at 369.
            Me.Width = 441 ' Form.FormBorderStyle = FormBorderStyle.FixedSingle
            fraItunesLoadLibrary.Width = ClientSize.Width - 14
            fraItunesLoadLibrary.Left = 7
            fraItunesLoadLibrary.Top = 3

            ' Music Library Location
            lblMusicLibraryLocation.Top = 15
            lblMusicLibraryLocation.Left = 7
            lblMusicLibraryLocation.Width = 164
            lblMusicLibraryLocation.Height = 21
            lblMusicLibraryLocation.TextAlign = ContentAlignment.MiddleRight

            txtMusicLibraryLocation.Top = 15
            txtMusicLibraryLocation.Width = 184
            txtMusicLibraryLocation.Height = 21
            txtMusicLibraryLocation.Left = lblMusicLibraryLocation.Left + lblMusicLibraryLocation.Width + 7
            ' MaxLength limits only what the user types; paths set from saved settings or from the
            ' dialogs can be longer.
            txtMusicLibraryLocation.MaxLength = 50

            btnBrowseDirectory.Width = 24
            btnBrowseDirectory.Height = 24
            btnBrowseDirectory.Top = 15
            btnBrowseDirectory.Left = txtMusicLibraryLocation.Left + txtMusicLibraryLocation.Width + 7

            chkAppendOnly.Width = 184
            chkAppendOnly.Left = txtMusicLibraryLocation.Left
            chkAppendOnly.Top = txtMusicLibraryLocation.Top + txtMusicLibraryLocation.Height + 7
            chkAppendOnly.Height = 21
            chkAppendOnly.Checked = clsReferenceData.MergeComposer_DeleteComposer

            ' The frame height follows the checkbox: its top is 15 + 21 + 7 = 43, so the frame is
            ' 43 + 21 + 7 = 71 high.
            fraItunesLoadLibrary.Height = chkAppendOnly.Top + chkAppendOnly.Height + 7

            btnLoad.Width = 57
            btnCancel.Width = 57
            btnCancel.Height = 24
            btnLoad.Height = 24
            ' 134 is the two 57-pixel buttons plus the 20-pixel gap, so this centres the pair:
            ' with width 441, (441 - 134) / 2 = 153.5, which CInt rounds to even, giving 154 and
            ' placing Cancel at 231.
            btnLoad.Left = CInt((Me.Width - 134) / 2)
            btnCancel.Left = btnLoad.Left + 57 + 20
            btnLoad.Top = fraItunesLoadLibrary.Top + fraItunesLoadLibrary.Height + 7
            btnCancel.Top = btnLoad.Top
            ' Height includes the non-client area, so the border size and title bar height are
            ' added to the bottom of the buttons plus a 7-pixel margin.
            Me.Height = btnLoad.Top + btnLoad.Height + 7 + BorderSize + Windows.Forms.SystemInformation.CaptionHeight

        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub
#End Region
#Region " Form Proc "
    Private Sub SetText()

        Try
            ' Captions and tooltips depend on the mode; an unrecognised mode leaves the label and
            ' checkbox text unchanged but still sets the three button tooltips.
            Select Case strCatalogueAlbumMode
                Case "iTunes Music Library"
                    ttp.SetToolTip(txtMusicLibraryLocation, "Location of the iTunes Music Library xml file")
                    ttp.SetToolTip(chkAppendOnly, "Load new iTunes albums only")

                    lblMusicLibraryLocation.Text = "iTunes Music Library Location"
                    chkAppendOnly.Text = "Load New iTunes Albums Only"

                Case "MP3 / WMA"
                    ttp.SetToolTip(txtMusicLibraryLocation, "Location of the MP3 / WMA folder")
                    ttp.SetToolTip(chkAppendOnly, "Load new MP3 / WMA albums only")

                    lblMusicLibraryLocation.Text = "MP3 / WMA Folder"
                    chkAppendOnly.Text = "Load New MP3 / WMA Albums Only"

            End Select

            ttp.SetToolTip(btnBrowseDirectory, "Browse")
            ttp.SetToolTip(btnLoad, "Load")
            ttp.SetToolTip(btnCancel, "Cancel")

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#End Region
#Region "   Form Change Events  "

    Private Sub txtiTuneMusicLibraryLocation_TextChanged(sender As Object, e As EventArgs) Handles txtMusicLibraryLocation.TextChanged
        Try
            ' Only iTunes mode ties the append-only option to the stored location. Appending is
            ' offered, with the saved flag restored, only when the trimmed text equals the saved
            ' location; any other path forces the box off and disabled. MP3 / WMA mode leaves the
            ' checkbox alone.
            Select Case strCatalogueAlbumMode
                Case "iTunes Music Library"
                    If Trim(txtMusicLibraryLocation.Text) = Trim(clsReferenceData.ItunesMusicLibraryXMlLocation) Then
                        chkAppendOnly.Enabled = True
                        chkAppendOnly.Checked = clsReferenceData.ItunesMusicLibraryXMlAppendOnly
                    Else
                        ' The location does not match what is stored in the database, disable the append only flag
                        chkAppendOnly.Enabled = False
                        chkAppendOnly.Checked = False
                    End If
            End Select

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub
#End Region
#Region "   Form Button Events  "

    Private Sub btnBrowseDirectory_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnBrowseDirectory.Click
        Try
            Dim strDirectories() As String
            Dim strExistingFileName As String = ""
            Dim strExistingFileLocation As String = ""

            Select Case strCatalogueAlbumMode
                Case "iTunes Music Library"
                    ' Browse for the file
                    dlgOpenFile.FileName = "iTunes Music Library.xml"
                    dlgOpenFile.Filter = "iTunes Music Library|iTunes Music Library.xml"

                    ' Splits the text into folder and file name. For C:\Music\iTunes\iTunes Music
                    ' Library.xml, the last piece is the file name and the location is the text
                    ' minus its length, C:\Music\iTunes\ with the trailing backslash. Text with no
                    ' backslash is all file name, and empty text gives an empty location.
                    strDirectories = Split(txtMusicLibraryLocation.Text, "\")
                    strExistingFileName = strDirectories(UBound(strDirectories))  ' This should be iTunes Music Library.xml
                    strExistingFileLocation = Mid(txtMusicLibraryLocation.Text, 1, Len(txtMusicLibraryLocation.Text) - Len(strExistingFileName))

                    If Len(strExistingFileLocation) > 0 Then
                        ' The dialog starts in the folder itself if it exists. Otherwise, if its
                        ' drive root exists, it starts in the nearest existing ancestor.
                        If System.IO.Directory.Exists(strExistingFileLocation) = True Then
                            dlgOpenFile.InitialDirectory = strExistingFileLocation
                            dlgOpenFile.FileName = strExistingFileName
                        ElseIf System.IO.Directory.Exists(System.IO.Directory.GetDirectoryRoot(strExistingFileLocation)) Then
                            Call GetExistingDirectory(strExistingFileLocation)
                            dlgOpenFile.InitialDirectory = strExistingDirectory
                        Else
                            dlgOpenFile.InitialDirectory = 0
                        End If
                    Else
                        dlgOpenFile.InitialDirectory = 0
                    End If

                    If dlgOpenFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        txtMusicLibraryLocation.Text = dlgOpenFile.FileName
                    End If

                Case "MP3 / WMA"
                    ' Browse for the folder
                    If Len(txtMusicLibraryLocation.Text) > 0 Then
                        ' Same start-point chain as the iTunes branch, applied to the whole text
                        ' since here it names a folder.
                        If System.IO.Directory.Exists(txtMusicLibraryLocation.Text) = True Then
                            dlgFileBrowser.SelectedPath = txtMusicLibraryLocation.Text
                        ElseIf System.IO.Directory.Exists(System.IO.Directory.GetDirectoryRoot(txtMusicLibraryLocation.Text)) Then
                            Call GetExistingDirectory(txtMusicLibraryLocation.Text)
                            dlgFileBrowser.SelectedPath = strExistingDirectory
                        Else
                            dlgFileBrowser.SelectedPath = 0
                        End If
                    Else
                        dlgFileBrowser.SelectedPath = 0
                    End If

                    If dlgFileBrowser.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        ' A trailing backslash is added to the selected folder before it goes into
                        ' the text box, and from there into the saved setting on Load.
                        txtMusicLibraryLocation.Text = dlgFileBrowser.SelectedPath & "\"
                    End If
            End Select

            txtMusicLibraryLocation.Focus()
            txtMusicLibraryLocation.SelectionStart = Len(txtMusicLibraryLocation.Text)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Walks up from strDirectory one parent at a time until a directory exists, storing it in
    ''' strExistingDirectory. For D:\Music\Old\Albums where only D:\Music exists, the first call
    ''' tests D:\Music\Old and recurses, and the second stores D:\Music. Callers first check that
    ''' the root exists, so the walk stops at the root at the latest. If GetParent has no parent to
    ''' give, the exception goes to ErrorProcess and the field stays empty.
    ''' </summary>
    Private Sub GetExistingDirectory(strDirectory As String)
        ' Cleared first so a failed lookup does not leave a previous call's result behind.
        strExistingDirectory = ""

        Try
            Dim strParentDirectory As String = ""
            strParentDirectory = System.IO.Directory.GetParent(strDirectory).FullName

            If System.IO.Directory.Exists(strParentDirectory) = True Then
                strExistingDirectory = strParentDirectory
            Else
                Call GetExistingDirectory(strParentDirectory)
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub


    Private Sub btnLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoad.Click
        Try
            Select Case strCatalogueAlbumMode
                Case "iTunes Music Library"
                    ' Nothing is saved unless the trimmed path names an existing file. Both the
                    ' settings store and clsReferenceData hold the new values before frmProgress
                    ' opens.
                    If System.IO.File.Exists(Trim(txtMusicLibraryLocation.Text)) = True Then
                        Call MaintainReferenceData("ITunes", "ItunesMusicLibraryXML", "Location", Trim(txtMusicLibraryLocation.Text))
                        Call MaintainReferenceData("ITunes", "ItunesMusicLibraryXML", "AppendOnly", CStr(chkAppendOnly.Checked))

                        clsReferenceData.ItunesMusicLibraryXMlLocation = Trim(txtMusicLibraryLocation.Text)
                        clsReferenceData.ItunesMusicLibraryXMlAppendOnly = chkAppendOnly.Checked

                        ' The mode string is set just for the OpenForm call and cleared as soon as
                        ' it returns.
                        strProgressMode = "LoadiTunesLibrary"
                        Call OpenForm(frmProgress)
                        strProgressMode = ""
                    Else
                        DisplayMessagebox("File Error", "The specified file does not exist." & vbCrLf & "Please select a file that exists", MsgBoxStyle.OkOnly)
                        Exit Sub
                    End If

                Case "MP3 / WMA"
                    If System.IO.Directory.Exists(Trim(txtMusicLibraryLocation.Text)) = True Then
                        ' The MP3 folder path is saved under an empty setting name, with the
                        ' append-only flag beside it under AppendOnly.
                        Call MaintainReferenceData("MP3", "MusicFolder", "", Trim(txtMusicLibraryLocation.Text))
                        Call MaintainReferenceData("MP3", "MusicFolder", "AppendOnly", CStr(chkAppendOnly.Checked))

                        clsReferenceData.MP3MusicFolder = Trim(txtMusicLibraryLocation.Text)
                        clsReferenceData.MP3MusicFolderAppendOnly = chkAppendOnly.Checked

                        strProgressMode = "LoadMP3Folder"
                        Call OpenForm(frmProgress)
                        strProgressMode = ""
                    Else
                        DisplayMessagebox("Folder Error", "The specified folder does not exist." & vbCrLf & "Please select a folder that exists", MsgBoxStyle.OkOnly)
                        Exit Sub
                    End If

            End Select

            ' A failed path check leaves the sub after its message, so the dialog stays open for
            ' the entry to be corrected.
            Me.Close()
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' A wait cursor shows while the form closes, and the default cursor is restored after.
            Me.Cursor = Cursors.WaitCursor
            Me.Close()
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub
#End Region

End Class
