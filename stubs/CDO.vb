' Stand-in for Microsoft CDO for Windows 2000 (CDO): a message whose MHTML body is a web page fetched over HTTP.
Imports System.Net
Imports System.Text

Namespace CDO

    Public Enum CdoMHTMLFlags
        cdoSuppressNone = 0
        cdoSuppressImages = 1
    End Enum

    Public Class Message
        Private strMessage As String = ""

        Public ReadOnly Property DataSource As IDataSource
            Get
                Return New IDataSource(strMessage)
            End Get
        End Property

        ''' <summary>
        ''' Fetches the page and keeps it as a MIME message: one text/html part in quoted-printable, the
        ''' page's own charset kept. No images or other parts are fetched.
        ''' </summary>
        Public Sub CreateMHTMLBody(URL As String, Optional Flags As CdoMHTMLFlags = CdoMHTMLFlags.cdoSuppressNone, Optional UserName As String = "", Optional Password As String = "")
            Using web As New WebClient
                If UserName <> "" Then web.Credentials = New NetworkCredential(UserName, Password)
                Dim bytPage As Byte() = web.DownloadData(URL)
                Dim strType As String = If(web.ResponseHeaders(HttpResponseHeader.ContentType), "text/html")
                Const BOUNDARY As String = "----=_NextPart_000_0000"
                strMessage = "MIME-Version: 1.0" & vbCrLf &
                    "Content-Type: multipart/related;" & vbCrLf & vbTab & "type=""text/html"";" & vbCrLf & vbTab & "boundary=""" & BOUNDARY & """" & vbCrLf & vbCrLf &
                    "This is a multi-part message in MIME format." & vbCrLf & vbCrLf &
                    "--" & BOUNDARY & vbCrLf & "Content-Type: " & strType & vbCrLf &
                    "Content-Transfer-Encoding: quoted-printable" & vbCrLf & "Content-Location: " & URL & vbCrLf & vbCrLf &
                    QuotedPrintable(bytPage) & vbCrLf & vbCrLf & "--" & BOUNDARY & "--" & vbCrLf
            End Using
        End Sub

        ''' <summary>RFC 2045 quoted-printable: lines end in CRLF, at most 76 characters with soft breaks ("=").</summary>
        Private Shared Function QuotedPrintable(bytData As Byte()) As String
            Dim sb As New StringBuilder
            Dim intLine As Integer = 0
            For i As Integer = 0 To bytData.Length - 1
                Dim b As Byte = bytData(i)
                If b = 13 AndAlso i + 1 < bytData.Length AndAlso bytData(i + 1) = 10 Then Continue For
                If b = 10 Then
                    sb.Append(vbCrLf)
                    intLine = 0
                    Continue For
                End If
                Dim blnLineEnd As Boolean = i + 1 = bytData.Length OrElse bytData(i + 1) = 10 OrElse bytData(i + 1) = 13
                Dim strChar As String = If((b >= 33 AndAlso b <= 126 AndAlso b <> 61) OrElse ((b = 32 OrElse b = 9) AndAlso Not blnLineEnd), ChrW(b), "=" & b.ToString("X2"))
                If intLine + strChar.Length > 75 Then
                    sb.Append("=" & vbCrLf)
                    intLine = 0
                End If
                sb.Append(strChar)
                intLine += strChar.Length
            Next
            Return sb.ToString()
        End Function
    End Class

    Public Class IDataSource
        Private ReadOnly strMessage As String

        Friend Sub New(message As String)
            strMessage = message
        End Sub

        ''' <summary>Writes the message into an ADODB.Stream (interface "_Stream"), the only target the code uses.</summary>
        Public Sub SaveToObject(Source As Object, InterfaceName As String)
            Source.WriteText(strMessage)
        End Sub
    End Class

End Namespace
