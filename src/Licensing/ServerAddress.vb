Namespace Licensing

    ''' <summary>
    ''' The licence server's address. The code's own URLs are the default; the environment variable
    ''' DFE_LICENSE_SERVER (for example http://127.0.0.1:8765) replaces their scheme, host and port
    ''' and keeps their path, so every licence call goes to that server instead.
    ''' </summary>
    Public NotInheritable Class ServerAddress

        Public Const SettingName As String = "DFE_LICENSE_SERVER"

        Private Sub New()
        End Sub

        ''' <summary>
        ''' "https://licensing.example/phptest/phptest.php" with the setting http://127.0.0.1:8765
        ''' gives "http://127.0.0.1:8765/phptest/phptest.php". Unset or empty gives the URL unchanged.
        ''' </summary>
        Public Shared Function Resolve(codeUrl As String, Optional setting As String = SettingName) As String
            Dim server As String = Environment.GetEnvironmentVariable(setting)
            If String.IsNullOrEmpty(server) Then Return codeUrl
            Return server.TrimEnd("/"c) & New Uri(codeUrl).PathAndQuery
        End Function

    End Class

End Namespace
