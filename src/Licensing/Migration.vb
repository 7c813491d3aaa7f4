Imports Microsoft.Win32

Namespace Licensing

    ''' <summary>
    ''' One-time move of an earlier licence to a v2 certificate. The earlier add-in kept its
    ''' registration key in HKCU "Software\VB and VBA Program Settings\DFE\DSE", value RK (see
    ''' check_reg). That key is sent to the server through LicenseManager.ActivateAsync, exactly as if
    ''' it had been typed into the register form: only a certificate that the server signs and
    ''' CertVerifier accepts turns anything on. The earlier data stays where it is.
    ''' </summary>
    Public NotInheritable Class Migration

        Private Const LegacyKeyPath As String = "Software\VB and VBA Program Settings\DFE\DSE"
        Private Const LegacyKeyValue As String = "RK"
        Private Const FlagPath As String = "Software\Symetra\Dose for Excel"
        Private Const FlagName As String = "LicenseMigrated"

        Private Sub New()
        End Sub

        ''' <summary>
        ''' True once RunAsync has settled the move. If the flag cannot be read, the move counts as
        ''' not done and is tried again.
        ''' </summary>
        Public Shared Function AlreadyDone() As Boolean
            Try
                Using flag As RegistryKey = Registry.CurrentUser.OpenSubKey(FlagPath)
                    Return flag IsNot Nothing AndAlso flag.GetValue(FlagName) IsNot Nothing
                End Using
            Catch
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Nothing to move (a certificate is already stored, or there is no earlier key) and a
        ''' server verdict on the earlier key both settle the move. No answer from the server
        ''' leaves it for the next start.
        ''' </summary>
        Public Shared Async Function RunAsync() As Task
            Dim legacyKey As String = ""
            If String.IsNullOrEmpty(CertStore.ReadAny()) Then legacyKey = ReadLegacyKey()

            If legacyKey <> "" Then
                Dim result As ActivationResult = Await LicenseManager.ActivateAsync(legacyKey)
                If result Is Nothing Then Return
                Select Case result.ErrorCode
                    Case "no_response", "network_error", "signer_unavailable", "server_error"
                        Return
                End Select
            End If

            Try
                Using flag As RegistryKey = Registry.CurrentUser.CreateSubKey(FlagPath)
                    If flag IsNot Nothing Then flag.SetValue(FlagName, "1", RegistryValueKind.String)
                End Using
            Catch
            End Try
        End Function

        Private Shared Function ReadLegacyKey() As String
            Try
                Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(LegacyKeyPath)
                    If key Is Nothing Then Return ""
                    Dim v As Object = key.GetValue(LegacyKeyValue, Nothing)
                    If v Is Nothing Then Return ""
                    Return v.ToString().Trim()
                End Using
            Catch
                Return ""
            End Try
        End Function

    End Class

End Namespace
