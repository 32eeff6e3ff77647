Namespace My
Partial Class MyApplication

    Private Sub MyApplication_Shutdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shutdown

        Try

            Call CloseAllRecordSet()

            Call CloseDatabase()

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try

    End Sub

    Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup

        Dim blnRunStartup As Boolean
        Dim blnDoStartupProcess As Boolean
        Dim varTimer As Double
        Dim varExpireTime As Double
        Dim strNewFilePathArray() As String
        Dim strNewFileName As String

        Try

            'Update members setting
            If My.Settings.CallUpgarde = True Then
                ' The flag is cleared after the upgrade, so previous-version settings are copied
                ' in only once. It is saved on exit.
                My.Settings.Upgrade()
                My.Settings.CallUpgarde = False
            End If

            'Check screen resolution
            If Screen.PrimaryScreen.Bounds.Width < 1024 Or Screen.PrimaryScreen.Bounds.Height < 768 Then
                Call DisplayMessagebox("Invalid Screen Resolution", "Screen resolution must be at least " & 1024 & "*" & 768 & vbNewLine & My.Application.Info.Title & " will now close", vbCritical)
                End
            End If

            'Check the licence
            Call checkLicence()

            'Get command line arguement if there is one
            blnDoStartupProcess = False
            ' Only the first argument is used. If that file does not exist, the default startup
            ' runs.
            If My.Application.CommandLineArgs.Count > 0 Then

                'Check file exists
                If System.IO.File.Exists(My.Application.CommandLineArgs(0)) = True Then

                    'Set commandline db directory
                    strNewFilePathArray = Split(Replace(My.Application.CommandLineArgs(0), "/", "\"), "\")
                    strNewFileName = strNewFilePathArray(UBound(strNewFilePathArray))
                    ' The file name is cut off the end of the path, so the directory keeps its
                    ' trailing backslash: "C:\Music\cds.mdb" (16 chars) minus "cds.mdb" (7) gives
                    ' "C:\Music\".
                    strDataBaseDirectory = Mid(My.Application.CommandLineArgs(0), 1, Len(My.Application.CommandLineArgs(0)) - Len(strNewFileName))
                    strDatabaseName = strNewFileName

                    'Set startup process
                    blnDoStartupProcess = True

                End If
            End If

            'Show initial splash screen
            frmSplash.Show()
            ' Refresh paints the splash now, because the loop below holds the UI thread without
            ' pumping messages.
            frmSplash.Refresh()
            blnRunStartup = True

            'Create delay time loop for splashscreen
            varTimer = DateAndTime.Timer
            varExpireTime = varTimer + 2

            ' The startup calls run once, on the first pass. Later passes only spin until the two
            ' seconds are up. If startup itself takes longer than that, the loop ends right after
            ' it.
            Do While blnRunStartup OrElse (DateAndTime.Timer < varExpireTime AndAlso DateAndTime.Timer >= varTimer)

                'Do stuff
                If blnRunStartup = True Then

                    'Initialise folder delete var
                    Call InitialDirectoryControl()

                    'Initialise global vars
                    Call modMain.Main(blnDoStartupProcess, False)

                    'Load ref data
                    Call LoadReferenceData(True)

                    'Set colour scheme
                    Call LoadColourScheme()

                    'Populate roman number array for display function
                    Call PopulateRomanNumberals()

                    'Create artist directories
                    Call CreateArtistDirectories()

                    'Load media type imagelist
                    Call LoadMediaTypesIntoImageList()

                    'Delete any left over update files
                    Call RemoveOldUpdateFiles()

                    'Initialise autoupdate
                    Call AutoUpdate()

                    'Update UI
                    frmSplash.UpdateProgressLabel("Initialising UI...")

                    'Stop startup
                    blnRunStartup = False

                End If

            Loop

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The import, export and MP3 jobs call DoEvents on frmProgress's worker thread, where .NET pumps
    ''' that thread's empty queue. Mono's DoEvents waits there for the UI thread's queue and hangs, so
    ''' only a thread with a forms context pumps.
    ''' </summary>
    Public Shadows Sub DoEvents()
        If TypeOf Threading.SynchronizationContext.Current Is WindowsFormsSynchronizationContext Then MyBase.DoEvents()
    End Sub

End Class
End Namespace
