Module modLogging
    
    Public strLogFileLocation As String = ""

    ''' <summary>
    ''' Sub creating a log file
    ''' </summary>
    ''' <param name="LogSubDirectory">The directory in which the log file is to be created.</param>
    ''' <param name="LogFileNameSuffix">This is a string ending the log files name. The date/time is automatically added to the beginning of the log file name. Keep it short but descriptive.</param>
    Public Sub CreateLog(ByVal LogSubDirectory As String, ByVal LogFileNameSuffix As String)
        Dim fs As IO.FileStream

        Try

            'Don't log anything if logging is disabled
            If clsReferenceData.Import_SaveLogs = False Then
                Exit Sub
            End If

            strLogFileLocation = strDefaultDir & "\Logs\" & _
                                 LogSubDirectory & _
                                 System.DateTime.Today.Year & " " & _
                                 Format(System.DateTime.Today.Month, "00") & " " & _
                                 Format(System.DateTime.Today.Day, "00") & " " & _
                                 Format(System.DateTime.Now.Hour, "00") & " " & _
                                 Format(System.DateTime.Now.Minute, "00") & " " & _
                                 Format(System.DateTime.Now.Second, "00") & " " & _
                                 Trim(LogFileNameSuffix)

            modMain.CreateDir(strDefaultDir & "\Logs\" & LogSubDirectory)

            If Not System.IO.File.Exists(strLogFileLocation) Then
                fs = System.IO.File.Create(strLogFileLocation)
                fs.Close()
            End If

            'Can now start writing to the log file

            Call WriteToLog("Started " & System.DateTime.Now)
            Call WriteToLog("")


        Catch ex As Exception
            modMain.ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sub to write information to a log file
    ''' </summary>
    ''' <param name="strLog">This is the string to write to the log file.</param>
    Public Sub WriteToLog(ByVal strLog As String)
        ' Open the log file for appending - if it doesn't exist, create it. This may be
        ' a little slow, but it guarentees we get the information in the log at the time
        ' an exception was thrown. The number of file access is insignificant, and we are more
        ' interested in debugging than performance right now...
        Dim mySW As System.IO.StreamWriter

        Try

            'Don't log anything if logging is disabled
            If clsReferenceData.Import_SaveLogs = False Then
                Exit Sub
            End If

            mySW = New System.IO.StreamWriter(strLogFileLocation, True)
            mySW.WriteLine(strLog)
            mySW.Close()

        Catch ex As Exception
            modMain.ErrorProcess(ex)
        End Try
    End Sub

    Public Function isLoggingEnabled() As Boolean
        Return clsReferenceData.Import_SaveLogs
    End Function
End Module
