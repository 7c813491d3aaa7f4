' Stand-in for the update server: answers getversion.php with the newest version it is given when it
' starts, as "versionNumber,versionLabel" (number = Major*1000000 + Minor*10000 + Build*100 + Revision).
' Usage: UpdateServer.exe PORT NEWEST_VERSION   (listens on 127.0.0.1 only)
Imports System.Net

Module Program
    Sub Main(ByVal args As String())
        Dim newest = Version.Parse(args(1))
        Dim reply = (newest.Major * 1000000 + newest.Minor * 10000 + newest.Build * 100 + newest.Revision) & "," & newest.ToString()
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("update server on 127.0.0.1:" & args(0) & ", newest " & newest.ToString())
        Do
            Dim ctx = listener.GetContext()
            Dim body = If(ctx.Request.Url.AbsolutePath.EndsWith("/getversion.php"), reply, "")
            ctx.Response.StatusCode = If(body = "", 404, 200)
            Dim bytes = Text.Encoding.UTF8.GetBytes(body)
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
            ctx.Response.Close()
        Loop
    End Sub
End Module
