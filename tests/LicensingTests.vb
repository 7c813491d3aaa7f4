Imports System.IO
Imports System.Text
Imports System.Threading
Imports Dose_for_Excel
Imports Dose_for_Excel.Licensing
Imports Microsoft.Office.Tools.Ribbon

''' <summary>
''' Licensing and registration: the register form against the licence-server stand-in
''' (which always refuses), the state at load and on a gated tool, and the rules the state rests on.
''' </summary>
Public Class LicensingTests

    ''' <summary>The activate requests the stand-in has logged so far (tests/run.sh writes its output here).</summary>
    Private Shared Function ActivateRequests() As Integer
        Dim log = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "licence-server.log")
        Return File.ReadAllLines(log).Count(Function(l) l.Contains("/activate.php"))
    End Function

    ''' <summary>
    ''' Opens the register form as a gated tool does, types the key and presses Register (posted,
    ''' so a message box it shows at once is not inside the watcher's tick). The button closes the
    ''' dialog and its Async handler shows the message afterwards, on the UI thread's context as in
    ''' Excel. Returns the texts of the dialogs seen, each once.
    ''' </summary>
    Private Shared Function Register(key As String) As String()
        Dim unused = Host
        Dim context = SynchronizationContext.Current
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Dim typed = False
        Using d As New Dialogs(Function(f, s)
                                   Dim reg = TryCast(f, frmregister)
                                   If reg Is Nothing Then Return DialogResult.OK
                                   If typed Then Return reg.DialogResult
                                   typed = True
                                   reg.txtSN.Text = key
                                   reg.BeginInvoke(New Action(AddressOf reg.btnregister.PerformClick))
                                   Return DialogResult.None
                               End Function)
            Dim frm As New frmregister
            frm.ShowDialog()
            Dim until = Date.Now.AddSeconds(30)
            Do While d.Seen.Distinct().Count() < 2 AndAlso Date.Now < until
                Application.DoEvents()
                Thread.Sleep(20)
            Loop
            SynchronizationContext.SetSynchronizationContext(context)
            Return d.Seen.Distinct().ToArray()
        End Using
    End Function

    <Fact>
    Public Sub RegisterWithAKeyOfTheRightFormReachesTheServerAndSaysTheSerialIsNotValid()
        Dim before = ActivateRequests()
        Assert.Equal({"frmregister", "Serial Number is not valid"}, Register("ABCDE12345ABCDE12345ABCDE"))
        Assert.Equal(before + 1, ActivateRequests())
    End Sub

    <Fact>
    Public Sub RegisterWithAKeyOfTheWrongLengthIsCaughtBeforeAnyRequest()
        Dim before = ActivateRequests()
        Assert.Equal({"frmregister", "Serial Number is not valid"}, Register("ABCDE-12345"))
        Assert.Equal(before, ActivateRequests())
    End Sub

    <Fact>
    Public Sub RegisterWithTheServerStoppedSaysThereIsNoConnection()
        Dim server = Environment.GetEnvironmentVariable(ServerAddress.SettingName)
        Environment.SetEnvironmentVariable(ServerAddress.SettingName, "http://127.0.0.1:1")
        Try
            Assert.Equal({"frmregister", "No internet connection, connect to your internet"}, Register("ABCDE12345ABCDE12345ABCDE"))
        Finally
            Environment.SetEnvironmentVariable(ServerAddress.SettingName, server)
        End Try
    End Sub

    <Fact>
    Public Sub AtLoadTheStateIsUnlicensedSoAGatedToolOpensTheRegisterForm()
        Dim tool = Host.Ribbons(0).Tabs.SelectMany(Function(t) t.Groups).SelectMany(Function(g) g.Items) _
                       .OfType(Of RibbonButton)().Single(Function(b) b.Name = "btnfunctions")
        Assert.False(mprocedures.reading_layout)
        Using d As New Dialogs()
            tool.PerformClick()
            Assert.Equal({"frmregister"}, d.Seen)
        End Using
        Assert.False(mprocedures.reading_layout)
    End Sub

    <Fact>
    Public Sub ACertificateOfTheWrongFormIsRefused()
        Dim reason As String = Nothing
        Assert.Null(CertVerifier.VerifyAndParseDetailed("not a certificate", New String("0"c, 64), reason))
        Assert.Equal("bad_format", reason)
    End Sub

    <Fact>
    Public Sub ACertificateWithAForeignSignatureIsTampered()
        Dim fp = Fingerprint.ComputeCandidates()(0)
        Dim payload = Encoding.UTF8.GetBytes("{""v"":2,""key"":""ABCDE12345ABCDE12345ABCDE"",""fp"":""" & fp & """,""tier"":""pro"",""kid"":""ed25519-2026-05""," &
                                             """issued"":""2026-01-01T00:00:00Z"",""expires"":""2099-01-01T00:00:00Z""}")
        ' A signature of the right length that no key made.
        Dim cert = Convert.ToBase64String(payload) & "." & Convert.ToBase64String(New Byte(63) {})
        Try
            Assert.Equal(3, CertStore.WriteAll(cert))
            Assert.Equal(LicenseState.Tampered, LicenseManager.GetState())
            Dim reason As String = Nothing
            CertVerifier.VerifyAndParseDetailed(cert, fp, reason)
            Assert.Equal("bad_signature", reason)
        Finally
            CertStore.WipeAll()
        End Try
    End Sub

    <Fact>
    Public Sub TheClockGuardSaysRolledBackWhenTheClockIsBeforeTheCap()
        Assert.True(ClockGuard.IsClockRolledBack(DateTime.UtcNow.AddHours(2)))
        Assert.False(ClockGuard.IsClockRolledBack(DateTime.UtcNow))
    End Sub

End Class
