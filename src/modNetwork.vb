' Provides the program's network tasks: checking for a network, fetching song lyrics from a lyrics
' web service, sending mail over SMTP and downloading a file with progress. GetLyricsArtistUnknown
' walks the recordset tracks and artists of the selected song and calls GetLyrics for each artist
' name until one succeeds. GetLyrics asks the service for the song, saves its page as a temporary
' MHTML file through SavePage, and cuts the lyric text out of that page. GetLyrics and SendEmail
' share a retry counter and retry themselves recursively on exceptions. Results go into shared
' module flags and the selected song object as well as return values.
Imports System
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Web
Imports System.Net.Mail
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Module modNetwork
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef lpdwFlags As Integer, ByVal dwReserved As Integer) As Boolean
    ''' <summary>
    ''' Number of recursive retries allowed after an exception in GetLyrics or SendEmail; with 2, a
    ''' call starting from a zero counter is tried at most three times.
    ''' </summary>
    Private Const MAX_NO_CON_ATTEMPTS As Int16 = 2
    ''' <summary>
    ''' Retry counter shared by GetLyrics and SendEmail; it is set back to zero only when a method
    ''' runs out of retries.
    ''' </summary>
    Dim intNoConAttempts As Int16 = 0
    ''' <summary>
    ''' Set by GetLyrics when an exception occurs and no network is available;
    ''' GetLyricsArtistUnknown then stops before trying the next track. Nothing in this module
    ''' clears it.
    ''' </summary>
    Public blnNetworkFailiure As Boolean = False
    ''' <summary>
    ''' Set True by GetLyrics once the service reports that the song exists, and False when it does
    ''' not or when retries run out.
    ''' </summary>
    Public blnLyricsExist As Boolean = False
#Region "Network Functions"
#Region "Any"
    ''' <summary>
    ''' Uses NetworkInterface.GetIsNetworkAvailable, which is True when any network interface is up;
    ''' that does not prove the internet is reachable. The message box appears only when no network
    ''' is found and the caller asked for it.
    ''' </summary>
    Public Function IsConnectedToInternet(ByVal DisplayErrorMessageBox As Boolean) As Boolean
        Dim lngFlags As Integer = 0
        Dim connected As Boolean = NetworkInformation.NetworkInterface.GetIsNetworkAvailable()
        If connected Then
            Return True
        End If
        If DisplayErrorMessageBox Then
            DisplayMessagebox("Network Error", "No internet connection was found.", MsgBoxStyle.OkOnly)
        End If
        Return False
    End Function
#End Region
#Region ""
#Region "Get Lyrics"
    ''' <summary>
    ''' Tries each artist credited on each track of the song in turn, e.g. a song on two tracks with
    ''' artists A and B on the first tries A, then B, and stops at the first artist whose lyrics
    ''' GetLyrics accepts. Returns True only when one attempt succeeded.
    ''' </summary>
    Public Function GetLyricsArtistUnknown(ByVal SongID As Integer, ByVal SaveSong As Boolean, ByVal SongVariablesPopulated As Boolean, ByVal DisplayErrorMessageBox As Boolean) As Boolean
        Dim blnLyricsDownloaded As Boolean
        Dim blnSongFound As Boolean = False
        Try
            ' When the caller has not already filled clsSelectedSong, it is loaded from SongID;
            ' otherwise SongID is not used.
            If SongVariablesPopulated = False Then
                PopulateSongClass(clsSelectedSong, SongID)
            End If
            rsTrack.Filter = "FK_SongID = " & clsSelectedSong.ID
            ' A network failure flagged by GetLyrics ends the search before the next track is
            ' tried.
            While Not rsTrack.EOF And blnNetworkFailiure = False
                rsTrackArtist.Filter = "FK_TrackID = " & rsTrack.Fields.Item("ID").Value
                While Not rsTrackArtist.EOF
                    PopulateArtistClass(clsSelectedArtist, CInt(rsTrackArtist.Fields.Item("FK_ArtistID").Value))
                    blnLyricsDownloaded = GetLyrics(clsSelectedArtist.Name, clsSelectedSong.Name)

                    If blnLyricsDownloaded Then
                        If SaveSong Then
                            ' Saving happens only after a successful download, since GetLyrics has
                            ' just written the lyrics and their source into clsSelectedSong.
                            MaintainSongRecord(False, True, Nothing, Nothing)
                        End If
                        Exit While
                    End If
                    rsTrackArtist.MoveNext()
                End While
                If blnLyricsDownloaded Then
                    Exit While
                End If
                rsTrack.MoveNext()
            End While
            If blnLyricsDownloaded Then
                blnSongFound = True
            Else
                If DisplayErrorMessageBox Then
                    DisplayMessagebox("Import Lyrics", "Lyrics could not be found for " & clsSelectedSong.Name & vbNewLine & "Nothing has been imported", MsgBoxStyle.OkOnly)
                End If
                blnSongFound = False
            End If
            ' Filters are cleared so later code sees whole recordsets; this step is skipped when
            ' an exception jumps to the Catch block.
            rsTrack.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsTrackArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
        Return blnSongFound
    End Function
    ''' <summary>
    ''' Returns True when lyrics or the instrumental marker were stored in clsSelectedSong. It
    ''' resets blnSavePageError and blnLyricsExist on entry, and uses the single temporary file
    ''' JBTemp.mht in the user's temp folder, deleting it before and after use.
    ''' </summary>
    Public Function GetLyrics(ByVal artist As String, ByVal song As String) As Boolean
        Try
            Dim lyricWiki As New org.lyricwiki.LyricWiki
            Dim intSplitPoint As Integer
            Dim strSplitLyrics() As String
            Dim strSplitPage() As String
            Dim strSplitSections() As String
            Dim blnCurrentlySplitting As Boolean
            Dim blnLyricsFound As Boolean
            Dim htmlLyricAccessInvalid As Object
            Dim lyrics As String
            Dim lyricWikiSongResult As org.lyricwiki.LyricsResult
            Dim lyricsSplit As String
            Dim intLyricPosition As Integer
            Dim newLyrics As String
            Dim charInt As Char

            GetLyrics = False
            blnSavePageError = False
            blnLyricsExist = False
            artist.Replace(" ", "_")
            song.Replace(" ", "_")
            ' checkSongExists gates the getSong call; when the song is unknown the method returns
            ' False with blnLyricsExist False and touches no file.
            If lyricWiki.checkSongExists(artist, song) Then
                lyricWikiSongResult = lyricWiki.getSong(artist, song)
                blnLyricsExist = True
                clsSelectedSong.LyricSource = Trim(lyricWikiSongResult.url)
                ' A result reading instrumental, in any letter case and with surrounding spaces,
                ' is stored as a marker without downloading the page.
                If LCase(Trim(lyricWikiSongResult.lyrics)) = "instrumental" Then
                    clsSelectedSong.Lyrics = "<Instrumental>"
                    clsSelectedSong.Instrumental = True
                    GetLyrics = True
                Else
                    'Delete the temporary file if it exists
                    If System.IO.File.Exists(My.Computer.FileSystem.SpecialDirectories.Temp & "\JBTemp.mht") Then
                        System.IO.File.Delete(My.Computer.FileSystem.SpecialDirectories.Temp & "\JBTemp.mht")
                    End If
                    ' SavePage reports failure only through blnSavePageError, reset above, so the
                    ' flag must be checked right after this call.
                    SavePage(Trim(lyricWikiSongResult.url), My.Computer.FileSystem.SpecialDirectories.Temp & "\JBTemp.mht")
                    'Check save page error
                    If blnSavePageError Then
                        GetLyrics = False
                    Else
                        htmlLyricAccessInvalid = False
                        lyrics = ""
                        If lyricWikiSongResult.lyrics.Length > 0 Then
                            ' The service's lyric text up to the first "[" becomes the snippet
                            ' used to find the lyrics in the page. If there is no "[", the whole
                            ' text is used.
                            intSplitPoint = lyricWikiSongResult.lyrics.IndexOf("[")
                            If intSplitPoint < 0 Then
                                intSplitPoint = lyricWikiSongResult.lyrics.Length
                            End If
                            lyricsSplit = lyricWikiSongResult.lyrics.Substring(0, intSplitPoint)
                            ' lyrics now holds the text OpenRtfFile returns for the saved page,
                            ' which the steps below trim down to the lyric text.
                            lyrics = OpenRtfFile(My.Computer.FileSystem.SpecialDirectories.Temp & "\", "JBTemp.mht")
                            intLyricPosition = 0
                            blnCurrentlySplitting = False
                            blnLyricsFound = False

                            ' Escape sequences in the saved MHTML text are removed or replaced
                            ' with plain punctuation so the page can be matched against the
                            ' service snippet.
                            lyrics = RemoveSubstring(lyrics, "=20")
                            lyrics = lyrics.Replace("=E2=80=99", "'")
                            lyrics = lyrics.Replace("=E2=80=9C", "'")
                            lyrics = lyrics.Replace("=E2=80=9D", "'")
                            lyrics = lyrics.Replace("=E2=80=A6", "...")
                            lyrics = lyrics.Replace("=C2=B4", "'")
                            lyrics = lyrics.Replace("=E2=80=99", "")
                            lyrics = lyrics.Replace("=0A=", "")
                            lyrics = lyrics.Replace("=E2=80=94", "-")
                            lyricsSplit = lyricsSplit.Replace("â", "'")
                            'Split the lyrics by the new line characters
                            strSplitLyrics = lyricsSplit.Split(vbLf)
                            ' The licensing notice marks the page invalid, which skips the
                            ' character cleanup, the search and the end-marker cut.
                            If lyrics.Contains("Unfortunately, we are not licensed") Then
                                htmlLyricAccessInvalid = True
                            End If

                            newLyrics = ""
                            'Remove all apostrophe characters
                            If htmlLyricAccessInvalid = False Then
                                ' Characters with code 128 or 153 are dropped from every snippet
                                ' line before matching.
                                For intLyricPosition = 0 To strSplitLyrics.Length - 1
                                    newLyrics = ""
                                    For Each charInt In strSplitLyrics(intLyricPosition)
                                        If AscW(charInt) = 128 Or AscW(charInt) = 153 Then
                                        Else
                                            newLyrics = newLyrics & charInt
                                        End If
                                    Next
                                    strSplitLyrics(intLyricPosition) = newLyrics
                                Next
                            End If
                            ' Lyrics count as located only when the first snippet line occurs
                            ' after position 0 and every snippet line is contained in the matching
                            ' page line, in order. On a mismatch the first character is dropped and
                            ' the search continues further down; when the line is not found again,
                            ' the loop exits with blnCurrentlySplitting False, which marks the
                            ' lyrics invalid.
                            While Not blnCurrentlySplitting And Not blnLyricsFound And htmlLyricAccessInvalid = False
                                blnCurrentlySplitting = True
                                ' Each pass searches from the current start of lyrics, which moves
                                ' forward one character after each failed match.
                                intSplitPoint = lyrics.IndexOf(strSplitLyrics(0))
                                If intSplitPoint > 0 Then
                                    lyrics = lyrics.Substring(intSplitPoint)
                                    strSplitPage = lyrics.Split(vbLf)
                                    For intLyricPosition = 0 To strSplitLyrics.Length - 1
                                        ' The snippet line is trimmed, so spaces around it need
                                        ' not appear in the page line.
                                        If strSplitPage(intLyricPosition).Contains(Trim(strSplitLyrics(intLyricPosition))) Then
                                        Else
                                            blnCurrentlySplitting = False
                                        End If
                                    Next
                                    If Not blnCurrentlySplitting Then
                                        lyrics = lyrics.Substring(1)
                                    End If
                                Else
                                    blnCurrentlySplitting = False
                                    blnLyricsFound = True
                                End If
                            End While
                            ' The end of the lyrics is found by splitting on the ringtone advert
                            ' text or on "&lt;/lyrics>". Everything before the marker is kept,
                            ' minus its last two characters.
                            If blnCurrentlySplitting Then
                                strSplitSections = System.Text.RegularExpressions.Regex.Split(lyrics, "phone Send.*Ringtone to your Cell")
                                If strSplitSections.Length > 0 Then
                                    If strSplitSections.Length = 1 Then
                                        ' Each narrower pattern is tried only when the previous
                                        ' split found no match and left one section, e.g. a page
                                        ' with only the closing lyrics tag falls through to the
                                        ' last pattern.
                                        strSplitSections = System.Text.RegularExpressions.Regex.Split(strSplitSections(0), ".*Ringtone to your Cell")
                                        If strSplitSections.Length = 1 Then
                                            strSplitSections = System.Text.RegularExpressions.Regex.Split(strSplitSections(0), "phone Send.*")
                                        End If
                                        If strSplitSections.Length = 1 Then
                                            strSplitSections = System.Text.RegularExpressions.Regex.Split(strSplitSections(0), "&lt;/lyrics>")
                                        End If
                                    End If
                                    ' Without any end marker the remaining page text is kept whole
                                    ' as the lyrics.
                                    If strSplitSections.Length > 1 Then
                                        lyrics = strSplitSections(0)
                                        lyrics = lyrics.Substring(0, lyrics.Length - 2)
                                    Else
                                        htmlLyricAccessInvalid = False
                                    End If
                                Else
                                    htmlLyricAccessInvalid = False
                                End If
                            Else
                                htmlLyricAccessInvalid = True
                            End If
                        Else
                            ' An empty lyric text from the service counts as no lyrics.
                            htmlLyricAccessInvalid = True
                        End If
                        If htmlLyricAccessInvalid Then
                            GetLyrics = False
                        Else
                            clsSelectedSong.Lyrics = lyrics
                            GetLyrics = True
                        End If
                    End If
                End If
                'delete file after function
                If System.IO.File.Exists(My.Computer.FileSystem.SpecialDirectories.Temp & "\JBTemp.mht") Then
                    System.IO.File.Delete(My.Computer.FileSystem.SpecialDirectories.Temp & "\JBTemp.mht")
                End If
            Else
                blnLyricsExist = False
            End If
        Catch ex As Exception
            ' An exception while connected is retried by calling GetLyrics again with the same
            ' arguments, up to MAX_NO_CON_ATTEMPTS times, and then returns False; without a
            ' network it is not retried and blnNetworkFailiure is set.
            If IsConnectedToInternet(False) Then
                If intNoConAttempts < MAX_NO_CON_ATTEMPTS Then
                    intNoConAttempts += 1
                    GetLyrics = GetLyrics(artist, song)
                Else
                    blnLyricsExist = False
                    intNoConAttempts = 0
                End If
            Else
                blnNetworkFailiure = True
                DisplayMessagebox("Unable To Import Lyrics", "Unable to import Lyrics" & vbNewLine & "Please ensure you have a working internet connection", MsgBoxStyle.OkOnly)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Written by SavePage on failure and read by GetLyrics, which resets it before each save.
    ''' </summary>
    Dim blnSavePageError As Boolean
    ''' <summary>
    ''' Builds an MHTML copy of the page at Url through CDO with images suppressed, and writes it as
    ''' UTF-8 text to FilePath, overwriting any file there. Any exception is swallowed and recorded
    ''' only in blnSavePageError.
    ''' </summary>
    Private Sub SavePage(ByVal Url As String, ByVal FilePath As String)
        Try
            Dim iMsg As New CDO.Message
            iMsg.CreateMHTMLBody(Url, CDO.CdoMHTMLFlags.cdoSuppressImages, "", "")
            Dim oStr As New ADODB.Stream
            With oStr
                .Type = ADODB.StreamTypeEnum.adTypeText
                .Charset = "UTF-8"
                .Open()
                iMsg.DataSource.SaveToObject(oStr, "_Stream")
                .SaveToFile(FilePath, ADODB.SaveOptionsEnum.adSaveCreateOverWrite)
                .Close()
            End With
        Catch ex As Exception
            blnSavePageError = True
        End Try
    End Sub
    ''' <summary>
    ''' Removes occurrences one at a time from the start and rescans after each removal, so text
    ''' joined by a removal is removed too: "==2020" with "=20" becomes "=20" and then "", where
    ''' String.Replace would leave "=20".
    ''' </summary>
    Function RemoveSubstring(ByVal value As String, ByVal remove As String) As String
        Dim index As Integer
        Do
            index = value.IndexOf(remove)
            If index >= 0 Then
                value = value.Remove(index, remove.Length)
            Else
                Exit Do
            End If
        Loop
        Return value
    End Function
#End Region
#Region "Send Email"
    ''' <summary>
    ''' Sends a plain message over SMTP with SSL on port 587 after checking for a network; that
    ''' check shows its own message box when none is found, and the method then returns False
    ''' without retrying. toAddress and ccAddress are semicolon-separated lists, so two addresses
    ''' joined by one semicolon add two recipients.
    ''' </summary>
    Public Function SendEmail(ByVal subject As String, ByVal messageBody As String, _
    ByVal fromAddress As String, ByVal toAddress As String, ByVal ccAddress As String, ByVal displayErrorMessage As Boolean) As Boolean
        Try
            If IsConnectedToInternet(True) Then
                Dim SmtpMail As New SmtpClient("smtp.gmail.com", 587)
                SmtpMail.Credentials = New NetworkCredential("catalogue.reports@mail.example", "<SMTP_PASSWORD>")
                SmtpMail.EnableSsl = True
                Dim email As New MailMessage()
                Dim EmailTo As String
                Dim EmailCC As String
                email.From = New MailAddress(fromAddress)
                If toAddress.Trim.Length > 0 Then
                    ' Every piece of the split becomes a MailAddress, so an empty piece, as from a
                    ' trailing semicolon, throws and goes to the retry path below.
                    For Each EmailTo In toAddress.Split(";")
                        email.To.Add(New MailAddress(EmailTo))
                    Next
                End If
                If ccAddress.Trim.Length > 0 Then
                    For Each EmailCC In ccAddress.Split(";")
                        email.CC.Add(New MailAddress(EmailCC))
                    Next
                End If
                email.Subject = subject
                email.Body = messageBody
                SmtpMail.Send(email)
                Return True
            Else : Return False
            End If
        Catch ex As Exception
            ' Any exception, including an invalid address, is retried by recursion up to
            ' MAX_NO_CON_ATTEMPTS times using the shared counter; after that the optional message
            ' is shown and False returned.
            If intNoConAttempts < MAX_NO_CON_ATTEMPTS Then
                intNoConAttempts += 1
                Return SendEmail(subject, messageBody, fromAddress, toAddress, ccAddress, displayErrorMessage)
            Else
                If displayErrorMessage Then
                    DisplayMessagebox("Send Error Report", "Failed to send error report." & vbNewLine & _
                                                    "Please ensure you have a working internet connection and try again.", _
                                                    MsgBoxStyle.OkOnly)
                End If
                intNoConAttempts = 0
                Return False
            End If
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Streams url into destinationDir\fileName in reads of up to 1000 bytes, advancing
    ''' frmProgressActual once per read and letting the UI run so the shared blnProgressCancelled
    ''' flag can be set mid-download. There is no Catch, so a request or read exception reaches the
    ''' caller after the Finally block closes the streams.
    ''' </summary>
    Public Function downloadFile(ByVal url As String, ByVal destinationDir As String, ByVal fileName As String, ByVal statusText As String, ByVal frmProgressActual As frmProgress) As Boolean
        CreateDir(destinationDir)
        Dim client As WebClient = New WebClient()
        ' The target file is created or truncated before the request is sent.
        Dim saveFileStream As FileStream = New FileStream(destinationDir & "\" & fileName, FileMode.Create)

        Dim byteFile(999) As Byte
        Dim nNumberBytesWritten As Integer
        Dim nTotalBytesWritten As Long
        Dim streamRead As Stream = Nothing
        Dim wrWebResponse As HttpWebResponse = Nothing
        Dim nFileLen As Long

        Try
            Dim wrWebRequest As HttpWebRequest = CType(HttpWebRequest.Create(url), HttpWebRequest)
            ' The response timeout is 60000 ms, that is 60 seconds.
            wrWebRequest.Timeout = 60000
            wrWebRequest.KeepAlive = True
            wrWebRequest.ProtocolVersion = HttpVersion.Version11

            wrWebResponse = CType(wrWebRequest.GetResponse(), HttpWebResponse)
            streamRead = wrWebRequest.GetResponse.GetResponseStream

            ' The progress bar maximum is in thousands of bytes, e.g. 2,500,000 bytes gives 2500. An
            ' unknown length (-1) gives 0, and the loop below then reads until the stream ends.
            frmProgressActual.setProgressBarMax(CInt(wrWebResponse.ContentLength / 1000))
            nFileLen = wrWebResponse.ContentLength

            nTotalBytesWritten = 0
            ' The loop also ends when Read returns 0. A 2,500,000-byte body takes at least 2500
            ' reads, and exactly 2500 when each read fills the buffer, matching the bar maximum of
            ' 2500 set above.
            While ((nFileLen < 0 Or nTotalBytesWritten < nFileLen) And blnProgressCancelled = False)
                nNumberBytesWritten = streamRead.Read(byteFile, 0, 1000)
                If nNumberBytesWritten = 0 Then
                    Exit While
                End If
                saveFileStream.Write(byteFile, 0, nNumberBytesWritten)
                nTotalBytesWritten += nNumberBytesWritten
                frmProgressActual.updateProgress(statusText)
                My.Application.DoEvents()
            End While
        Finally
            If streamRead IsNot Nothing Then
                streamRead.Close()
            End If
            If wrWebResponse IsNot Nothing Then
                wrWebResponse.Close()
            End If
            saveFileStream.Close()
            client.Dispose()
        End Try
        ' On cancel or a short read, the partly written file is deleted after both streams are closed.
        If blnProgressCancelled Or (nFileLen >= 0 And nTotalBytesWritten < nFileLen) Then
            System.IO.File.Delete(destinationDir & "\" & fileName)
            Return False
        End If
        Return True
    End Function
#End Region
#End Region
End Module
