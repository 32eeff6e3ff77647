Imports System.IO
Imports System.Net

''' <summary>
''' Checks a version manifest and, when it lists a build newer than the running one, installs files
''' from a downloaded or user-chosen zip package. The manifest is parsed in CheckForUpdatesXML or
''' PerformFileUpdate, and the parse fills the module-level arrUpdateFiles list.
''' DeleteUnwantedUpdateFiles then reads that list, so parsing must happen before pruning the
''' extracted files. CheckForUpdatesXML and UpdateFromFile only set strProgressMode and open
''' frmProgress; the routines that do the work take that progress form, matching the UpdateHandler
''' delegate. StartUpdate hands the pruned folder to an external updater executable and ends the
''' application, and the shared blnUpdateSuccesful flag stops repeat checks for the rest of the
''' session.
''' </summary>
Module modUpdate

#Region "Constants - Variables"

    '''<summary>
    ''' An arraylist of files to update on the next update
    ''' </summary>
    Private arrUpdateFiles As ArrayList = New ArrayList

    '''<summary>
    ''' A Delegate that is used to do an update 
    ''' </summary>
    ''' <param name="frmProgressActual">A Progress form</param>
    Public Delegate Function UpdateHandler(ByVal frmProgressActual As frmProgress)

#End Region

#Region "AutoUpdate"

    '''<summary>
    ''' Check if then update depending on the users autoUpdate setting
    ''' </summary>
    Public Sub AutoUpdate()
        ' The schedule flags are tested one after another, so blnCheckForUpdate becomes True if
        ' any enabled schedule has elapsed since AutoUpdateLastCheck.
        Try
            Dim blnCheckForUpdate As Boolean = False

            ' With the Never setting, the method returns before any check and leaves the stored
            ' last-check date unchanged.
            If clsReferenceData.AutoUpdateSettingNever = True Then
                Exit Sub
            ElseIf clsReferenceData.AutoUpdateSettingDaily = True Then
                ' Only the date parts are compared, so a check made at any time earlier today
                ' blocks another one, while a check made yesterday allows it.
                If clsReferenceData.AutoUpdateLastCheck.Date < Date.Today Then blnCheckForUpdate = True
            End If

            ' The weekly test counts whole days between the two dates, e.g. a last check on day 1
            ' and today on day 8 gives 7 days, which triggers a check.
            If clsReferenceData.AutoUpdateSettingWeekly = True Then
                Dim LastCheck As DateTime = clsReferenceData.AutoUpdateLastCheck.Date
                Dim DaySpan As TimeSpan = Date.Today.Subtract(LastCheck.Date)
                If DaySpan.Days >= 7.0 Then blnCheckForUpdate = True
            End If

            ' The monthly test uses a fixed span of 28 days rather than calendar months, e.g. 27
            ' days since the last check does not trigger a check but 28 does.
            If clsReferenceData.AutoUpdateSettingMonthly = True Then
                Dim LastCheck As DateTime = Date.Today
                Dim DaySpan As TimeSpan = LastCheck.Date.Subtract(clsReferenceData.AutoUpdateLastCheck.Date)
                If DaySpan.Days >= 28.0 Then blnCheckForUpdate = True
            End If

            If blnCheckForUpdate = True Then
                frmSplash.UpdateProgressLabel("Checking for updates...")
                CheckForUpdatesXML(False, True)
                ' The last-check date is recorded after CheckForUpdatesXML returns, whatever its
                ' outcome, including when the user declined the update.
                clsReferenceData.AutoUpdateLastCheck = Date.Today
                ' The date is stored as day/month/year without zero padding, e.g. day 5 of month 3
                ' is written as "5/3/" followed by the year.
                MaintainReferenceData("Update", "AutoUpdate", "LastCheck", clsReferenceData.AutoUpdateLastCheck.Date.Day & "/" & clsReferenceData.AutoUpdateLastCheck.Date.Month & "/" & clsReferenceData.AutoUpdateLastCheck.Date.Year)
            End If
        Catch lException As Exception
            ' Any failure here shows the generic update error, and the last-check date may then
            ' not have been saved.
            UpdateError()
        End Try
    End Sub

#End Region

#Region "Check for Update"

    '''<summary>
    ''' Checks the update XML for new updates 
    ''' </summary>
    ''' <returns>Whether the update process should continue</returns>
    ''' <param name="displayMessage">Display "no new update" message</param>
    ''' <param name="askIfUpdate">Ask to update</param>
    Public Function CheckForUpdatesXML(ByVal displayMessage As Boolean, ByVal askIfUpdate As Boolean) As Boolean

        Try
            ' After an update or an "up to date" result earlier in this session, nothing is
            ' downloaded and the method returns False.
            If blnUpdateSuccesful = True Then
                DisplayMessagebox("Update " & My.Application.Info.Title, "You have the latest version.", MsgBoxStyle.OkOnly)
                Return (False)
            End If

            If IsConnectedToInternet(displayMessage) = True Then
                Try
                    Dim WC As New WebClient

                    ' The update folder must exist before DownloadFile writes the manifest into
                    ' it, and any earlier Version.xml there is replaced.
                    CreateDir(strUpdateDirectory)
                    WC.DownloadFile("http://updates.example/ProgramData/Updates/Version.xml", strUpdateDirectory & "\" & "Version.xml")
                    WC.Dispose()
                Catch lException As Exception
                    ' Download failures are reported here and return False, so they never reach
                    ' the outer "unable to connect" handler.
                    DisplayMessagebox("Update " & My.Application.Info.Title, "Update failed. Please try again later.", MsgBoxStyle.OkOnly)
                    Return (False)
                End Try

                Dim lblnThisVersion As Boolean = False
                Using lxmlReader As Xml.XmlTextReader = New Xml.XmlTextReader(strUpdateDirectory & "\Version.xml")
                Dim lblnFoundNewerVersion As Boolean = False
                ' The list is recreated on every parse so that file names from an earlier check do
                ' not carry over.
                arrUpdateFiles = New ArrayList

                ' Only the attributes of elements are examined; element names are ignored.
                ' Attributes are visited in document order, and each "version" attribute decides
                ' whether the "file" attributes that follow it are collected.
                While lxmlReader.Read
                    Select Case lxmlReader.NodeType
                        Case Xml.XmlNodeType.Element

                            If lxmlReader.HasAttributes Then
                                While lxmlReader.MoveToNextAttribute
                                    If lxmlReader.Name = "version" Then
                                        ' The version is split on dots, and the comparisons below
                                        ' read parts 0 to 3. A value with fewer than four parts
                                        ' throws, and the outer handler then reports that it
                                        ' cannot connect.
                                        Dim strVersionNumbers() As String = lxmlReader.Value.Split(".")
                                        ' A major part above 2 ends the check with a message. The
                                        ' string part is converted implicitly for this comparison.
                                        If strVersionNumbers(0) > 2 Then
                                            DisplayMessagebox("Update " & My.Application.Info.Title, "TORVIRIA Music Catalogue Version 3 is avaliable." & vbNewLine & "Please download version 3 from www.updates.example", MsgBoxStyle.OkOnly)
                                            lxmlReader.Close()
                                            Return (False)
                                        End If

                                        ' Only the first "version" attribute decides whether to go
                                        ' on. If it is not newer than the running build, the
                                        ' method treats the program as up to date and returns, so
                                        ' the newest version must come first in the manifest.
                                        If lblnFoundNewerVersion = False Then
                                            If My.Application.Info.Version.Major < CDbl(strVersionNumbers(0)) _
                                                Or My.Application.Info.Version.Major = CDbl(strVersionNumbers(0)) And My.Application.Info.Version.Minor < CDbl(strVersionNumbers(1)) _
                                                Or My.Application.Info.Version.Major = CDbl(strVersionNumbers(0)) And My.Application.Info.Version.Minor = CDbl(strVersionNumbers(1)) And My.Application.Info.Version.Build < CDbl(strVersionNumbers(2)) _
                                                Or My.Application.Info.Version.Major = CDbl(strVersionNumbers(0)) And My.Application.Info.Version.Minor = CDbl(strVersionNumbers(1)) And My.Application.Info.Version.Build = CDbl(strVersionNumbers(2)) And My.Application.Info.Version.Revision < CDbl(strVersionNumbers(3)) Then
                                                lblnFoundNewerVersion = True
                                                ' The answer defaults to vbYes, so with askIfUpdate
                                                ' False the update goes ahead without a prompt.
                                                Dim lintUpdate As String = vbYes
                                                If askIfUpdate = True Then lintUpdate = DisplayMessagebox("Update " & My.Application.Info.Title, "A new update was found." & vbNewLine & "Update " & My.Application.Info.Title & "?", MsgBoxStyle.YesNo)

                                                ' If the user declines, the reader is closed and the
                                                ' method returns before any file is collected or the
                                                ' progress form is opened.
                                                If lintUpdate <> vbYes Then
                                                    lxmlReader.Close()
                                                    Return (False)
                                                End If
                                            Else
                                                If displayMessage = True Then DisplayMessagebox("Update " & My.Application.Info.Title, "You have the latest version.", MsgBoxStyle.OkOnly)

                                                ' An "up to date" result also sets
                                                ' blnUpdateSuccesful, so later checks in this
                                                ' session show the message without downloading.
                                                blnUpdateSuccesful = True
                                                lxmlReader.Close()
                                                Return (False)
                                            End If

                                        End If

                                        ' This test runs for every "version" attribute, including
                                        ' the first. A version not newer than the running build
                                        ' switches collection off until a newer version appears
                                        ' again.
                                        If My.Application.Info.Version.Major < CDbl(strVersionNumbers(0)) _
                                            Or My.Application.Info.Version.Major = CDbl(strVersionNumbers(0)) And My.Application.Info.Version.Minor < CDbl(strVersionNumbers(1)) _
                                            Or My.Application.Info.Version.Major = CDbl(strVersionNumbers(0)) And My.Application.Info.Version.Minor = CDbl(strVersionNumbers(1)) And My.Application.Info.Version.Build < CDbl(strVersionNumbers(2)) _
                                            Or My.Application.Info.Version.Major = CDbl(strVersionNumbers(0)) And My.Application.Info.Version.Minor = CDbl(strVersionNumbers(1)) And My.Application.Info.Version.Build = CDbl(strVersionNumbers(2)) And My.Application.Info.Version.Revision < CDbl(strVersionNumbers(3)) Then
                                            lblnThisVersion = True
                                        Else
                                            lblnThisVersion = False
                                        End If

                                    End If

                                    ' File names from newer versions are added once each. Contains
                                    ' uses case-sensitive string equality, but pruning later
                                    ' compares names ignoring case.
                                    If lxmlReader.Name = "file" And lblnThisVersion = True Then
                                        If arrUpdateFiles.Contains(New String(CType(lxmlReader.Value, Char()))) Then
                                            Dim lstrDummy As String = ""
                                        Else
                                            arrUpdateFiles.Add(lxmlReader.Value)
                                        End If
                                    End If
                                End While
                            End If
                    End Select
                End While

                lxmlReader.Close()
                End Using
                ' This point is reached whenever the manifest was read without an early return,
                ' including a manifest with no "version" attribute, in which case the file list is
                ' empty.
                strProgressMode = "Update"
                OpenForm(frmProgress)
            End If

        Catch lexcError As Exception
            ' Any other exception, such as a malformed manifest, is reported as being unable to
            ' connect to the update server.
            UpdateUnableToConnectError()
        End Try

    End Function

#End Region

#Region "Download and install update"

    '''<summary>
    ''' Downloads the update from the internet, 
    ''' then perform unzip files 
    ''' start update aplication
    ''' </summary>
    ''' <param name="frmProgressActual">Progress form</param>
    Public Function DownloadUpdate(ByVal frmProgressActual As frmProgress)
        Try
            ' The server file is saved with a .zip extension so that the Shell can open it as a
            ' zip folder below.
            Dim lblnDownloadSuccesful As Boolean = downloadFile("http://updates.example/ProgramData/Updates/QuataBexUpdate.bin", strUpdateDirectory, "QuataBexUpdate.zip", "Downloading Update...", frmProgressActual)

            If lblnDownloadSuccesful = True Then
                frmProgressActual.moveToNextWorkListItem(0)
                CreateDir(strUpdateDirectory & "\" & "ExtractedFiles")
                ' The Shell object is created through Activator, and the NameSpace calls on it are
                ' late-bound through Object.
                Dim Type1 As Type = GetType(Shell32.Shell)
                Dim FilesDirectory As Object = Activator.CreateInstance(Type1)
                Dim ShellZipFile As Shell32.Folder = FilesDirectory.NameSpace(strUpdateDirectory & "\QuataBexUpdate.zip")
                Dim ShellTargetDirectory As Shell32.Folder = FilesDirectory.NameSpace(strUpdateDirectory & "\ExtractedFiles")
                Dim FileCollection As Shell32.FolderItems = ShellZipFile.Items()
                ' Every item at the top level of the zip is copied into ExtractedFiles.
                ShellTargetDirectory.CopyHere(FileCollection, 20)

                ' Pruning relies on arrUpdateFiles, which CheckForUpdatesXML filled earlier in the
                ' same session.
                Call DeleteUnwantedUpdateFiles(strUpdateDirectory & "\ExtractedFiles")
                ' On success, StartUpdate ends the application. If starting the updater fails, the
                ' exception is rethrown and reaches the handler here.
                Call StartUpdate(strUpdateDirectory & "\ExtractedFiles", strDefaultDir)
                frmProgressActual.moveToNextWorkListItem(0)
                DisplayMessagebox("Update " & My.Application.Info.Title, "Update has completed succesfully." & vbNewLine & "Changes will take effect next time you start " & My.Application.Info.Title & ".", MsgBoxStyle.OkOnly)
                blnUpdateSuccesful = True
            End If
        Catch lException As Exception
            UpdateError()
        End Try
        ' Nothing is returned because the UpdateHandler delegate declares no return type.
        Return Nothing
    End Function

#End Region

#Region "Delete Unwanted Update Files"

    '''<summary>
    ''' Removes any files that will not be required for updating on the local machine
    ''' </summary>
    ''' <param name="SourceDirectory">The source directory to look in</param>
    Private Sub DeleteUnwantedUpdateFiles(ByVal SourceDirectory As String)

        Try
            ' A file is kept only if its name matches an entry in arrUpdateFiles, ignoring case.
            ' For example, "...\ExtractedFiles\Data\App.EXE" gives "App.EXE", which matches
            ' "app.exe". An empty list deletes every file.
            For Each FilePath As String In Directory.GetFiles(SourceDirectory)
                Dim lstrResult As String = ""
                Dim lblnFound As Boolean = False

                For Each Value As String In arrUpdateFiles
                    lstrResult = Value
                    ' Splitting on both slash kinds means the last element is the bare file name
                    ' whichever separator the path uses.
                    Dim FileNameSplit() As String = FilePath.Split("\"c, "/"c)

                    If FileNameSplit(UBound(FileNameSplit)).ToUpper = lstrResult.ToUpper Then
                        lblnFound = True
                        Exit For
                    End If
                Next

                If lblnFound = False Then
                    File.Delete(FilePath)
                End If
            Next

            ' Subfolders are pruned first and then removed if no files remain. A non-recursive
            ' Directory.Delete throws if a subfolder still holds folders, and the handler below
            ' then stops the pass.
            For Each DirectoryName As String In Directory.GetDirectories(SourceDirectory)
                Call DeleteUnwantedUpdateFiles(DirectoryName)

                If Directory.GetFiles(DirectoryName).Length = 0 Then
                    Directory.Delete(DirectoryName)
                End If
            Next
        Catch lException As Exception
            ErrorProcess(lException)
        End Try

    End Sub

#End Region

#Region "Start Update"

    '''<summary>
    ''' Start the update application
    ''' </summary>
    ''' <param name="SourceDirectory">The source directory to look in</param>
    ''' <param name="TargetDirectory">The target directory to copy to</param>
    Private Sub StartUpdate(ByVal SourceDirectory As String, ByVal TargetDirectory As String)

        Try
            Dim lproStartApplication As New ProcessStartInfo
            ' The updater is looked up in strDefaultDir, not in the TargetDirectory argument.
            lproStartApplication.FileName = Path.Combine(strDefaultDir, "QuataBexUpdater.exe")
            ' Spaces become "%20" and backslashes become forward slashes so that each path is a
            ' single argument without spaces. For example, "C:\My Files\U" becomes
            ' "C:/My%20Files/U".
            lproStartApplication.Arguments = SourceDirectory.Replace(" ", "%20").Replace("\", "/") & " " & TargetDirectory.Replace(" ", "%20").Replace("\", "/")
            ' The updater is started without waiting for it to finish.
            Process.Start(lproStartApplication)

            ' Errors while closing the database are ignored so that the following End always runs.
            ' End ends the application, so nothing after a call to StartUpdate runs in the caller.
            Try
                CloseAllRecordSet()
                CloseDatabase()
            Catch lException As Exception
            End Try
            End
        Catch lException As Exception
            ' The exception is rethrown so that the caller's handler reports the failed update.
            Throw
        End Try

    End Sub

#End Region

#Region "Remove Old Update Files"

    '''<summary>
    ''' Remove old files that are not required
    ''' </summary>
    Public Sub RemoveOldUpdateFiles()

        Try
            ' Each line of UpdateDetails.txt is treated as the path of a file to delete.
            If File.Exists(strUpdateDirectory & "\" & "UpdateDetails.txt") = True Then
                Using lstrrTextFileReader As New System.IO.StreamReader(strUpdateDirectory & "\" & "UpdateDetails.txt")

                While lstrrTextFileReader.EndOfStream = False
                    Dim lstrLine As String = lstrrTextFileReader.ReadLine
                    ' Paths that no longer exist, and blank lines, are skipped.
                    If File.Exists(lstrLine) = True Then Call File.Delete(lstrLine)
                End While

                lstrrTextFileReader.Close()
                End Using
            End If

            If Directory.Exists(strUpdateDirectory) = True Then
                Try
                    ' The whole update folder is removed recursively. Failures are ignored so that
                    ' files still locked do not raise an error.
                    Call Directory.Delete(strUpdateDirectory, True)
                Catch
                End Try
            End If
        Catch lException As Exception
            ErrorProcess(lException)
        End Try

    End Sub

#End Region

#Region "Delete Update Files"

    '''<summary>
    ''' Removes all update files
    ''' </summary>
    ''' <param name="SourceDirectory">The directory to empty</param>
    Private Sub DeleteUpdateFiles(ByVal SourceDirectory As String)

        ' Deletion is depth-first, and this method has no handler of its own, so any exception
        ' goes to the caller. The folder passed in is emptied but not itself removed.
        For Each FilePath As String In Directory.GetFiles(SourceDirectory)
            File.Delete(FilePath)
        Next

        For Each DirectoryName As String In Directory.GetDirectories(SourceDirectory)
            Call DeleteUpdateFiles(DirectoryName)
            ' After the recursive call the subfolder is empty, so a non-recursive delete works.
            Directory.Delete(DirectoryName)
        Next

    End Sub

#End Region

#Region "Update From file"

    '''<summary>
    ''' Prompt user for the file to update from
    ''' </summary>
    Public Sub UpdateFromFile()
        Try
            If blnUpdateSuccesful = True Then
                DisplayMessagebox("Update " & My.Application.Info.Title, "You have the latest version.", MsgBoxStyle.OkOnly)
            Else
                Dim lofdOpenFile As OpenFileDialog = New OpenFileDialog

                lofdOpenFile.Filter = "TORVIRIA Music Catalogue Update | *.zip"
                lofdOpenFile.FileName = "QuataBexUpdate.zip"
                lofdOpenFile.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)

                If lofdOpenFile.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' The chosen path is kept in a shared field that PerformFileUpdate reads and
                    ' then clears.
                    strUpdateFileFromDirectoy = lofdOpenFile.FileName
                    strProgressMode = "Update From File"
                    OpenForm(frmProgress)
                End If
            End If

        Catch lException As Exception
            UpdateError()
        End Try
    End Sub

#End Region

#Region "Perform Install From File"

    '''<summary>
    ''' Perform an update by copying the update from a specified file
    ''' </summary>
    ''' <param name="frmProgressActual">Progress form</param>
    Public Function PerformFileUpdate(ByVal frmProgressActual As frmProgress)
        Try
            CreateDir(strUpdateDirectory & "\" & "ExtractedFiles")

            Dim Type1 As Type = GetType(Shell32.Shell)
            Dim FilesDirectory As Object = Activator.CreateInstance(Type1)
            ' The user's zip is the outer package; it must contain QuataBexUpdate.bin and
            ' Version.xml.
            Dim ShellZipFile As Shell32.Folder = FilesDirectory.NameSpace(strUpdateFileFromDirectoy.ToString)
            Dim ShellTargetDirectory As Shell32.Folder = FilesDirectory.NameSpace(strUpdateDirectory & "\" & "ExtractedFiles")
            Dim FileCollection As Shell32.FolderItems = ShellZipFile.Items()

            ShellTargetDirectory.CopyHere(FileCollection, 20)

            ' The inner .bin archive is renamed to .zip so that the Shell can open it, and its
            ' contents are then extracted into the same folder.
            File.Move(strUpdateDirectory & "\ExtractedFiles\QuataBexUpdate.bin", strUpdateDirectory & "\ExtractedFiles\QuataBexUpdate.zip")

            ShellZipFile = FilesDirectory.NameSpace(strUpdateDirectory & "\ExtractedFiles\QuataBexUpdate.zip")
            ShellTargetDirectory = FilesDirectory.NameSpace(strUpdateDirectory & "\ExtractedFiles")
            FileCollection = ShellZipFile.Items()
            ShellTargetDirectory.CopyHere(FileCollection, 20)

            ' The inner archive is removed once its contents have been extracted.
            File.Delete(strUpdateDirectory & "\ExtractedFiles\QuataBexUpdate.zip")

            Dim lblnThisVersion As Boolean = False
            ' In this path the manifest comes from inside the package, not from the server, and is
            ' parsed with the same rules as CheckForUpdatesXML.
            Dim lxmlReader As Xml.XmlTextReader = New Xml.XmlTextReader(strUpdateDirectory & "\ExtractedFiles\Version.xml")
            Dim lblnFoundNewerVersion As Boolean = False
            arrUpdateFiles = New ArrayList

            While lxmlReader.Read
                Select Case lxmlReader.NodeType
                    Case Xml.XmlNodeType.Element

                        If lxmlReader.HasAttributes Then
                            While lxmlReader.MoveToNextAttribute
                                If lxmlReader.Name = "version" Then
                                    Dim strVersionNumbers() As String = lxmlReader.Value.Split(".")
                                    ' Unlike the online check, a version that is too new does not
                                    ' return here. It sets blnProgressCancelled, so the extracted
                                    ' files are discarded below instead of installed.
                                    If strVersionNumbers(0) > 2 Then
                                        DisplayMessagebox("Update " & My.Application.Info.Title, "TORVIRIA Music Catalogue Version 3 is avaliable." & vbNewLine & "Please download version 3 from www.updates.example", MsgBoxStyle.OkOnly)
                                        lxmlReader.Close()
                                        blnProgressCancelled = True
                                    Else
                                        ' If the first version is not newer than the running
                                        ' build, the update is cancelled, and the same message is
                                        ' shown for each later version that is also not newer.
                                        If lblnFoundNewerVersion = False Then
                                            If My.Application.Info.Version.Major < CDbl(strVersionNumbers(0)) _
                                                Or My.Application.Info.Version.Major = CDbl(strVersionNumbers(0)) And My.Application.Info.Version.Minor < CDbl(strVersionNumbers(1)) _
                                                Or My.Application.Info.Version.Major = CDbl(strVersionNumbers(0)) And My.Application.Info.Version.Minor = CDbl(strVersionNumbers(1)) And My.Application.Info.Version.Build < CDbl(strVersionNumbers(2)) _
                                                Or My.Application.Info.Version.Major = CDbl(strVersionNumbers(0)) And My.Application.Info.Version.Minor = CDbl(strVersionNumbers(1)) And My.Application.Info.Version.Build = CDbl(strVersionNumbers(2)) And My.Application.Info.Version.Revision < CDbl(strVersionNumbers(3)) Then
                                                lblnFoundNewerVersion = True
                                            Else
                                                DisplayMessagebox("Update " & My.Application.Info.Title, "You have the latest version.", MsgBoxStyle.OkOnly)
                                                blnProgressCancelled = True
                                            End If

                                        End If

                                        ' This test decides, for each version, whether the "file"
                                        ' attributes that follow it are collected.
                                        If My.Application.Info.Version.Major < CDbl(strVersionNumbers(0)) _
                                            Or My.Application.Info.Version.Major = CDbl(strVersionNumbers(0)) And My.Application.Info.Version.Minor < CDbl(strVersionNumbers(1)) _
                                            Or My.Application.Info.Version.Major = CDbl(strVersionNumbers(0)) And My.Application.Info.Version.Minor = CDbl(strVersionNumbers(1)) And My.Application.Info.Version.Build < CDbl(strVersionNumbers(2)) _
                                            Or My.Application.Info.Version.Major = CDbl(strVersionNumbers(0)) And My.Application.Info.Version.Minor = CDbl(strVersionNumbers(1)) And My.Application.Info.Version.Build = CDbl(strVersionNumbers(2)) And My.Application.Info.Version.Revision < CDbl(strVersionNumbers(3)) Then
                                            lblnThisVersion = True
                                        Else
                                            lblnThisVersion = False
                                        End If
                                    End If

                                End If

                                If lxmlReader.Name = "file" And lblnThisVersion = True Then
                                    If arrUpdateFiles.Contains(New String(CType(lxmlReader.Value, Char()))) Then
                                        Dim lstrDummy As String = ""
                                    Else
                                        arrUpdateFiles.Add(lxmlReader.Value)
                                    End If
                                End If
                            End While
                        End If
                End Select
            End While

            lxmlReader.Close()
            frmProgressActual.moveToNextWorkListItem(0)

            ' When cancelled, everything under the update folder is deleted and nothing is
            ' installed.
            If blnProgressCancelled = True Then
                DeleteUpdateFiles(strUpdateDirectory)
            Else
                ' Pruning and starting the updater run only after a newer version was found and
                ' not cancelled. StartUpdate ends the application on success.
                Call DeleteUnwantedUpdateFiles(strUpdateDirectory & "\ExtractedFiles")
                Call StartUpdate(strUpdateDirectory & "\ExtractedFiles", strDefaultDir)
                frmProgressActual.moveToNextWorkListItem(0)
                DisplayMessagebox("Update " & My.Application.Info.Title, "Update has completed succesfully." & vbNewLine & "Changes will take effect next time you start " & My.Application.Info.Title & ".", MsgBoxStyle.OkOnly)
                blnUpdateSuccesful = True
            End If

            ' The chosen path is cleared on both the success and failure paths so that a later run
            ' does not reuse it.
            strUpdateFileFromDirectoy = ""
        Catch lException As Exception
            strUpdateFileFromDirectoy = ""
            UpdateError()
        End Try
        Return Nothing
    End Function

#End Region

#Region "Update Unable to connect"

    '''<summary>
    ''' Shows an update Unable to connect error form
    ''' </summary>
    Private Sub UpdateUnableToConnectError()
        Try
            ' CheckForUpdatesXML uses this message for every unexpected exception, not only
            ' network failures.
            DisplayMessagebox("Update Error", "Unable to connect to the update server." & vbNewLine _
                              & "Please try again later.", MsgBoxStyle.OkOnly)
        Catch lException As Exception
            ErrorProcess(lException)
        End Try
    End Sub

#End Region

#Region "Update Error"

    '''<summary>
    ''' Shows an update error form
    ''' </summary>
    Private Sub UpdateError()
        Try
            ' AutoUpdate, DownloadUpdate, UpdateFromFile and PerformFileUpdate all show this
            ' message from their handlers.
            DisplayMessagebox("Update Error", "An error has occured while trying to update " & My.Application.Info.Title & "." & vbNewLine _
                            & "Update has been cancelled.", MsgBoxStyle.OkOnly)
        Catch lException As Exception
            ErrorProcess(lException)
        End Try
    End Sub

#End Region

End Module
