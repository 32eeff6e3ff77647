Imports System.IO

Module modFileAccess

    'This Module contains all routines required for file access
    'If further File functions are required they should be placed
    'into this module.

    Public Sub CreateRtfFile(ByVal strDirectory As String, _
                            ByVal strFileName As String, _
                            ByVal strFileContents As String)
        'Will Create a simple RTF File and Populate it with default text
        'Entering file contents will OverWrite old Data

        Try
            Call CreateDir(strDirectory)

            Dim objStreamWriter As StreamWriter
            ' Paths are joined by plain concatenation, so strDirectory must end with a path
            ' separator, as in "C:\Notes\" & "a.rtf".
            If System.IO.File.Exists(strDirectory & strFileName) Then
                GoTo Run
            Else
                Dim fs As FileStream = File.Create(strDirectory & strFileName)
                fs.Close()
            End If


' Append is False, so any existing content is replaced entirely; an empty strFileContents leaves
' an empty file.
Run:        objStreamWriter = New StreamWriter(strDirectory & strFileName, False)
            objStreamWriter.Write(strFileContents)
            objStreamWriter.Close()
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub
    Public Function OpenRtfFile(ByVal strDirectory As String, _
                                ByVal strFileName As String) As String
        'Will OPEN a Simple RTF File and return data
        Dim strFileContents As String = ""
        Try
            ' A missing file returns an empty string. A failed read is passed to ErrorProcess and
            ' also returns an empty string.
            If System.IO.File.Exists(strDirectory & strFileName) Then
                Dim objStreamReader As New StreamReader(strDirectory & strFileName)
                strFileContents = objStreamReader.ReadToEnd
                objStreamReader.Close()
            Else
                strFileContents = ""
            End If
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
        Return strFileContents
    End Function

    Public Sub WriteToFile(ByVal strFileName As String, ByVal strContent As String)
        Try
            ' Append is True, so each call adds strContent and a line break to the end, creating
            ' the file if absent.
            Dim objStreamWriter As New StreamWriter(strFileName, True)
            objStreamWriter.WriteLine(strContent)
            objStreamWriter.Close()
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

End Module
