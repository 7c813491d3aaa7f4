' Decides the add-in's license state from a certificate kept by CertStore, and talks to the
' licensing server to activate, refresh, heartbeat and release that certificate. GetState verifies
' the stored certificate against the machine's fingerprint candidates and caches the verified
' certificate and matched fingerprint in shared fields. CurrentCert, FpForServer and
' MaybeRefreshInBackground then read that cache. Server calls go through PostJsonAsync and
' ParseResponse, which return HTTP errors as a ServerResponse instead of throwing. ActivateAsync
' and RefreshAsync pass replies to HandleCertResponse, which verifies, stores and caches the new
' certificate, while codes from failed verifications and the last store write and read-back wait
' for the next activation request.
Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Namespace Licensing
Public NotInheritable Class LicenseManager

    Public Const ApiBase As String = "https://symetra.example/phptest/api/v2/"

    ''' <summary>
    ''' GetState and HandleCertResponse fill this cache and InvalidateCache clears it. s_CachedFp
    ''' holds the candidate the certificate matched, or the first candidate when verification failed
    ''' or no certificate was stored.
    ''' </summary>
    Private Shared s_CachedCert As VerifiedCert = Nothing
    Private Shared s_CachedFp As String = Nothing
    Private Shared s_CachedAt As DateTime = DateTime.MinValue

    ''' <summary>
    ''' Short code of the last verification failure, waiting to be sent. An empty string means
    ''' nothing is pending.
    ''' </summary>
    Private Shared s_LastVerifyFail As String = ""

    ''' <summary>
    ''' Results recorded by HandleCertResponse for the last store write and read-back check. A value
    ''' of -1 means not yet recorded, and ActivateAsync then leaves the field out of its request.
    ''' </summary>
    Private Shared s_LastWriteCount As Integer = -1
    Private Shared s_LastReadBack As Integer = -1

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Maps a verification reason to a short code. An unknown or Nothing reason matches no Case, so
    ''' any previous code stays in place.
    ''' </summary>
    Private Shared Sub NoteVerifyFailure(reason As String)
        Select Case reason
            Case "bad_format" : s_LastVerifyFail = "V1"
            Case "bad_signature" : s_LastVerifyFail = "V2"
            Case "bad_kid" : s_LastVerifyFail = "V3"
            Case "fp_mismatch" : s_LastVerifyFail = "V4"
            Case "expired" : s_LastVerifyFail = "V5"
            Case "trial_expired" : s_LastVerifyFail = "V6"
            Case "bad_payload" : s_LastVerifyFail = "V7"
            Case "no_cert" : s_LastVerifyFail = "V8"
        End Select
    End Sub

    ''' <summary>
    ''' Returns the pending code and clears it, so each failure is reported in at most one
    ''' activation request.
    ''' </summary>
    Private Shared Function TakeVerifyFailure() As String
        Dim f = s_LastVerifyFail
        s_LastVerifyFail = ""
        Return f
    End Function

    ''' <summary>
    ''' Prefers the fingerprint the certificate last matched, so the server sees that one. It
    ''' computes a fresh fingerprint only when the cache is empty, for example after
    ''' InvalidateCache.
    ''' </summary>
    Private Shared Function FpForServer() As String
        If Not String.IsNullOrEmpty(s_CachedFp) Then Return s_CachedFp
        Return Fingerprint.Compute()
    End Function

    ''' <summary>
    ''' Verifies the stored certificate against every fingerprint candidate and maps the outcome to
    ''' a LicenseState. Every path after the candidate check rewrites the cache. With no candidates
    ''' it returns NeedsActivation and leaves the cache untouched.
    ''' </summary>
    Public Shared Function GetState() As LicenseState
        Dim candidates As List(Of String) = Fingerprint.ComputeCandidates()
        If candidates Is Nothing OrElse candidates.Count = 0 Then
            Return LicenseState.NeedsActivation
        End If

        ' The first candidate is the default. It is replaced only when verification succeeds and
        ' reports which candidate matched.
        Dim fp As String = candidates(0)
        Dim cert As String = CertStore.ReadAny()

        If String.IsNullOrEmpty(cert) Then
            s_CachedCert = Nothing
            s_CachedFp = fp
            s_CachedAt = DateTime.UtcNow
            Return LicenseState.NeedsActivation
        End If

        Dim failReason As String = Nothing
        Dim matchedFp As String = Nothing
        Dim verified As VerifiedCert = CertVerifier.VerifyAndParseDetailed(cert, candidates, failReason, matchedFp)
        If verified IsNot Nothing AndAlso Not String.IsNullOrEmpty(matchedFp) Then
            fp = matchedFp
        End If
        If verified Is Nothing Then
            s_CachedCert = Nothing
            s_CachedFp = fp
            s_CachedAt = DateTime.UtcNow
            NoteVerifyFailure(failReason)
            ' Example: a certificate that fails with fp_mismatch is noted as V4 and yields
            ' WrongMachine. An unrecognised or Nothing reason falls through to NeedsActivation.
            Select Case failReason
                Case "bad_signature", "bad_payload", "bad_format", "bad_kid"
                    Return LicenseState.Tampered
                Case "fp_mismatch"
                    Return LicenseState.WrongMachine
                Case "expired"
                    Return LicenseState.Expired
                Case "trial_expired"
                    Return LicenseState.TrialExpired
                Case Else
                    Return LicenseState.NeedsActivation
            End Select
        End If

        ' Only a verified certificate reaches the clock check. A rollback relative to its issue
        ' time drops the cached certificate and returns ClockTampered. Any exception from
        ' ClockGuard is ignored, and evaluation continues without recording the time.
        Try
            If ClockGuard.IsClockRolledBack(verified.IssuedUtc) Then
                s_CachedCert = Nothing
                s_CachedFp = fp
                s_CachedAt = DateTime.UtcNow
                Return LicenseState.ClockTampered
            End If
            ClockGuard.RecordCurrentTime()
        Catch
        End Try

        ' Copies the verified certificate into any store location that lacks it. A failure here
        ' does not change the returned state.
        Try
            CertStore.SyncMissing(cert)
        Catch
        End Try

        s_CachedCert = verified
        s_CachedFp = fp
        s_CachedAt = DateTime.UtcNow

        If verified.IsTrial Then Return LicenseState.TrialActive
        Return LicenseState.Licensed
    End Function

    Public Shared ReadOnly Property CurrentCert() As VerifiedCert
        Get
            Return s_CachedCert
        End Get
    End Property

    ''' <summary>
    ''' Calls GetState each time, so every call re-reads and re-verifies the store and rewrites the
    ''' cache.
    ''' </summary>
    Public Shared Function IsLicensed() As Boolean
        Dim st = GetState()
        Return st = LicenseState.Licensed OrElse st = LicenseState.TrialActive
    End Function

    ''' <summary>
    ''' Reads the cache left by the last GetState or activation. A fire-and-forget refresh starts
    ''' only when a certificate is cached and expires within 14 days: DaysUntilExpiry 10 triggers
    ''' it, 15 does not. Any error from the refresh is swallowed.
    ''' </summary>
    Public Shared Sub MaybeRefreshInBackground()
        Dim cert = s_CachedCert
        If cert Is Nothing OrElse cert.DaysUntilExpiry > 14 Then Return
        Task.Run(
            Async Function()
                Try
                    Await LicenseManager.RefreshAsync()
                Catch
                End Try
            End Function)
    End Sub

    ''' <summary>
    ''' Result of one server call: either Ok with the parsed body, or an error code. Json is also
    ''' kept when the server sent a parseable error body.
    ''' </summary>
    Public Class ServerResponse
        Public Property Ok As Boolean
        Public Property ErrorCode As String
        Public Property Json As JObject
    End Class

    ''' <summary>
    ''' The certificate in a reply must verify against this machine's candidates before it is
    ''' written or cached. An unverifiable or missing certificate leaves the store as it was and is
    ''' noted for the next activation.
    ''' </summary>
    Private Shared Function HandleCertResponse(resp As ServerResponse) As ActivationResult
        If Not resp.Ok Then
            Return New ActivationResult() With {.Ok = False, .ErrorCode = resp.ErrorCode}
        End If

        Dim certStr As String = ""
        If resp.Json IsNot Nothing AndAlso resp.Json("cert") IsNot Nothing Then
            certStr = resp.Json("cert").ToString()
        End If

        If String.IsNullOrEmpty(certStr) Then
            NoteVerifyFailure("no_cert")
            Return New ActivationResult() With {.Ok = False, .ErrorCode = "no_cert_in_response"}
        End If

        Dim candidates As List(Of String) = Fingerprint.ComputeCandidates()
        Dim failReason As String = Nothing
        Dim matchedFp As String = Nothing
        Dim verified As VerifiedCert = CertVerifier.VerifyAndParseDetailed(certStr, candidates, failReason, matchedFp)
        If verified Is Nothing Then
            NoteVerifyFailure(failReason)
            Return New ActivationResult() With {.Ok = False, .ErrorCode = "cert_verify_failed"}
        End If

        ' Reads the store straight back to record whether the write took. The result is 1 when the
        ' text matches exactly, 2 when the store reports outcome 2, and 0 otherwise, including
        ' when the read throws.
        s_LastWriteCount = CertStore.WriteAll(certStr)
        Try
            Dim rb = CertStore.ReadAny()
            If String.Equals(rb, certStr, StringComparison.Ordinal) Then
                s_LastReadBack = 1
            ElseIf CertStore.LastReadOutcome() = 2 Then
                s_LastReadBack = 2
            Else
                s_LastReadBack = 0
            End If
        Catch
            s_LastReadBack = 0
        End Try

        s_CachedCert = verified
        s_CachedFp = matchedFp
        s_CachedAt = DateTime.UtcNow

        Return New ActivationResult() With {
            .Ok = True,
            .Cert = verified,
            .State = If(verified.IsTrial, LicenseState.TrialActive, LicenseState.Licensed)
        }
    End Function

    ''' <summary>
    ''' Resets the cache to its initial values, so FpForServer falls back to computing a fresh
    ''' fingerprint.
    ''' </summary>
    Private Shared Sub InvalidateCache()
        s_CachedCert = Nothing
        s_CachedFp = Nothing
        s_CachedAt = DateTime.MinValue
    End Sub
    ''' <summary>
    ''' Used in request bodies and the User-Agent header. A fixed string is returned if reflection
    ''' fails.
    ''' </summary>
    Friend Shared Function ClientVersion() As String
        Try
            Return System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()
        Catch
            Return "2.0.0"
        End Try
    End Function

    Friend Shared Function OsLabel() As String
        Try
            Return System.Environment.OSVersion.VersionString
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Reads Version and Build late-bound from the host application. Any failure gives an empty
    ''' string, so the request is still built.
    ''' </summary>
    Friend Shared Function ExcelLabel() As String
        Try
            Dim app As Object = Globals.ThisAddIn.Application
            Return "Excel " & CStr(app.Version) & " (" & CStr(app.Build) & ")"
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Sends the key with a freshly computed fingerprint rather than the cached one. Diagnostic
    ''' fields are added only when known: d is the pending failure code (consumed here), r the
    ''' read-back outcome and w the write count.
    ''' </summary>
    Public Shared Async Function ActivateAsync(licenseKey As String) As Task(Of ActivationResult)
        Dim fp = Fingerprint.Compute()

        Dim body As New JObject()
        body("license_key") = If(licenseKey, "")
        body("fp_hash") = fp
        body("machine_id") = Fingerprint.ComputeMachineId()
        body("client_version") = ClientVersion()
        body("os") = OsLabel()
        body("excel") = ExcelLabel()

        Dim diag = TakeVerifyFailure()
        If Not String.IsNullOrEmpty(diag) Then body("d") = diag
        ' When no read-back has been recorded in this process, the store's last read outcome is
        ' used instead. A value of -1 means unknown, and r is then omitted.
        Dim rb = s_LastReadBack
        If rb < 0 Then
            Try
                rb = CertStore.LastReadOutcome()
            Catch
                rb = -1
            End Try
        End If
        If rb >= 0 Then body("r") = rb
        If s_LastWriteCount >= 0 Then body("w") = s_LastWriteCount

        Dim resp = Await PostJsonAsync("activate.php", body)
        Return HandleCertResponse(resp)
    End Function

    ''' <summary>
    ''' Asks the server to renew the stored certificate. Only the four listed refusal codes wipe the
    ''' store and cache. Other errors, network_error included, leave both as they are.
    ''' </summary>
    Public Shared Async Function RefreshAsync() As Task(Of ActivationResult)
        Dim certStr = CertStore.ReadAny()
        If String.IsNullOrEmpty(certStr) Then
            Return New ActivationResult() With {.Ok = False, .ErrorCode = "no_cert"}
        End If

        Dim body As New JObject()
        body("cert") = certStr
        body("fp_hash") = FpForServer()
        body("client_version") = ClientVersion()
        body("os") = OsLabel()
        body("excel") = ExcelLabel()

        Dim resp = Await PostJsonAsync("refresh.php", body)
        If Not resp.Ok Then
            Select Case resp.ErrorCode
                Case "license_refunded", "license_banned", "seat_revoked", "seat_not_found"
                    CertStore.WipeAll()
                    LicenseManager.InvalidateCache()
            End Select
            Return New ActivationResult() With {.Ok = False, .ErrorCode = resp.ErrorCode}
        End If

        Return HandleCertResponse(resp)
    End Function

    ''' <summary>
    ''' Foreground check at startup for a stored certificate that reads Expired or WrongMachine:
    ''' the server is asked to refresh it, and a renewed certificate is stored, so the next
    ''' GetState sees it. A refusal or no answer leaves the store as RefreshAsync leaves it.
    ''' </summary>
    Public Shared Async Function RunStartupVerificationAsync() As Task
        ' Runs a refresh on every call and discards its result.
        Await RefreshAsync()
    End Function

    ''' <summary>
    ''' Returns False only when the server answers ok with revoked true, after wiping the store and
    ''' cache. No stored certificate, a network failure or any error reply all return True.
    ''' </summary>
    Public Shared Async Function HeartbeatAsync() As Task(Of Boolean)
        Dim certStr = CertStore.ReadAny()
        If String.IsNullOrEmpty(certStr) Then Return True

        Dim body As New JObject()
        body("cert") = certStr
        body("fp_hash") = FpForServer()

        Dim resp As ServerResponse
        Try
            resp = Await PostJsonAsync("heartbeat.php", body)
        Catch
            Return True
        End Try

        If Not resp.Ok Then Return True

        Dim revoked As Boolean = False
        If resp.Json IsNot Nothing AndAlso resp.Json("revoked") IsNot Nothing Then
            revoked = CBool(resp.Json("revoked"))
        End If

        If revoked Then
            CertStore.WipeAll()
            LicenseManager.InvalidateCache()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Wipes the local store and cache and returns True whether or not the server request succeeds.
    ''' The server's reply is ignored.
    ''' </summary>
    Public Shared Async Function ReleaseAsync() As Task(Of Boolean)
        Dim certStr = CertStore.ReadAny()
        If String.IsNullOrEmpty(certStr) Then
            CertStore.WipeAll()
            LicenseManager.InvalidateCache()
            Return True
        End If

        Dim body As New JObject()
        body("cert") = certStr
        body("fp_hash") = FpForServer()

        Try
            Await PostJsonAsync("release.php", body)
        Catch
        End Try

        CertStore.WipeAll()
        LicenseManager.InvalidateCache()
        Return True
    End Function

    ''' <summary>
    ''' Failures to connect or to write the body yield network_error. An HTTP error status that
    ''' carries a response body is parsed like a success, so the server's own error code reaches the
    ''' caller.
    ''' </summary>
    Friend Shared Async Function PostJsonAsync(endpointFile As String, body As JObject) As Task(Of ServerResponse)
        Try
            ' Sets the process-wide protocol flags. If the combined value is rejected, only the
            ' first flag is set.
            ServicePointManager.SecurityProtocol = CType(3072 Or 12288, SecurityProtocolType)
        Catch
            ServicePointManager.SecurityProtocol = CType(3072, SecurityProtocolType)
        End Try

        Dim url As String = ServerAddress.Resolve(ApiBase & endpointFile)
        Dim req As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
        req.Method = "POST"
        req.ContentType = "application/json"
        req.UserAgent = "DoseForExcel/" & ClientVersion()
        req.Timeout = 15000
        req.ReadWriteTimeout = 15000

        ' ContentLength must equal the number of bytes written, so it comes from the UTF-8 bytes,
        ' not the string length.
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(body.ToString(Formatting.None))
        req.ContentLength = bytes.Length

        Try
            Using reqStream As Stream = Await req.GetRequestStreamAsync()
                Await reqStream.WriteAsync(bytes, 0, bytes.Length)
            End Using
        Catch ex As Exception
            Return New ServerResponse() With {.Ok = False, .ErrorCode = "network_error"}
        End Try

        Dim respObj As HttpWebResponse = Nothing
        Dim netError As Boolean = False
        Try
            Dim webResp As System.Net.WebResponse = Await req.GetResponseAsync()
            respObj = CType(webResp, HttpWebResponse)
        Catch ex As WebException
            If ex.Response IsNot Nothing Then
                respObj = CType(ex.Response, HttpWebResponse)
            Else
                netError = True
            End If
        Catch
            netError = True
        End Try

        If netError OrElse respObj Is Nothing Then
            Return New ServerResponse() With {.Ok = False, .ErrorCode = "network_error"}
        End If

        ' The Finally block closes the response even when reading the body throws. Read errors are
        ' not caught in ParseResponse and propagate to the caller.
        Try
            Return Await ParseResponse(respObj)
        Finally
            respObj.Close()
        End Try
    End Function

    ''' <summary>
    ''' Reads the whole body as UTF-8, and text that is not a JSON object gives bad_response. Ok is
    ''' true only when an ok field exists and converts to True. Otherwise the error field, or
    ''' unknown when it is absent, becomes the code: {"ok":false,"error":"seat_revoked"} yields Ok
    ''' False with ErrorCode seat_revoked.
    ''' </summary>
    Private Shared Async Function ParseResponse(resp As HttpWebResponse) As Task(Of ServerResponse)
        Dim text As String = ""
        Using sr As New StreamReader(resp.GetResponseStream(), Encoding.UTF8)
            text = Await sr.ReadToEndAsync()
        End Using

        Dim json As JObject = Nothing
        Try
            json = JObject.Parse(text)
        Catch
            Return New ServerResponse() With {.Ok = False, .ErrorCode = "bad_response"}
        End Try

        Dim ok As Boolean = False
        If json("ok") IsNot Nothing Then ok = CBool(json("ok"))

        If ok Then
            Return New ServerResponse() With {.Ok = True, .Json = json}
        End If

        Dim errCode As String = "unknown"
        If json("error") IsNot Nothing Then errCode = json("error").ToString()

        Return New ServerResponse() With {.Ok = False, .ErrorCode = errCode, .Json = json}
    End Function

End Class

End Namespace
