Imports System.Security.Cryptography
Imports System.Text
Imports System.Management
Imports System.Security.Principal
Imports Microsoft.Win32

Namespace Licensing
    Public NotInheritable Class Fingerprint
        ' Placeholder / generic-default values that some OEM BIOSes ship instead of a
        ' unique serial. Treated as empty stab inputs.
        Private Shared ReadOnly s_Placeholders() As String = {
            "", "0", "00000000-0000-0000-0000-000000000000", "FFFFFFFF-FFFF-FFFF-FFFF-FFFFFFFFFFFF",
            "to be filled by o.e.m.", "to be filled by o.e.m", "default string",
            "none", "system serial number", "not specified", "not available", "no enclosure",
            "chassis manufacture", "oem", "n/a", "na", "unknown"
        }

        Private Sub New()
        End Sub

        ''' Compute the machine fingerprint.
        '''
        ''' Components:
        '''   - A: HKLM MachineGuid from registry
        '''   - B: current-user SID (binds license to the OS user, not just the box)
        '''   - Stab1: SMBIOS UUID from Win32_ComputerSystemProduct
        '''   - Stab2: Win32_BaseBoard.SerialNumber (motherboard serial)
        '''
        ''' <summary>
        ''' Compute the candidate set of fingerprint hashes.
        ''' Each stab input contributes its resolved value, its last-known-good
        ''' value and a blank; every combination is hashed, resolved values first,
        ''' de-duplicated. The all-blank combination is the two-anchor A|B||| hash.
        ''' </summary>
        Public Shared Function ComputeCandidates() As List(Of String)
            Dim machineGuid As String = Nothing
            Dim userSid As String = Nothing
            Dim stab1 As String = Nothing
            Dim stab2 As String = Nothing
            ReadInputs(machineGuid, userSid, stab1, stab2)

            Dim rememberedStab1 As String = ""
            Dim rememberedStab2 As String = ""
            ' ReadInputs has just run Resolve, which copies a present value into the cache or a
            ' cached value into a blank one. Unless Resolve threw, these remembered values equal
            ' the resolved ones, so each option set shrinks to the value plus blank.
            FpHints.Remembered(rememberedStab1, rememberedStab2)

            ' Per-input option sets — prefer resolved, then last-known-good, then
            ' blank as a last-resort safety net (for boards whose stab probe is
            ' only sometimes returning a value).
            Dim s1Options As List(Of String) = OptionsFor(stab1, rememberedStab1)
            Dim s2Options As List(Of String) = OptionsFor(stab2, rememberedStab2)

            Dim list As New List(Of String)
            ' This loop hashes at most 3 x 3 = 9 combinations. The first entry uses both resolved
            ' values, so it matches Compute when both reads return the same inputs.
            For Each s1In As String In s1Options
                For Each s2In As String In s2Options
                    AddCandidate(list, machineGuid, userSid, s1In, s2In)
                Next
            Next
            Return list
        End Function

        Private Shared Function OptionsFor(resolved As String, remembered As String) As List(Of String)
            Dim l As New List(Of String)
            ' The resolved value is added even when blank, so option order is resolved,
            ' remembered, blank. For example, "ABC" with remembered "XYZ" gives {"ABC", "XYZ",
            ' ""}, and "" with remembered "XYZ" gives {"", "XYZ"}.
            If Not l.Contains(If(resolved, "")) Then l.Add(If(resolved, ""))
            If Not String.IsNullOrEmpty(remembered) AndAlso Not l.Contains(remembered) Then l.Add(remembered)
            If Not l.Contains("") Then l.Add("")
            Return l
        End Function

        Public Shared Function Compute() As String
            Dim machineGuid As String = Nothing
            Dim userSid As String = Nothing
            Dim stab1 As String = Nothing
            Dim stab2 As String = Nothing
            ReadInputs(machineGuid, userSid, stab1, stab2)
            Return BuildHash(machineGuid, userSid, stab1, stab2)
        End Function

        ''' <summary>
        ''' Machine ID: hash of the MachineGuid (plus a hostname fallback for the
        ''' missing-guid case). Independent of the user SID and of the hardware
        ''' stab inputs.
        ''' </summary>
        Public Shared Function ComputeMachineId() As String
            Dim guid As String = ReadMachineGuid()
            If String.IsNullOrEmpty(guid) Then
                ' Rare — last-resort fallback so we always return a stable hash.
                guid = "no-machine-guid|" & Environment.MachineName
            End If
            ' This prefix differs from the fingerprint prefix, so a machine ID never equals a
            ' fingerprint hash.
            Return Sha256Hex("DFE-MID-v1|" & guid)
        End Function

        Private Shared Sub ReadInputs(ByRef machineGuid As String,
                                      ByRef userSid As String,
                                      ByRef stab1 As String,
                                      ByRef stab2 As String)
            machineGuid = ReadMachineGuid()
            userSid = ReadUserSid()
            ' Placeholder serials are blanked before Resolve sees them, so a placeholder is
            ' treated like a failed read and is never recorded as a hint.
            stab1 = NormalizeOrEmpty(ReadWmi("Win32_ComputerSystemProduct", "UUID"))
            stab2 = NormalizeOrEmpty(ReadWmi("Win32_BaseBoard", "SerialNumber"))

            ' Hint cascade: substitute a previously-recorded value for any
            ' fingerprint input that today came back empty/placeholder (recovers
            ' from a transiently empty probe — e.g. slow WMI on cold boot), and
            ' record whatever IS here as the latest truth so a later transient
            ' blank is recoverable next time. Stale-but-present hints are never
            ' imposed — see FpHints.
            FpHints.Resolve(stab1, stab2)

            ' No MachineGuid. Collapse to a per-hostname-and-user bucket.
            If String.IsNullOrEmpty(machineGuid) Then
                ' This fallback includes the user SID, unlike the ComputeMachineId fallback, so
                ' two users on a machine without a MachineGuid still get different fingerprints.
                machineGuid = "no-machine-guid|" & Environment.MachineName & "|" & userSid
            End If
        End Sub

        Private Shared Function BuildHash(machineGuid As String,
                                          userSid As String,
                                          stab1 As String,
                                          stab2 As String) As String
            ' The prefix, field order and separators feed every stored hash, and changing any of
            ' them changes every fingerprint. Blank fields keep their separators, so two unknown
            ' stabs hash "DFE-FP-v2|guid|sid||".
            Return Sha256Hex("DFE-FP-v2|" & machineGuid & "|" & userSid & "|" & stab1 & "|" & stab2)
        End Function

        Private Shared Sub AddCandidate(list As List(Of String),
                                        machineGuid As String,
                                        userSid As String,
                                        stab1 As String,
                                        stab2 As String)
            Dim h As String = BuildHash(machineGuid, userSid, stab1, stab2)
            ' Duplicates arise when option values coincide. With both stab inputs blank, the loop
            ' yields a single hash.
            If Not list.Contains(h) Then list.Add(h)
        End Sub

        ''' Quality descriptor for diagnostics — "anchor+2", "anchor+1",
        ''' "anchor_only", "no_anchor". Not used for credentialing.
        Public Shared Function Quality() As String
            Dim hasA As Boolean = Not String.IsNullOrEmpty(ReadMachineGuid())
            Dim s1Ok As Boolean = Not String.IsNullOrEmpty(NormalizeOrEmpty(ReadWmi("Win32_ComputerSystemProduct", "UUID")))
            Dim s2Ok As Boolean = Not String.IsNullOrEmpty(NormalizeOrEmpty(ReadWmi("Win32_BaseBoard", "SerialNumber")))
            ' The WMI reads above run even when this returns. Quality reads WMI directly and
            ' applies no hints, so it can report a lower grade than the fingerprint actually uses.
            If Not hasA Then Return "no_anchor"
            Dim n As Integer = 0
            If s1Ok Then n += 1
            If s2Ok Then n += 1
            Select Case n
                Case 2 : Return "anchor+2"
                Case 1 : Return "anchor+1"
                Case Else : Return "anchor_only"
            End Select
        End Function

        Private Shared Function ReadMachineGuid() As String
            Dim hklm As RegistryKey = Nothing
            Dim key As RegistryKey = Nothing
            Try
                ' The 64-bit view is requested so a 32-bit host process reads the same MachineGuid
                ' as a 64-bit one.
                hklm = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
                key = hklm.OpenSubKey("SOFTWARE\Microsoft\Cryptography", False)
                If key Is Nothing Then Return ""
                Dim val = key.GetValue("MachineGuid", Nothing)
                If val Is Nothing Then Return ""
                Return val.ToString().Trim()
            Catch ex As Exception
                Return ""
            Finally
                If Not key Is Nothing Then key.Close()
                If Not hklm Is Nothing Then hklm.Close()
            End Try
        End Function

        Private Shared Function ReadUserSid() As String
            Try
                Dim id = WindowsIdentity.GetCurrent()
                ' With no user SID this gives "", which still leaves an empty field in the hash.
                If id Is Nothing OrElse id.User Is Nothing Then Return ""
                Return id.User.Value
            Catch ex As Exception
                Return ""
            End Try
        End Function

        Private Shared Function ReadWmi(className As String, propertyName As String) As String
            Try
                ' This is a late-bound COM call. Any failure to create, connect or query lands in
                ' the catch and reads as "".
                Dim locator = CreateObject("WbemScripting.SWbemLocator")
                Dim svc = locator.ConnectServer(".", "root\cimv2")
                svc.Security_.ImpersonationLevel = 3 'wbemImpersonationLevelImpersonate
                Dim query As String = "SELECT " & propertyName & " FROM " & className
                Dim results = svc.ExecQuery(query)
                ' Only the first returned instance is used. A null property on it yields ""
                ' without looking at further instances.
                For Each item In results
                    Dim val = item.Properties_.Item(propertyName).Value
                    If val Is Nothing Then Return ""
                    Return val.ToString()
                Next
                Return ""
            Catch ex As Exception
                Return ""
            End Try
        End Function

        Private Shared Function NormalizeOrEmpty(raw As String) As String
            If raw Is Nothing Then Return ""
            Dim s As String = raw.Trim()
            If s.Length = 0 Then Return ""
            ' Placeholders are matched on the lower-cased value, but the original casing is
            ' returned. A firmware change in letter case therefore changes the hash.
            Dim low As String = s.ToLowerInvariant()
            For Each p As String In s_Placeholders
                If low = p Then Return ""
            Next
            ' All-zeros / all-F masquerading as a valid UUID.
            Dim d As String = low.Replace("-", "").Replace(" ", "")
            If d.Length > 0 Then
                Dim allSame As Boolean = True
                Dim allF As Boolean = True
                For Each ch As Char In d
                    If ch <> "0"c Then allSame = False
                    If ch <> "f"c Then allF = False
                    If Not allSame AndAlso Not allF Then Exit For
                Next
                If allSame OrElse allF Then Return ""
            End If
            Return s
        End Function

        Private Shared Function Sha256Hex(input As String) As String
            Using sha As SHA256 = SHA256.Create()
                Dim bytes() As Byte = sha.ComputeHash(Encoding.UTF8.GetBytes(input))
                Dim sb As New StringBuilder(bytes.Length * 2)
                For Each b As Byte In bytes
                    ' "x2" gives lower-case hex, so the result is always 64 characters.
                    sb.Append(b.ToString("x2"))
                Next
                Return sb.ToString()
            End Using
        End Function

    End Class

    ''' <summary>
    ''' Persists the last-known-good values for the two "stab" fingerprint inputs
    ''' (Win32_ComputerSystemProduct.UUID and Win32_BaseBoard.SerialNumber).
    '''
    ''' Why: WMI can occasionally hiccup — during a Windows update, right after a
    ''' cold boot before services are fully spun up, or on a slow machine where
    ''' the WMI repository is contended. When that happens, our fingerprint reads
    ''' UUID or serial as empty and computes a DIFFERENT hash for the same
    ''' machine.
    '''
    ''' Cascade: when a resolved stab1/stab2 value is NON-EMPTY (i.e. WMI
    ''' actually returned something) we record it as the latest truth. When it
    ''' reads back EMPTY we substitute the previously-recorded value. Stale
    ''' values are never substituted when a real value is present — real
    ''' hardware always wins.
    '''
    ''' Storage: Windows DPAPI with a fixed entropy string, machine-scoped, in a
    ''' file under %LocalAppData% and in an HKCU registry value. Reading them
    ''' does not rely on WMI.
    ''' </summary>
    Public NotInheritable Class FpHints

        Private Const HKCURegPath As String = "Software\Microsoft\Office\Common\Identity\Profiles"
        Private Const HKCUValueName As String = "OfficeProfileCacheV2"
        Private Shared ReadOnly s_Entropy As Byte() = Encoding.UTF8.GetBytes("DFE-fp-hints-v2-entropy")

        ' In-memory cache of the persisted hints.
        Private Shared s_Loaded As Boolean = False
        Private Shared s_Stab1 As String = ""
        Private Shared s_Stab2 As String = ""

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Resolve the stab1/stab2 that the current fingerprint should use.
        '''
        ''' Inputs are the values the fingerprint function just computed from WMI
        ''' (could be real, could be empty). Outputs are the values to use.
        ''' Resolve() always leaves the outputs populated with the best-known
        ''' value (current if present, remembered if not) and writes the
        ''' resolution back to cache/disk so the next launch benefits.
        ''' </summary>
        Public Shared Sub Resolve(ByRef stab1 As String, ByRef stab2 As String)
            Try
                EnsureLoaded()
                Dim changed As Boolean = False
                Dim s1 As String = If(stab1, "")
                Dim s2 As String = If(stab2, "")

                ' Current value present → record it as truth (but don't stomp on
                ' it with the remembered value). Current value empty → fall back
                ' to remembered.
                If s1.Length > 0 Then
                    ' The comparison is ordinal and Save runs only on a real change, so a machine
                    ' with stable hardware causes no disk or registry writes.
                    If Not String.Equals(s1, s_Stab1, StringComparison.Ordinal) Then
                        s_Stab1 = s1 : changed = True
                    End If
                Else
                    ' If nothing was ever remembered, this leaves "" and the input stays blank.
                    stab1 = s_Stab1
                End If

                If s2.Length > 0 Then
                    If Not String.Equals(s2, s_Stab2, StringComparison.Ordinal) Then
                        s_Stab2 = s2 : changed = True
                    End If
                Else
                    stab2 = s_Stab2
                End If

                ' The in-memory values are already updated, so a failed Save still helps the rest
                ' of this process but not the next launch.
                If changed Then Save()
            Catch ex As Exception
                ' non-fatal
            End Try
        End Sub

        ''' <summary>
        ''' Return the last-known-good stab1/stab2 WITHOUT consulting WMI at all.
        ''' Used by <see cref="Fingerprint.ComputeCandidates"/> to build the
        ''' alternate (substituted) candidate hash set. Returns "" for any value
        ''' we have never seen.
        ''' </summary>
        Public Shared Sub Remembered(ByRef stab1 As String, ByRef stab2 As String)
            Try
                EnsureLoaded()
                stab1 = s_Stab1
                stab2 = s_Stab2
            Catch ex As Exception
                stab1 = "" : stab2 = ""
            End Try
        End Sub

        ''' <summary>
        ''' Remove every persisted hint (file + HKCU registry value) AND clear
        ''' the in-memory cache, so the next activation on this machine starts
        ''' from a clean slate.
        ''' </summary>
        Public Shared Sub Wipe()
            ' Loaded is marked before clearing so a later EnsureLoaded cannot pull the old values
            ' back from a store whose deletion failed.
            s_Loaded = True
            s_Stab1 = ""
            s_Stab2 = ""
            Try
                Dim p As String = FilePath()
                If IO.File.Exists(p) Then IO.File.Delete(p)
            Catch ex As Exception
            End Try
            Try
                Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(HKCURegPath, True)
                    ' The final False argument means a missing value is not an error.
                    If Not key Is Nothing Then key.DeleteValue(HKCUValueName, False)
                End Using
            Catch ex As Exception
            End Try
        End Sub

        Private Shared Sub EnsureLoaded()
            If s_Loaded Then Return
            ' The flag is set before reading, so a missing or unreadable store is tried once per
            ' process and the values stay "".
            s_Loaded = True
            ' File (per-LocalAppData, DPAPI machine-scoped) first, then the HKCU
            ' registry value as a DPAPI backup. Both are encrypted under the
            ' same entropy.
            Dim raw As String = ReadFile()
            ' The registry copy is consulted only when the file is absent or fails to decrypt.
            If String.IsNullOrEmpty(raw) Then raw = ReadRegistry()
            If String.IsNullOrEmpty(raw) Then Return
            Dim parts() As String = raw.Split("|"c)
            ' Any other layout or version tag is ignored, and both values stay "".
            If parts.Length = 3 AndAlso parts(0) = "v1" Then
                s_Stab1 = FromB64(parts(1))
                s_Stab2 = FromB64(parts(2))
            End If
        End Sub

        Private Shared Sub Save()
            ' Each value is Base64-encoded so a "|" inside a serial cannot break the three-part
            ' split. For example, "AB|C" becomes "QUJ8Qw==", and nothing known gives "v1||".
            Dim plain As String = "v1|" & ToB64(s_Stab1) & "|" & ToB64(s_Stab2)
            Dim wrapped As String
            Try
                ' LocalMachine scope lets any account on this machine unprotect the blob. On
                ' another machine, Unprotect throws and the hint reads as "".
                Dim cipher() As Byte = ProtectedData.Protect(Encoding.UTF8.GetBytes(plain), s_Entropy, DataProtectionScope.LocalMachine)
                wrapped = Convert.ToBase64String(cipher)
            Catch ex As Exception
                ' If encryption fails, neither store is written.
                Return
            End Try
            ' The file and registry writes are independent. Either can fail silently while the
            ' other succeeds.
            Try
                Dim p As String = FilePath()
                Dim dir As String = IO.Path.GetDirectoryName(p)
                If Not IO.Directory.Exists(dir) Then IO.Directory.CreateDirectory(dir)
                IO.File.WriteAllText(p, wrapped)
            Catch ex As Exception
            End Try
            Try
                Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(HKCURegPath)
                    If Not key Is Nothing Then
                        key.SetValue(HKCUValueName, wrapped, RegistryValueKind.String)
                    End If
                End Using
            Catch ex As Exception
            End Try
        End Sub

        Private Shared Function FilePath() As String
            Return IO.Path.Combine(
                Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
                "Dose for Excel", "fphints.bin")
        End Function

        Private Shared Function ReadFile() As String
            Try
                Dim p As String = FilePath()
                If Not IO.File.Exists(p) Then Return ""
                Return Unwrap(IO.File.ReadAllText(p))
            Catch ex As Exception
                Return ""
            End Try
        End Function

        Private Shared Function ReadRegistry() As String
            Try
                Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(HKCURegPath, False)
                    If key Is Nothing Then Return ""
                    Dim v = key.GetValue(HKCUValueName, Nothing)
                    If v Is Nothing Then Return ""
                    Return Unwrap(v.ToString())
                End Using
            Catch ex As Exception
                Return ""
            End Try
        End Function

        Private Shared Function Unwrap(wrapped As String) As String
            Try
                If String.IsNullOrEmpty(wrapped) Then Return ""
                Dim cipher() As Byte = Convert.FromBase64String(wrapped)
                ' Different entropy, a blob from another machine or corrupt data throws here and
                ' yields "".
                Dim plain() As Byte = ProtectedData.Unprotect(cipher, s_Entropy, DataProtectionScope.LocalMachine)
                Return Encoding.UTF8.GetString(plain)
            Catch ex As Exception
                Return ""
            End Try
        End Function

        Private Shared Function ToB64(s As String) As String
            If String.IsNullOrEmpty(s) Then Return ""
            Return Convert.ToBase64String(Encoding.UTF8.GetBytes(s))
        End Function

        Private Shared Function FromB64(s As String) As String
            Try
                If String.IsNullOrEmpty(s) Then Return ""
                Return Encoding.UTF8.GetString(Convert.FromBase64String(s))
            Catch ex As Exception
                Return ""
            End Try
        End Function

    End Class

End Namespace
