' Stand-in for QuataBexUpdater.exe, the program's updater (not in the repository): copies the update's files from the
' folder in the first argument into the program folder in the second (modUpdate.StartUpdate writes spaces as "%20").
Module QuataBexUpdater
    Sub Main(args As String())
        Dim strSource As String = args(0).Replace("%20", " ")
        Dim strTarget As String = args(1).Replace("%20", " ")
        For Each strFile As String In Directory.GetFiles(strSource, "*", SearchOption.AllDirectories)
            Dim strCopy As String = Path.Combine(strTarget, strFile.Substring(strSource.TrimEnd(Path.DirectorySeparatorChar).Length + 1))
            Directory.CreateDirectory(Path.GetDirectoryName(strCopy))
            File.Copy(strFile, strCopy, True)
        Next
    End Sub
End Module
