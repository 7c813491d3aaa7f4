Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.Win32

Namespace Licensing

    ''' <summary>
    ''' Keeps the signed licence certificate in three copies, the way ClockGuard and FpHints keep
    ''' their data: an HKCU registry value, a per-user file under %LOCALAPPDATA% and a roaming file
    ''' under %APPDATA%. Each copy is the certificate wrapped with DPAPI (LocalMachine scope, fixed
    ''' entropy) and Base64-encoded. A deleted copy is put back from the others (SyncMissing). The
    ''' store only holds the text: CertVerifier decides whether it counts.
    ''' </summary>
    Public NotInheritable Class CertStore

        Private Const AppFolderName As String = "Dose for Excel"
        Private Const RegistryPath As String = "Software\Microsoft\Office\Excel\Settings"
        Private Const RegistryValue As String = "OfficeLicenseCacheV2"
        Private Const CertFileName As String = "license.dat"

        ''' <summary>
        ''' Writes and reads must use identical entropy, or every stored copy fails to unprotect.
        ''' </summary>
        Private Shared ReadOnly s_Entropy As Byte() =
            Encoding.UTF8.GetBytes("DFE-cert-store-v2-entropy")

        ''' <summary>
        ''' Outcome of the last ReadAny: -1 not read yet in this process, 0 no copy present, 1 a copy
        ''' was read, 2 copies are present but none could be unwrapped.
        ''' </summary>
        Private Shared s_LastReadOutcome As Integer = -1

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Returns the first copy that unwraps, in the order registry, local file, roaming file, or
        ''' "" when there is none.
        ''' </summary>
        Public Shared Function ReadAny() As String
            Dim present As Boolean = False
            For i As Integer = 0 To 2
                Dim raw As String = ReadRaw(i)
                If String.IsNullOrEmpty(raw) Then Continue For
                present = True
                Dim cert As String = Unwrap(raw)
                If Not String.IsNullOrEmpty(cert) Then
                    s_LastReadOutcome = 1
                    Return cert
                End If
            Next
            s_LastReadOutcome = If(present, 2, 0)
            Return ""
        End Function

        Public Shared Function LastReadOutcome() As Integer
            Return s_LastReadOutcome
        End Function

        ''' <summary>
        ''' Writes the certificate to all three copies and returns how many writes succeeded (0 when
        ''' it cannot be wrapped). Each write fails independently.
        ''' </summary>
        Public Shared Function WriteAll(cert As String) As Integer
            Dim wrapped As String = Wrap(cert)
            If String.IsNullOrEmpty(wrapped) Then Return 0
            Dim count As Integer = 0
            For i As Integer = 0 To 2
                If WriteRaw(i, wrapped) Then count += 1
            Next
            Return count
        End Function

        ''' <summary>
        ''' Rewrites every copy that does not hold this certificate (deleted, unreadable or stale).
        ''' Copies that already hold it are not touched.
        ''' </summary>
        Public Shared Sub SyncMissing(cert As String)
            If String.IsNullOrEmpty(cert) Then Return
            Dim wrapped As String = Nothing
            For i As Integer = 0 To 2
                If String.Equals(Unwrap(ReadRaw(i)), cert, StringComparison.Ordinal) Then Continue For
                If wrapped Is Nothing Then wrapped = Wrap(cert)
                If String.IsNullOrEmpty(wrapped) Then Return
                WriteRaw(i, wrapped)
            Next
        End Sub

        ''' <summary>
        ''' Removes every copy, and the fingerprint hints, so the next activation on this machine
        ''' starts from a clean slate. The clock guard's timestamps stay.
        ''' </summary>
        Public Shared Sub WipeAll()
            Try
                Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(RegistryPath, True)
                    If key IsNot Nothing Then key.DeleteValue(RegistryValue, False)
                End Using
            Catch
            End Try
            For Each p As String In {FilePath(Environment.SpecialFolder.LocalApplicationData),
                                     FilePath(Environment.SpecialFolder.ApplicationData)}
                Try
                    If File.Exists(p) Then File.Delete(p)
                Catch
                End Try
            Next
            FpHints.Wipe()
        End Sub

        ' --- The three copies: 0 registry, 1 local file, 2 roaming file ---

        Private Shared Function FilePath(folder As Environment.SpecialFolder) As String
            Return Path.Combine(Environment.GetFolderPath(folder), AppFolderName, CertFileName)
        End Function

        Private Shared Function ReadRaw(copy As Integer) As String
            Try
                If copy = 0 Then
                    Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(RegistryPath, False)
                        If key Is Nothing Then Return ""
                        Dim v As Object = key.GetValue(RegistryValue, Nothing)
                        If v Is Nothing Then Return ""
                        Return v.ToString()
                    End Using
                End If
                Dim p As String = FilePath(If(copy = 1, Environment.SpecialFolder.LocalApplicationData,
                                              Environment.SpecialFolder.ApplicationData))
                If Not File.Exists(p) Then Return ""
                Return File.ReadAllText(p).Trim()
            Catch
                Return ""
            End Try
        End Function

        Private Shared Function WriteRaw(copy As Integer, wrapped As String) As Boolean
            Try
                If copy = 0 Then
                    Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(RegistryPath)
                        If key Is Nothing Then Return False
                        key.SetValue(RegistryValue, wrapped, RegistryValueKind.String)
                    End Using
                    Return True
                End If
                Dim p As String = FilePath(If(copy = 1, Environment.SpecialFolder.LocalApplicationData,
                                              Environment.SpecialFolder.ApplicationData))
                Directory.CreateDirectory(Path.GetDirectoryName(p))
                File.WriteAllText(p, wrapped)
                Return True
            Catch
                Return False
            End Try
        End Function

        '--- DPAPI wrapping (LocalMachine scope, fixed entropy) -----------

        Private Shared Function Wrap(cert As String) As String
            Try
                Return Convert.ToBase64String(ProtectedData.Protect(
                    Encoding.UTF8.GetBytes(cert), s_Entropy, DataProtectionScope.LocalMachine))
            Catch
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' A copy from another machine, written with other entropy or corrupted gives "".
        ''' </summary>
        Private Shared Function Unwrap(raw As String) As String
            If String.IsNullOrEmpty(raw) Then Return ""
            Try
                Return Encoding.UTF8.GetString(ProtectedData.Unprotect(
                    Convert.FromBase64String(raw), s_Entropy, DataProtectionScope.LocalMachine))
            Catch
                Return ""
            End Try
        End Function

    End Class

End Namespace
