Imports System.IO
Imports System.Threading
Imports DAO

Module modCompactJetDatabase
    Private Const MAZ_NO_ZIP_TRIES As Integer = 5
    ' Polls, half a second apart, for the first entry of the backup archive.
    Private Const MAX_ZIP_POLLS As Integer = 120
    ''' <summary>
    ''' This counter is shared by every call in the session and nothing resets it, so no more than
    ''' five retries happen in total.
    ''' </summary>
    Private intNumberZipTries As Integer = 0

    'Microsoft DAO 3.51 COM
    Sub CompactJetDatabase(ByVal Location As String, ByVal MDBName As String, Optional ByVal BackUpOriginal As Boolean = True)

        'Note - to use this routine you must add a reference to:
        ' "Microsoft DAO 3.51 COM"
        ' Microsoft DAO 3.6 Object Library

        'Compacts the database. The parameters are the locations and names of the temp and
        'actual databases

        Dim strTempFile As String
        Dim dbEngine As DAO.DBEngine

        Try
            ' Location is joined to file names with no separator added, so it must end with a
            ' backslash. If the directory is missing, nothing happens and no error is raised.
            If Directory.Exists(Location) Then

                'Make backup copy before compacting - should backup in following format 2009 09 11 <mdb name>
                'the date is backed up so that if the routine is run more than once a day the original uncompacted
                'file will not be overwritten
                If BackUpOriginal Then BackupDatabase(Location, MDBName, "")

                'Use the Windows Temp directory (if you can) to save a temporary file
                'The standard temp directory is %systemroot%TEMP
                strTempFile = My.Computer.FileSystem.SpecialDirectories.Temp & "\temp.mdb"

                'Need to delete any temp.mdb file in your temp directory before compacting

                If File.Exists(strTempFile) Then
                    File.Delete(strTempFile)
                End If

                'Compact database
                'Instantiate DBEngine Object, call its CompactDatabase method
                'and pass two strings representing the source
                'and destination databases
                'Second and third missing parameters
                'specify locale and options, if necessary. 

                'If database is password enscripted add ";pwd=password;" as third parameter
                dbEngine = New DAO.DBEngine
                ' If compacting fails, the original is untouched, because it is only deleted after
                ' the compacted temp copy exists.
                dbEngine.CompactDatabase(Location & MDBName, strTempFile)

                'Finally, move compacted database back into the original file if it has
                'been successfully created
                Kill(Location & MDBName)
                FileCopy(strTempFile, Location & MDBName)
                Kill(strTempFile)

            End If
        Catch ex As Exception
            ' Errors are reported here and not rethrown, so callers carry on and reopen the
            ' database.
            ErrorProcess(ex)
        End Try

    End Sub

    ' Parameters:
    '   - Directory name
    '   - Database name
    '   - Version of program that used this backup - in 1.2.16.8 format
    'Return Value:
    '   - Location of backup file
    Function BackupDatabase(ByVal Location As String, ByVal MDBName As String, ByVal Version As String) As String
        Dim BackupName As String
        Dim strBackupFile As String = ""
        Dim strPrevBackupDirectory As String = ""
        Try

            If Directory.Exists(Location) Then

                strPrevBackupDirectory = Location & "Backups"

                If Version = "" Then
                    strBackupFile = Location & "Backups\" & Date.Today.Year & " " & Format(Date.Today.Month, "00") & " " & Format(Date.Today.Day, "00") & " " & MDBName
                Else
                    strBackupFile = Location & "Backups\" & Date.Today.Year & " " & Format(Date.Today.Month, "00") & " " & Format(Date.Today.Day, "00") & " Version " & Version & " " & MDBName
                End If
                CreateDir(strPrevBackupDirectory)

                ' Only the major part of the OS version is compared. For example, "6.1.7601"
                ' gives 6, which takes the zip path.
                If clsReferenceData.DatabaseBackupCompress And CInt(My.Computer.Info.OSVersion.Split("."c)(0)) > 5 Then

                    strBackupFile = strBackupFile.Replace(".mdb", ".zip")

                    'The following can be obtained at http://support.microsoft.com/kb/306632
                    '=== ZipFile ===

                    'Code the 22-byte header of an empty Zip file (PK0506 followed by 18 zeros)
                    Dim encoding As New System.Text.ASCIIEncoding()
                    ' The Shell only opens the file as a folder once it holds this end-of-archive
                    ' record, so it must be written before NameSpace is called.
                    Dim strHeaderBytes As String = "PK" & ChrW(5) & ChrW(6)
                    strHeaderBytes = strHeaderBytes.PadRight(22, ControlChars.NullChar)
                    My.Computer.FileSystem.WriteAllBytes(strBackupFile, encoding.GetBytes(strHeaderBytes), False)

                    'Register Shell object
                    Dim objShell As New Shell32.Shell

                    ' CopyHere returns before the copy finishes. Option 4 hides the progress
                    ' dialog.
                    objShell.NameSpace(strBackupFile).CopyHere(Location & MDBName, 4)
                    Thread.Sleep(2000)
                    ' Blocks until the archive lists an entry (a minute at most), so the caller
                    ' does not go on while the Shell is still reading the database.
                    CheckIfFileIsZipped(objShell, strBackupFile)
                Else
                    File.Copy(Location & MDBName, strBackupFile, True)
                End If

            End If
            ' This is "" when Location does not exist, and also "" after an error.
            BackupName = strBackupFile

        Catch ex As Exception
            ErrorProcess(ex)
            BackupName = ""
        End Try

        Return BackupName

    End Function


    Private Sub CheckIfFileIsZipped(ByVal Shell As Shell32.Shell, ByVal strBackupFile As String)
        Try
            Dim intPolls As Integer = 0
            Do While Shell.NameSpace(strBackupFile).Items().Count = 0
                ' A copy that failed or was refused leaves the archive empty for good.
                intPolls = intPolls + 1
                If intPolls > MAX_ZIP_POLLS Then Throw New TimeoutException("The backup archive is still empty: " & strBackupFile)
                Thread.Sleep(500)
            Loop
        Catch ex As Exception When Not TypeOf ex Is TimeoutException
            ' An exception while the archive is still being written is retried after a short
            ' pause, within the session limit. The wait running out is not retried.
            If intNumberZipTries < MAZ_NO_ZIP_TRIES Then
                intNumberZipTries = intNumberZipTries + 1
                Thread.Sleep(200)
                CheckIfFileIsZipped(Shell, strBackupFile)
            Else
                Throw
            End If
        End Try
    End Sub

End Module
