' The network and licence jobs against the stand-in servers on this machine (stubs/servers.sh, started by
' .ci/run): the e-mail in the mail store, lyrics from the lyrics folder, the update file, a web link, the product key.
Imports System.IO.Compression
Imports Microsoft.Win32

Public Class NetworkTests

    ''' <summary>
    ''' The tests write files here named after the artist and the title, joined by " - ". GetLyrics
    ''' is expected to return their text.
    ''' </summary>
    Private Shared ReadOnly LyricsFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Lyrics")

    ''' <summary>
    ''' Polls up to 100 times, 100 ms apart, for about ten seconds. A folder gives its first file
    ''' containing the text, and a plain path gives that file. Returns an empty string on timeout,
    ''' so the asserts fail on the content.
    ''' </summary>
    Private Shared Function WaitForFile(path As String, contains As String) As String
        For i As Integer = 1 To 100
            Dim strFound As String = If(Directory.Exists(path), Directory.GetFiles(path).FirstOrDefault(Function(f) File.ReadAllText(f).Contains(contains)), If(File.Exists(path), path, Nothing))
            If strFound IsNot Nothing Then Return File.ReadAllText(strFound)
            Threading.Thread.Sleep(100)
        Next
        Return ""
    End Function

    <Fact>
    Public Sub BugReportArrivesInTheMailStore()
        ' A GUID makes the text unique, so this message is found among earlier ones in the store.
        Dim strText As String = "Grid crashed " & Guid.NewGuid.ToString("N")
        Assert.True(modNetwork.SendEmail("USER REPORTED ERROR", strText, "support@app-mail.example", "support@app-mail.example", "", False))
        Dim strMessage As String = WaitForFile("/var/mail/quatabex/new", strText)
        Assert.Contains("Subject: USER REPORTED ERROR", strMessage)
        Assert.Contains("To: support@app-mail.example", strMessage)
    End Sub

    <Fact>
    Public Sub AnEmptyAddressAfterASemicolonFailsAfterTheRetries()
        ' The trailing semicolon leaves an empty recipient. The send is expected to return False
        ' once its retries run out.
        Assert.False(modNetwork.SendEmail("USER REPORTED ERROR", "text", "support@app-mail.example", "support@app-mail.example;", "", False))
    End Sub

    <Fact>
    Public Sub LyricsComeFromTheSongsPage()
        Directory.CreateDirectory(LyricsFolder)
        ' The file uses LF endings and a blank line; the lyrics are expected to come back with
        ' CRLF, the blank line kept and the final newline dropped.
        File.WriteAllText(Path.Combine(LyricsFolder, "Nina Lane - Paper Boats.txt"), "Paper boats on the river" & vbLf & "Carry what we said" & vbLf & "All the way to morning" & vbLf & vbLf & "Paper boats, paper boats" & vbLf)
        Assert.True(modNetwork.GetLyrics("Nina Lane", "Paper Boats"))
        Assert.Equal("Paper boats on the river" & vbCrLf & "Carry what we said" & vbCrLf & "All the way to morning" & vbCrLf & vbCrLf & "Paper boats, paper boats", clsSelectedSong.Lyrics)
        ' The source is expected to be the local page address the lyrics were read from.
        Assert.StartsWith("http://localhost:", clsSelectedSong.LyricSource)
    End Sub

    <Fact>
    Public Sub LyricsThatStartWithTheSongsTitleAreFoundBelowThePageTitle()
        Directory.CreateDirectory(LyricsFolder)
        File.WriteAllText(Path.Combine(LyricsFolder, "Nina Lane - Salt Water.txt"), "Salt Water" & vbLf & "Runs down to the bay" & vbLf)
        Assert.True(modNetwork.GetLyrics("Nina Lane", "Salt Water"))
        ' A first line that repeats the title is kept as part of the lyrics.
        Assert.Equal("Salt Water" & vbCrLf & "Runs down to the bay", clsSelectedSong.Lyrics)
    End Sub

    <Fact>
    Public Sub AnInstrumentalIsStoredAsInstrumental()
        Directory.CreateDirectory(LyricsFolder)
        File.WriteAllText(Path.Combine(LyricsFolder, "Nina Lane - Low Tide.txt"), "Instrumental")
        ' The flag is cleared first so the assert shows GetLyrics set it.
        clsSelectedSong.Instrumental = False
        Assert.True(modNetwork.GetLyrics("Nina Lane", "Low Tide"))
        Assert.Equal("<Instrumental>", clsSelectedSong.Lyrics)
        Assert.True(clsSelectedSong.Instrumental)
    End Sub

    <Fact>
    Public Sub ASongTheFolderLacksIsNotFound()
        Directory.CreateDirectory(LyricsFolder)
        ' Lyrics are emptied first, so the final assert shows a failed lookup writes nothing.
        clsSelectedSong.Lyrics = ""
        Assert.False(modNetwork.GetLyrics("Nina Lane", "No Such Song"))
        Assert.False(modNetwork.blnLyricsExist)
        Assert.Equal("", clsSelectedSong.Lyrics)
    End Sub

    <Fact>
    Public Sub TheUpdateFileIsDownloaded()
        Dim strDir As String = Path.Combine(Path.GetTempPath(), "QuataBexNetwork" & Guid.NewGuid.ToString("N"))
        Dim frm As New frmProgress
        ' Reading Handle creates the progress form's window before the download runs.
        Dim handle As IntPtr = frm.Handle
        ' On a worker thread, as frmProgress runs it: a test thread that made forms holds a forms context Mono's request waits on.
        Assert.True(Threading.Tasks.Task.Run(Function() modNetwork.downloadFile("http://updates.example/ProgramData/Updates/QuataBexUpdate.bin", strDir, "QuataBexUpdate.zip", "Downloading Update...", frm)).Result)
        Using zip As ZipArchive = ZipFile.OpenRead(Path.Combine(strDir, "QuataBexUpdate.zip"))
            ' The download is saved under the given .zip name, which must open as an archive
            ' containing the update notes.
            Assert.Contains(zip.Entries, Function(e) e.Name = "UpdateNotes.txt")
        End Using
    End Sub

    <Fact>
    Public Sub TheDonatePageGoesToTheUrlHandler()
        Dim strOut As String = Path.Combine(Path.GetTempPath(), "QuataBexNetwork" & Guid.NewGuid.ToString("N"))
        ' The script writes its first argument into the output file. BROWSER hands it the URL in
        ' place of %s.
        File.WriteAllText(strOut & ".sh", "echo ""$1"" > " & strOut)
        Environment.SetEnvironmentVariable("BROWSER", "sh " & strOut & ".sh %s")
        modDonate.LaunchDonatePageInBrowser()
        ' Trim removes the newline that echo adds.
        Assert.Equal("http://www.donate-site.example/donate/default.htm", WaitForFile(strOut, "").Trim())
    End Sub

    <Fact>
    Public Sub AWrongProductKeyIsNotSaved()
        ' A key of the right shape but the wrong value fails the check. The registry key checked
        ' next is expected not to exist.
        Assert.False(modLicence.checkLicence("QBX01-ABCDE-ABCDE-ABCDE-ABCDE", True))
        Assert.Null(Registry.LocalMachine.OpenSubKey("SOFTWARE\JBMC"))
    End Sub

End Class
