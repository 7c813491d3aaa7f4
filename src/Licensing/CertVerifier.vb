' Checks a signed license certificate string made of a base64 payload, one dot, and a base64
' signature, and turns it into a VerifiedCert. The single-fingerprint VerifyAndParseDetailed runs
' a fixed gate: the Ed25519 signature over the decoded payload bytes, the JSON parse, the key id
' and fingerprint checks, then the cert and trial expiry checks. It sets a reason code at the
' first step that fails. The list overload calls it once per candidate fingerprint, and
' VerifyAndParse calls it and drops the reason. Payload dates are parsed with the invariant
' culture and treated as UTC.
Imports System.IO
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Org.BouncyCastle.Crypto.Parameters
Imports Org.BouncyCastle.Crypto.Signers

Namespace Licensing

    ''' <summary>
    ''' Only VerifyAndParseDetailed fills this holder, after the payload parses; the computed
    ''' properties read the clock each time they are read.
    ''' </summary>
    Public Class VerifiedCert
        Public Property Version As Integer
        Public Property LicenseKey As String
        Public Property Fingerprint As String
        Public Property Tier As String
        Public Property IssuedUtc As DateTime
        Public Property ExpiresUtc As DateTime
        Public Property SeatIndex As Integer
        Public Property SeatsMax As Integer
        Public Property KeyId As String
        Public Property TrialStarted As DateTime?
        Public Property TrialExpires As DateTime?

        Public ReadOnly Property IsTrial As Boolean
            Get
                ' The compare ignores case, so "Trial" or "TRIAL" also count; a null Tier gives
                ' False.
                Return String.Equals(Tier, "trial", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property

        Public ReadOnly Property DaysUntilExpiry As Integer
            Get
                ' Floor rounds toward negative infinity: 1.9 days left gives 1, and half a day
                ' past expiry (-0.5) gives -1, so any negative result means expired.
                Return CInt(Math.Floor((ExpiresUtc - DateTime.UtcNow).TotalDays))
            End Get
        End Property

        Public ReadOnly Property IsTrialExpired As Boolean
            Get
                ' A trial cert with no TrialExpires never counts as expired here; only the cert
                ' expiry applies to it.
                Return IsTrial AndAlso TrialExpires.HasValue AndAlso DateTime.UtcNow > TrialExpires.Value
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Verifies a cert blob (payload_b64.sig_b64) against the baked-in
    ''' Ed25519 public key. On success returns the verified payload fields.
    ''' </summary>
    Public NotInheritable Class CertVerifier

        ''' <summary>
        ''' HexToBytes turns this into bytes on every verification; the key object reads 32 bytes
        ''' from offset 0.
        ''' </summary>
        Private Const PublicKeyHex As String = "d795435e5cd54489105ed2ae0594041e6cb3dfae9d0e3da4c4f07c4bad299e5c"
        ''' <summary>
        ''' The payload's kid must equal this; a missing kid becomes an empty string and is rejected
        ''' as bad_kid.
        ''' </summary>
        Private Const ExpectedKid As String = "ed25519-2026-05"

        ' Date formats tried for issued/expires.
        Private Shared ReadOnly s_UtcFormats As String() = New String() {
            "yyyy-MM-dd'T'HH:mm:ss'Z'",
            "yyyy-MM-dd'T'HH:mm:ssK",
            "yyyy-MM-dd'T'HH:mm:ss",
            "yyyy-MM-dd HH:mm:ss"}

        ''' <summary>
        ''' The constructor is private because the class exposes only shared members.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Returns verified cert if signature is valid AND fingerprint matches.
        ''' Returns Nothing on any failure.
        ''' </summary>
        Public Shared Function VerifyAndParse(wire As String, currentFp As String) As VerifiedCert
            ' The reason code is thrown away; callers that need it use VerifyAndParseDetailed.
            Dim r As String = Nothing
            Return VerifyAndParseDetailed(wire, currentFp, r)
        End Function

        ''' <summary>
        ''' Multi-FP path: try each candidate fingerprint in turn. The first
        ''' fingerprint that yields a valid cert wins. Any failure other than
        ''' fp_mismatch stops the search. If none match, returns Nothing and
        ''' matchedFp stays Nothing.
        ''' </summary>
        Public Shared Function VerifyAndParseDetailed(
            wire As String, candidateFps As List(Of String), ByRef reason As String, ByRef matchedFp As String) As VerifiedCert
            matchedFp = Nothing
            reason = "bad_format"
            ' A missing or empty list reports bad_format without looking at the wire string.
            If candidateFps Is Nothing OrElse candidateFps.Count = 0 Then Return Nothing
            For Each fp In candidateFps
                Dim inner As String = Nothing
                Dim parsed = VerifyAndParseDetailed(wire, fp, inner)
                If parsed IsNot Nothing Then
                    matchedFp = fp
                    reason = inner
                    Return parsed
                End If
                ' Signature, payload and kid failures come before the fingerprint compare, so
                ' every candidate would fail the same way. Expiry failures only happen after the
                ' cert's single fingerprint matched this candidate, so later candidates could only
                ' mismatch.
                If inner <> "fp_mismatch" Then
                    reason = inner
                    Return Nothing
                End If
                ' When every candidate mismatches, the reason stays fp_mismatch from the last
                ' attempt.
                reason = inner
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Gate: Ed25519 signature -> payload parse -> kid and fingerprint match -> expiry checks.
        ''' Sets reason: ok | bad_format | bad_signature | bad_payload | bad_kid | fp_mismatch | expired | trial_expired.
        ''' </summary>
        Public Shared Function VerifyAndParseDetailed(wire As String, currentFp As String, ByRef reason As String) As VerifiedCert
            ' This default is set first so every early return before the signature check reports
            ' bad_format.
            reason = "bad_format"
            If String.IsNullOrEmpty(wire) Then Return Nothing
            ' Exactly one dot is allowed: "a.b" passes, while "a.b.c" or no dot is rejected. "a."
            ' passes here but fails the signature length check.
            Dim dot As String() = wire.Split("."c)
            If dot.Length <> 2 Then Return Nothing

            ' --- Step 1: Ed25519 signature ---
            Dim payloadBytes As Byte()
            Dim signatureBytes As Byte()
            ' Invalid base64 in either part throws and is reported as bad_format.
            Try
                payloadBytes = Convert.FromBase64String(dot(0))
                signatureBytes = Convert.FromBase64String(dot(1))
            Catch ex As Exception
                Return Nothing
            End Try
            ' Ed25519 signatures are 64 bytes, so any other length is rejected before the key is
            ' built.
            If signatureBytes Is Nothing OrElse signatureBytes.Length <> 64 Then Return Nothing

            Dim pubBytes As Byte() = HexToBytes(PublicKeyHex)
            Try
                Dim verifier As New Ed25519Signer()
                Dim pubKey As New Ed25519PublicKeyParameters(pubBytes, 0)
                ' False puts the signer in verify mode; the signature covers the decoded payload
                ' bytes, not the base64 text.
                verifier.Init(False, pubKey)
                verifier.BlockUpdate(payloadBytes, 0, payloadBytes.Length)
                If Not verifier.VerifySignature(signatureBytes) Then
                    reason = "bad_signature"
                    Return Nothing
                End If
            Catch ex As Exception
                ' Exceptions from building the key or verifying are reported as bad_signature too.
                reason = "bad_signature"
                Return Nothing
            End Try

            ' --- Step 2: payload deserialize ---
            ' DateParseHandling=None keeps Issued/Expires as raw strings.
            ' Default would parse dates to DateTime in invariant culture,
            ' normalizing 'Z' and fractional seconds before our format probe.
            Dim payloadJson As String = Encoding.UTF8.GetString(payloadBytes)
            Dim payload As JObject
            Try
                Using sr As New StringReader(payloadJson)
                    Using jr As New JsonTextReader(sr)
                        jr.DateParseHandling = DateParseHandling.None
                        payload = JObject.Load(jr)
                    End Using
                End Using
            Catch ex As Exception
                reason = "bad_payload"
                Return Nothing
            End Try

            ' fp, tier, issued and expires are read without a presence check, so a missing one
            ' throws inside this Try and becomes bad_payload. key, seat_index, seats_max and kid
            ' fall back to "" or 0.
            Dim cert As New VerifiedCert()
            Try
                cert.Version = CInt(payload("v"))
                cert.LicenseKey = If(payload("key") Is Nothing, "", payload("key").ToString())
                cert.Fingerprint = payload("fp").ToString()
                cert.Tier = payload("tier").ToString()
                cert.SeatIndex = If(payload("seat_index") Is Nothing, 0, CInt(payload("seat_index")))
                cert.SeatsMax = If(payload("seats_max") Is Nothing, 0, CInt(payload("seats_max")))
                cert.KeyId = If(payload("kid") Is Nothing, "", payload("kid").ToString())
                cert.IssuedUtc = ParseUtc(payload("issued").ToString())
                cert.ExpiresUtc = ParseUtc(payload("expires").ToString())
                ' An explicit JSON null is treated like an absent field and leaves the nullable
                ' property unset.
                If payload("trial_started") IsNot Nothing AndAlso
                   payload("trial_started").Type <> JTokenType.Null Then
                    ' Only a bare date is accepted; a value with a time part throws and becomes
                    ' bad_payload.
                    cert.TrialStarted = ParseDateOnlyUtc(payload("trial_started").ToString())
                End If
                If payload("trial_expires") IsNot Nothing AndAlso
                   payload("trial_expires").Type <> JTokenType.Null Then
                    cert.TrialExpires = ParseDateOnlyUtc(payload("trial_expires").ToString())
                End If
            Catch ex As Exception
                reason = "bad_payload"
                Return Nothing
            End Try

            ' --- Step 3: kid + fingerprint match ---
            If cert.KeyId <> ExpectedKid Then
                reason = "bad_kid"
                Return Nothing
            End If
            ' A wrong-length fingerprint counts as a payload fault rather than fp_mismatch, so the
            ' multi-candidate search stops on it.
            If String.IsNullOrEmpty(cert.Fingerprint) OrElse cert.Fingerprint.Length <> 64 Then
                reason = "bad_payload"
                Return Nothing
            End If
            ' Every character is compared before the answer is given; a null currentFp gives
            ' fp_mismatch.
            If Not ConstantTimeEquals(cert.Fingerprint, currentFp) Then
                reason = "fp_mismatch"
                Return Nothing
            End If

            ' --- Step 4: cert wall-clock expiry ---
            ' Rejects certs whose expiry time has passed.
            If DateTime.UtcNow > cert.ExpiresUtc Then
                ' This runs only after the fingerprint matched, so an expired cert for a different
                ' fingerprint reports fp_mismatch instead.
                reason = "expired"
                Return Nothing
            End If

            ' --- Step 5: trial_expires backstop ---
            ' Tier=trial may carry a trial_expires date, enforced
            ' independently of cert.expires. Skipped for other tiers
            ' (IsTrialExpired returns False when Tier <> "trial").
            If cert.IsTrialExpired Then
                reason = "trial_expired"
                Return Nothing
            End If

            ' The cert is returned only after every step above has passed.
            reason = "ok"
            Return cert
        End Function

        ''' <summary>
        ''' Exact formats are tried first. Anything else goes to DateTime.Parse, which throws on
        ''' text it cannot read, and the caller reports that as bad_payload.
        ''' </summary>
        Private Shared Function ParseUtc(s As String) As DateTime
            ' Primary path: the known formats.
            Dim result As DateTime
            ' AssumeUniversal treats a string with no zone as UTC, and AdjustToUniversal converts
            ' offsets: 10:00:00 at +02:00 becomes 08:00:00 UTC.
            If DateTime.TryParseExact(s, s_UtcFormats, Globalization.CultureInfo.InvariantCulture,
                                      Globalization.DateTimeStyles.AdjustToUniversal Or Globalization.DateTimeStyles.AssumeUniversal,
                                      result) Then
                Return result
            End If
            ' Fallback: general invariant-culture parse, assuming UTC.
            Return DateTime.Parse(s, Globalization.CultureInfo.InvariantCulture,
                                  Globalization.DateTimeStyles.AdjustToUniversal Or Globalization.DateTimeStyles.AssumeUniversal)
        End Function

        ' trial_started / trial_expires are date-only strings
        ' (yyyy-MM-dd, no time). Anchored at UTC midnight.
        Private Shared Function ParseDateOnlyUtc(s As String) As DateTime
            ' The result is midnight UTC. Because IsTrialExpired uses a strict greater-than, a
            ' trial_expires of day D counts as expired from the first tick after 00:00:00 UTC on
            ' D.
            Return DateTime.ParseExact(s, "yyyy-MM-dd",
                                       Globalization.CultureInfo.InvariantCulture,
                                       Globalization.DateTimeStyles.AdjustToUniversal Or
                                       Globalization.DateTimeStyles.AssumeUniversal)
        End Function

        ''' <summary>
        ''' Spaces and dashes are removed before decoding; an odd remaining length returns an empty
        ''' array.
        ''' </summary>
        Private Shared Function HexToBytes(hex As String) As Byte()
            If hex Is Nothing Then Return New Byte() {}
            Dim s = hex.Trim().Replace(" ", "").Replace("-", "")
            If s.Length Mod 2 <> 0 Then Return New Byte() {}
            ' A VB array declaration gives the upper bound, so 64 hex characters produce 32 bytes.
            Dim result(s.Length \ 2 - 1) As Byte
            For i As Integer = 0 To result.Length - 1
                result(i) = Byte.Parse(s.Substring(i * 2, 2), Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture)
            Next
            Return result
        End Function

        ''' <summary>
        ''' Unequal lengths return at once. Otherwise the XOR of each pair of character codes is
        ''' ORed into diff, so the loop runs the full length whatever the position of the first
        ''' difference.
        ''' </summary>
        Private Shared Function ConstantTimeEquals(a As String, b As String) As Boolean
            If a Is Nothing OrElse b Is Nothing Then Return False
            If a.Length <> b.Length Then Return False
            Dim diff As Integer = 0
            For i As Integer = 0 To a.Length - 1
                diff = diff Or (Asc(a(i)) Xor Asc(b(i)))
            Next
            Return diff = 0
        End Function

    End Class

End Namespace
