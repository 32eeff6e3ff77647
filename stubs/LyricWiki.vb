' Stand-in for the org.lyricwiki web service proxy (LyricWiki SOAP service) and its site: answers from a folder of lyrics
' files named "Artist - Song.txt" (the appSetting "LyricsFolder", by default "Lyrics" beside the program) and serves each
' song's page over HTTP on this machine. With no such folder the service is unreachable, as with no network.
Imports System.Configuration
Imports System.IO
Imports System.Net
Imports System.Text

Namespace org.lyricwiki

    Public Class LyricsResult
        Public url As String = ""
        Public lyrics As String = ""
    End Class

    Public Class LyricWiki
        Private Shared strSite As String

        Private Shared Function SongFile(artist As String, song As String) As String
            Dim strFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, If(ConfigurationManager.AppSettings("LyricsFolder"), "Lyrics"))
            If Not Directory.Exists(strFolder) Then Throw New WebException("Unable to connect to the remote server", WebExceptionStatus.ConnectFailure)
            Return Path.Combine(strFolder, artist & " - " & song & ".txt")
        End Function

        Private Shared Function SongText(artist As String, song As String) As String
            Return File.ReadAllText(SongFile(artist, song)).Replace(vbCr, "").Trim()
        End Function

        Public Function checkSongExists(artist As String, song As String) As Boolean
            Return File.Exists(SongFile(artist, song))
        End Function

        ''' <summary>
        ''' The song's page and, as the service gave them, its first lines followed by "[...]", or "Instrumental" for a
        ''' song whose file says so.
        ''' </summary>
        Public Function getSong(artist As String, song As String) As LyricsResult
            Dim strText As String = SongText(artist, song)
            Return New LyricsResult With {
                .url = Site() & "?artist=" & Uri.EscapeDataString(artist) & "&song=" & Uri.EscapeDataString(song),
                .lyrics = If(LCase(strText) = "instrumental", strText, String.Join(vbLf, strText.Split(vbLf).Take(4)) & vbLf & "[...]")}
        End Function

        ''' <summary>Starts the site on a free port of this machine the first time it is needed.</summary>
        Private Shared Function Site() As String
            If strSite Is Nothing Then
                Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
                probe.Start()
                Dim strAddress As String = "http://localhost:" & DirectCast(probe.LocalEndpoint, IPEndPoint).Port & "/"
                probe.Stop()
                Dim listener As New HttpListener
                listener.Prefixes.Add(strAddress)
                listener.Start()
                Dim thread As New Threading.Thread(Sub() Serve(listener)) With {.IsBackground = True}
                thread.Start()
                strSite = strAddress
            End If
            Return strSite
        End Function

        ''' <summary>The page holds the whole lyrics between the wiki's lyrics tags, one line a line; a missing song is 404.</summary>
        Private Shared Sub Serve(listener As HttpListener)
            Do
                Dim context As HttpListenerContext = listener.GetContext()
                Try
                    Dim strPage As String = "<html><head><title>" & context.Request.QueryString("artist") & ":" & context.Request.QueryString("song") &
                        "</title></head><body><textarea>&lt;lyrics>" & vbLf & SongText(context.Request.QueryString("artist"), context.Request.QueryString("song")) &
                        vbLf & "&lt;/lyrics></textarea></body></html>" & vbLf
                    Dim bytPage As Byte() = Encoding.UTF8.GetBytes(strPage)
                    context.Response.ContentType = "text/html; charset=utf-8"
                    context.Response.OutputStream.Write(bytPage, 0, bytPage.Length)
                Catch ex As Exception
                    context.Response.StatusCode = 404
                End Try
                context.Response.Close()
            Loop
        End Sub
    End Class
End Namespace
