' Stand-in for the hosts the program talks to, which are not to be had here: the GARVETRA-LIVE
' web service (www.garvetra-live.example: upload/dokumente, upload/import, status/konto), the
' update host (tools.garvetra-live.example) and the connection test (www.connection-test.example).
' /etc/hosts points the three names at this machine (stubs/setup.sh).
'
' mono garvetra-server.exe <data folder>   listens on http://*:80/ and https://*:443/
'   <data>/<token>/             a known login token
'   <data>/<token>/konten.txt   "IBAN;yyyy-mm-dd" per line, the day of each IBAN's last import
'   <data>/<token>/dokumente/, <data>/<token>/import/   the uploaded files (a saldo as <file>.saldo)
'   <data>/updates/             the files of the update host
Imports System.Collections.Specialized
Imports System.Text
Imports System.Web

Module Server

    Private data As String

    Sub Main(args As String())
        data = Path.GetFullPath(args(0))
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://*:80/")
        listener.Prefixes.Add("https://*:443/")
        listener.Start()
        Console.WriteLine("listening, data in " & data)
        Do
            Dim context = listener.GetContext()
            Try
                Answer(context)
            Catch ex As Exception
                Console.WriteLine(ex.ToString())
                Reply(context, 500, ex.Message)
            End Try
        Loop
    End Sub

    Private Sub Answer(context As HttpListenerContext)
        Dim request = context.Request
        Dim host = request.Url.Host.ToLowerInvariant()
        Dim urlPath = request.Url.AbsolutePath
        Console.WriteLine(request.HttpMethod & " " & host & urlPath)

        If host = "www.connection-test.example" Then
            Reply(context, 200, "")
        ElseIf host = "tools.garvetra-live.example" Then
            Dim file = Path.Combine(data, "updates", Path.GetFileName(urlPath))
            If System.IO.File.Exists(file) Then
                Reply(context, 200, System.IO.File.ReadAllBytes(file))
            Else
                Reply(context, 404, "not found")
            End If
        ElseIf urlPath = "/app/autoit/status/konto" Then
            Dim folder = TokenFolder(request.QueryString("token"))
            Dim konten = If(folder Is Nothing, "", Path.Combine(folder, "konten.txt"))
            Reply(context, 200, If(System.IO.File.Exists(konten), System.IO.File.ReadAllText(konten), ""))
        ElseIf request.HttpMethod = "POST" AndAlso (urlPath = "/app/autoit/upload/dokumente" OrElse urlPath = "/app/autoit/upload/import") Then
            Reply(context, 200, Upload(urlPath.Substring(urlPath.LastIndexOf("/"c) + 1), ReadForm(request)))
        Else
            Reply(context, 404, "not found")
        End If
    End Sub

    ''' <summary>Stores a valid upload and answers {"success":true}, else says why not.</summary>
    Private Function Upload(kind As String, form As NameValueCollection) As String
        Dim folder = TokenFolder(form("token"))
        If folder Is Nothing Then Return Refusal("Unbekannter Token")
        Dim fileName = Path.GetFileName(If(form("filename"), ""))
        If fileName = "" Then Return Refusal("Kein Dateiname")
        If String.IsNullOrEmpty(form("content")) Then Return Refusal("Kein Inhalt")
        Dim content As Byte()
        Try
            content = Convert.FromBase64String(form("content"))
        Catch ex As FormatException
            Return Refusal("Inhalt ist nicht base64-kodiert")
        End Try

        Directory.CreateDirectory(Path.Combine(folder, kind))
        Dim target = Path.Combine(folder, kind, fileName)
        File.WriteAllBytes(target, content)
        If form("saldo") IsNot Nothing Then File.WriteAllText(target & ".saldo", form("saldo"))
        If kind = "import" Then SetImportDate(folder, StatementIban(fileName, Encoding.UTF8.GetString(content)))
        Return "{""success"":true}"
    End Function

    ''' <summary>The OwnrAcctIBAN of a tab-separated statement, else the file name before "_" or ".".</summary>
    Private Function StatementIban(fileName As String, text As String) As String
        Dim lines = text.Split(ControlChars.Lf)
        Dim column = Array.IndexOf(lines(0).TrimEnd(ControlChars.Cr).Split(ControlChars.Tab), "OwnrAcctIBAN")
        If column >= 0 AndAlso lines.Length > 1 Then
            Dim values = lines(1).TrimEnd(ControlChars.Cr).Split(ControlChars.Tab)
            If column < values.Length AndAlso values(column) <> "" Then Return values(column)
        End If
        Return fileName.Split("_"c, "."c)(0)
    End Function

    Private Sub SetImportDate(folder As String, iban As String)
        Dim konten = Path.Combine(folder, "konten.txt")
        Dim lines = If(File.Exists(konten), File.ReadAllLines(konten).ToList(), New List(Of String))
        lines.RemoveAll(Function(l) l.Split(";"c)(0) = iban OrElse l.Trim() = "")
        lines.Add(iban & ";" & Date.Today.ToString("yyyy-MM-dd"))
        File.WriteAllText(konten, String.Join(vbLf, lines) & vbLf)
    End Sub

    Private Function TokenFolder(token As String) As String
        If String.IsNullOrEmpty(token) OrElse token.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 OrElse token.StartsWith(".") Then Return Nothing
        Dim folder = Path.Combine(data, token)
        Return If(Directory.Exists(folder), folder, Nothing)
    End Function

    Private Function Refusal(reason As String) As String
        Return "{""success"":false,""message"":""" & reason & """}"
    End Function

    Private Function ReadForm(request As HttpListenerRequest) As NameValueCollection
        Using reader As New StreamReader(request.InputStream, Encoding.UTF8)
            Return HttpUtility.ParseQueryString(reader.ReadToEnd())
        End Using
    End Function

    Private Sub Reply(context As HttpListenerContext, status As Integer, text As String)
        Reply(context, status, Encoding.UTF8.GetBytes(text))
    End Sub

    Private Sub Reply(context As HttpListenerContext, status As Integer, body As Byte())
        context.Response.StatusCode = status
        context.Response.ContentLength64 = body.Length
        context.Response.OutputStream.Write(body, 0, body.Length)
        context.Response.Close()
    End Sub

End Module
