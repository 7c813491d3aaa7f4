' Stand-in for the Dose for Excel licence server, which can't be had here. It ALWAYS REFUSES: it
' holds no licences, issues no serials and signs no certificates (it has no signing key).
'   v2 API (LicenseManager, <base>/phptest/api/v2/): activate.php, refresh.php, heartbeat.php and
'   release.php answer {"ok":false,"error":"license_not_found"} (an empty licence_key on
'   activate gives "bad_license_key", a body that is not JSON gives "bad_request").
'   Older endpoints (Ribbon1 check_reg / insert_new_HWID): phptest.php answers a record saying the
'   serial is not active ("<serial>,Inactive,<today>,,"), phptest2.php answers "" (no serial is issued).
' The add-in reaches it through the setting DFE_LICENSE_SERVER=http://127.0.0.1:<port>.
' Run: mono LicenseServer.exe <port>   (listens on http://127.0.0.1:<port>/ until killed)
Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json.Linq

Module Program

    Function Main(args As String()) As Integer
        Dim port As Integer
        If args.Length < 1 OrElse Not Integer.TryParse(args(0), port) Then
            Console.Error.WriteLine("usage: LicenseServer.exe <port>")
            Return 2
        End If

        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Console.WriteLine("licence server stand-in (always refuses) on http://127.0.0.1:" & port & "/")

        Do
            Dim ctx As HttpListenerContext = listener.GetContext()
            Try
                Handle(ctx)
            Catch ex As Exception
                Console.Error.WriteLine(ex.Message)
                Try : ctx.Response.Abort() : Catch : End Try
            End Try
        Loop
    End Function

    Sub Handle(ctx As HttpListenerContext)
        Dim body As String
        Using sr As New StreamReader(ctx.Request.InputStream, Encoding.UTF8)
            body = sr.ReadToEnd()
        End Using
        Dim path As String = ctx.Request.Url.AbsolutePath
        Dim file As String = path.Substring(path.LastIndexOf("/"c) + 1)

        Dim status As Integer = 200
        Dim contentType As String = "text/plain"
        Dim reply As String
        If path.Contains("/api/v2/") AndAlso
           {"activate.php", "refresh.php", "heartbeat.php", "release.php"}.Contains(file) Then
            contentType = "application/json"
            reply = RefuseV2(file, body, status)
        ElseIf file = "phptest.php" Then
            ' check_reg posts "&ser=<serial>". No serial has a licence here: the record says the
            ' serial is not active and its period ended today, with no key and no machine.
            Dim ser As String = Net.WebUtility.UrlDecode(body.Substring(body.IndexOf("ser=") + 4))
            reply = If(ser = "", "none", ser) & ",Inactive," & Date.Today.ToString("yyyy-MM-dd") & ",,"
        ElseIf file = "phptest2.php" Then
            ' insert_new_HWID posts the machine's data to get a serial. None is issued.
            reply = ""
        Else
            status = 404
            reply = "not found"
        End If

        Console.WriteLine(ctx.Request.HttpMethod & " " & path & " -> " & status & " " & reply)
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(reply)
        ctx.Response.StatusCode = status
        ctx.Response.ContentType = contentType
        ctx.Response.ContentLength64 = bytes.Length
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.Close()
    End Sub

    ''' <summary>
    ''' The refusal for one v2 call, in the JSON that LicenseManager.ParseResponse reads.
    ''' </summary>
    Function RefuseV2(file As String, body As String, ByRef status As Integer) As String
        Dim req As JObject
        Try
            req = JObject.Parse(body)
        Catch
            status = 400
            Return Refusal("bad_request")
        End Try
        If file = "activate.php" AndAlso String.IsNullOrWhiteSpace(CStr(req("license_key"))) Then
            Return Refusal("bad_license_key")
        End If
        ' No licence, seat or certificate exists here, whatever the key or certificate sent.
        Return Refusal("license_not_found")
    End Function

    Function Refusal(code As String) As String
        Dim o As New JObject()
        o("ok") = False
        o("error") = code
        Return o.ToString(Newtonsoft.Json.Formatting.None)
    End Function

End Module
