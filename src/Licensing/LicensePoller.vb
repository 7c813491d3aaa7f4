Namespace Licensing

    ''' <summary>
    ''' Online validation of the stored certificate, for callers that need the server's verdict.
    ''' </summary>
    Public NotInheritable Class LicensePoller

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Blocking one-shot validation: with a stored certificate the server is asked to refresh
        ''' it, and a renewed certificate is verified and stored as RefreshAsync does. With none
        ''' there is nothing to validate and the result is not Ok (no_cert).
        ''' </summary>
        Public Shared Function ValidateOnceAsync() As Task(Of ActivationResult)
            Return LicenseManager.RefreshAsync()
        End Function

    End Class

End Namespace
