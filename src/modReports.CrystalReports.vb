Imports System.IO

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Imports ADODB
Imports System.Drawing.Printing
Imports System.Drawing

Module modReports
    Public Delegate Function CreateReportHandler(ByVal imgReportWhiteLarge As System.Drawing.Image, ByVal imgRatings As Dictionary(Of String, System.Drawing.Image), ByVal frmProgressActual As frmProgress) As Object
    Public Delegate Function InstallCrystalReportsHandler(ByVal frmProgressActual As frmProgress) As Object

    ''' <summary>
    ''' Downloads the runtime archive, extracts it through the Windows Shell, runs the installer,
    ''' cleans up, then reports the result; it returns Nothing so its signature matches
    ''' InstallCrystalReportsHandler.
    ''' </summary>
    Public Function InstallCrystalReports(ByVal frmProgressActual As frmProgress)
        Try
            ' Everything after this runs only if the download succeeds; otherwise the function
            ' returns without a message.
            Dim blnCrystalDownloaded As Boolean = downloadFile("https://files.example/CRRuntime_32bit_13_0_4.zip", strUpdateDirectory, "CRRuntime_32bit_13_0_4.zip", "Downloading Crystal Reports...", frmProgressActual)

            If blnCrystalDownloaded = True Then
                frmProgressActual.moveToNextWorkListItem(0)
                frmProgressActual.updateProgress("Installing Crystal Reports...")

                'Extract the downloaded file
                modMain.CreateDir(strUpdateDirectory & "\ExtractedFiles")
                ' The archive is extracted by late-binding the Shell.Application COM object, which
                ' treats the zip file as a folder whose items can be copied.
                Dim strShellType As Type = Type.GetTypeFromProgID("Shell.Application")
                Dim strShellObject As Object = Activator.CreateInstance(strShellType)
                Dim strZippedFile As Shell32.Folder = strShellObject.NameSpace(strUpdateDirectory & "\CRRuntime_32bit_13_0_4.zip")
                Dim strUnzippedDirectory As Shell32.Folder = strShellObject.NameSpace(strUpdateDirectory & "\ExtractedFiles")
                Dim copyFlags As Shell32.FolderItems = CType(strZippedFile.Items(), Shell32.FolderItems)
                strUnzippedDirectory.CopyHere(copyFlags, 20)

                ' The installer is started directly from the extracted folder, and the wait blocks
                ' until it finishes so that ExitCode can be read later.
                Dim strCRInstall As Process = Process.Start(strUpdateDirectory & "\ExtractedFiles\CRRuntime_32bit_13_0_4.msi")
                strCRInstall.WaitForExit()

                System.IO.File.Delete(strUpdateDirectory & "\CRRuntime_32bit_13_0_4.zip")
                System.IO.File.Delete(strUpdateDirectory & "\ExtractedFiles\CRRuntime_32bit_13_0_4.msi")

                ' Deleting the whole update directory also removes the ExtractedFiles folder;
                ' failures here are swallowed so cleanup never hides the install result.
                If Directory.Exists(strUpdateDirectory) Then
                    Try
                        Directory.Delete(strUpdateDirectory, True)
                    Catch ex As Exception

                    End Try
                End If

                ' Only a positive exit code is treated as failure; zero leads to a restart
                ' request.
                If strCRInstall.ExitCode > 0 Then
                    DisplayMessagebox("Crystal Reports", "Crystal Reports has not been installed" & vbNewLine & "Please try again", MsgBoxStyle.OkOnly)
                Else
                    RequestApplicationRestart("Crystal Reports installed succesfully.")
                End If
                strCRInstall.Close()
            End If


        Catch ex As Exception
            ' Any exception, including a failed extraction or installer launch, ends up as this
            ' single cancellation message.
            DisplayMessagebox("Crystal Reports", "An error has occured while installing Crystal Reports" & vbNewLine & "Installation has been cancelled, please try again.", MsgBoxStyle.OkOnly)
        End Try

        Return Nothing
    End Function

    Public Sub CrystalReportError(ByVal ex As Exception)
        CreateReportError()
    End Sub

    ''' <summary>
    ''' Clearing the viewer's report source first stops it from keeping a half-built report before
    ''' the error is shown.
    ''' </summary>
    Private Sub CreateReportError()
        frmReportViewer.crViewer.ReportSource = Nothing
        DisplayMessagebox("Unable To Create Report", "Unable to create report" & vbNewLine & "Your PC has most likely run out of memory, try creating a report with less content.", MsgBoxStyle.Critical)
    End Sub
End Module
