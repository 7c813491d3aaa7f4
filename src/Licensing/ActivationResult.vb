Namespace Licensing

    ''' <summary>
    ''' The outcome of a call to the licence server. Ok is True only when the server sent a
    ''' certificate that verified; ErrorCode then is empty, otherwise it holds the server's code or
    ''' one of the client's own (network_error, bad_response, no_cert, cert_verify_failed, ...).
    ''' </summary>
    Public Class ActivationResult
        Public Property Ok As Boolean
        Public Property ErrorCode As String
        Public Property Cert As VerifiedCert
        Public Property State As LicenseState
    End Class

End Namespace
