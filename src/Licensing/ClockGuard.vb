Imports System.IO
Imports System.Security.Cryptography
Imports System.Security.Principal
Imports System.Text
Imports Microsoft.Win32

Namespace Licensing

    ''' <summary>
    ''' Anti-clock-rollback timestamp tracking using several sources:
    ''' cap = max(registry, local_file, shared_file, cert_issued_at). Each
    ''' source is best-effort; a deleted source falls back to the rest.
    ''' Three locations: per-user HKCU registry, per-user local file, and
    ''' machine-wide shared file so per-user deletion is detected by other
    ''' Windows users on the same machine.
    ''' </summary>
    Public NotInheritable Class ClockGuard

        Private Const AppFolderName As String = "Dose for Excel"
        Private Const RegistryPath As String = "Software\Microsoft\Office\Excel\Settings"
        Private Const RegistryValue As String = "OfficeCacheTimestampV2"
        Private Const LocalFileName As String = ".last_seen.dat"
        Private Const SharedFileSuffix As String = ".lastseen"

        ''' <summary>
        ''' Writes and reads must use identical entropy. Any change makes every stored value fail to
        ''' unprotect, read as MinValue, and stop counting toward the cap.
        ''' </summary>
        Private Shared ReadOnly s_Entropy As Byte() =
            Encoding.UTF8.GetBytes("DFE-clock-guard-v2-entropy")

        ' 1-hour tolerance window so normal sub-hour clock drift across
        ' reboots does not trip the rollback detector.
        Private Shared ReadOnly s_Tolerance As TimeSpan = TimeSpan.FromHours(1)

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Per-user gate: returns true if current system clock is materially
        ''' earlier than the latest of the recorded timestamps.
        ''' </summary>
        Public Shared Function IsClockRolledBack(certIssuedUtc As DateTime) As Boolean
            Dim now As DateTime = DateTime.UtcNow
            ' The cert issue time is the lowest possible cap, so a clock set before issue time is
            ' detected even if every stored source is gone.
            Dim cap As DateTime = certIssuedUtc

            Dim reg = ReadRegistryTime()
            ' Unreadable or absent sources return MinValue and never raise the cap.
            If reg > cap Then cap = reg

            Dim localFile = ReadLocalFileTime()
            If localFile > cap Then cap = localFile

            Dim sharedFile = ReadSharedFileTime()
            If sharedFile > cap Then cap = sharedFile

            ' For example, with a cap of 12:00, a clock at 11:30 passes and a clock at 10:59 is
            ' reported as rolled back.
            Return now < cap - s_Tolerance
        End Function

        ''' <summary>
        ''' Overwrite all writable sources with current UTC time.
        ''' </summary>
        Public Shared Sub RecordCurrentTime()
            ' One value goes to all three sources so they agree. Each write fails independently,
            ' so one blocked location does not stop the others.
            Dim t As DateTime = DateTime.UtcNow
            Try
                WriteRegistryTime(t)
            Catch
            End Try
            Try
                WriteLocalFileTime(t)
            Catch
            End Try
            Try
                WriteSharedFileTime(t)
            Catch
            End Try
        End Sub

        ' --- Registry primitives ---------------------------------------

        Private Shared Function ReadRegistryTime() As DateTime
            Try
                ' Opened read-only. A missing key or value means nothing was recorded yet.
                Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(RegistryPath, False)
                    If key Is Nothing Then Return DateTime.MinValue
                    Dim v As Object = key.GetValue(RegistryValue, Nothing)
                    If v Is Nothing Then Return DateTime.MinValue
                    Dim ms As Long = Convert.ToInt64(v)
                    If ms <= 0 Then Return DateTime.MinValue
                    Return UnixMsToDateTime(ms)
                End Using
            Catch
                Return DateTime.MinValue
            End Try
        End Function

        Private Shared Sub WriteRegistryTime(t As DateTime)
            Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(RegistryPath)
                If key Is Nothing Then Return
                Dim ms As Long = DateTimeToUnixMs(t)
                ' Stored as a QWORD of Unix milliseconds, which ReadRegistryTime reads back
                ' through Convert.ToInt64.
                key.SetValue(RegistryValue, CType(ms, Object), RegistryValueKind.QWord)
            End Using
        End Sub

        ' --- Local-file primitives (per-user) --------------------------

        Private Shared Function LocalFilePath() As String
            Dim dir As String = Path.Combine(
                Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
                AppFolderName)
            Return Path.Combine(dir, LocalFileName)
        End Function

        Private Shared Function ReadLocalFileTime() As DateTime
            Dim p As String = LocalFilePath()
            If Not File.Exists(p) Then Return DateTime.MinValue
            Return UnwrapToTime(File.ReadAllBytes(p))
        End Function

        Private Shared Sub WriteLocalFileTime(t As DateTime)
            Dim p As String = LocalFilePath()
            Directory.CreateDirectory(Path.GetDirectoryName(p))
            File.WriteAllBytes(p, WrapTime(t))
        End Sub

        ' --- Shared-file primitives (machine-wide, per-user filename) --

        Private Shared Function SharedFilePath() As String
            Dim dir As String = Path.Combine(
                Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData),
                AppFolderName,
                "seats")
            ' Each user gets a file in the machine-wide folder, named by a SID hash, so users
            ' never overwrite one another.
            Return Path.Combine(dir, UserSidSha1() & SharedFileSuffix)
        End Function

        Private Shared Function ReadSharedFileTime() As DateTime
            Dim p As String = SharedFilePath()
            If Not File.Exists(p) Then Return DateTime.MinValue
            Return UnwrapToTime(File.ReadAllBytes(p))
        End Function

        Private Shared Sub WriteSharedFileTime(t As DateTime)
            Dim p As String = SharedFilePath()
            Directory.CreateDirectory(Path.GetDirectoryName(p))
            File.WriteAllBytes(p, WrapTime(t))
        End Sub

        '--- DPAPI wrapping (LocalMachine scope, fixed entropy) -----------

        Private Shared Function WrapTime(t As DateTime) As Byte()
            ' The plaintext is the 8-byte Int64 in machine byte order. LocalMachine scope ties the
            ' blob to this machine, so a file copied from another machine fails to unprotect and
            ' reads as MinValue.
            Return ProtectedData.Protect(
                BitConverter.GetBytes(DateTimeToUnixMs(t)),
                s_Entropy,
                DataProtectionScope.LocalMachine)
        End Function

        Private Shared Function UnwrapToTime(wrapped As Byte()) As DateTime
            If wrapped Is Nothing OrElse wrapped.Length = 0 Then Return DateTime.MinValue
            Try
                Dim bytes As Byte() = ProtectedData.Unprotect(
                    wrapped,
                    s_Entropy,
                    DataProtectionScope.LocalMachine)
                ' Fewer than 8 bytes cannot hold the Int64, and zero or negative values are
                ' treated as absent.
                If bytes Is Nothing OrElse bytes.Length < 8 Then Return DateTime.MinValue
                Dim ms As Long = BitConverter.ToInt64(bytes, 0)
                If ms <= 0 Then Return DateTime.MinValue
                Return UnixMsToDateTime(ms)
            Catch
                ' File tampered or written with different entropy.
                Return DateTime.MinValue
            End Try
        End Function

        ' --- UTC <-> Unix milliseconds ---------------------------------

        Private Shared Function UnixMsToDateTime(ms As Long) As DateTime
            Dim epoch As DateTime = New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
            ' Sub-millisecond precision is lost on a round trip, which is negligible against the
            ' one-hour tolerance.
            Return epoch.AddMilliseconds(CDbl(ms))
        End Function

        Private Shared Function DateTimeToUnixMs(t As DateTime) As Long
            Dim epoch As DateTime = New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
            ' ToUniversalTime treats Unspecified as local time. Callers here pass DateTime.UtcNow,
            ' which is already Utc, so nothing shifts.
            Return CLng((t.ToUniversalTime() - epoch).TotalMilliseconds)
        End Function

        ' --- SHA-1 of WindowsIdentity.GetCurrent().User.Value ----------

        ' SHA-1 hex of the current user's SID; one filename per machine
        ' user. Falls back to the user name if the identity cannot be read.
        Private Shared Function UserSidSha1() As String
            ' Hashing keeps the raw SID out of the file name. A 20-byte SHA-1 gives 40 hex
            ' characters.
            Dim sid As String = ""
            Try
                Dim wi As WindowsIdentity = WindowsIdentity.GetCurrent()
                If wi IsNot Nothing AndAlso wi.User IsNot Nothing Then sid = wi.User.Value
            Catch
                sid = Environment.UserName
            End Try

            Using sha As SHA1 = SHA1.Create()
                Dim hash As Byte() = sha.ComputeHash(Encoding.UTF8.GetBytes(sid))
                Dim sb As New StringBuilder(hash.Length * 2)
                For Each b As Byte In hash
                    sb.Append(b.ToString("x2"))
                Next
                Return sb.ToString()
            End Using
        End Function

    End Class

End Namespace
