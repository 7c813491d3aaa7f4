Imports ExcelHost

''' <summary>One add-in loaded through the host stand-in for the whole test run, as Excel loads it once.</summary>
Public Module TestHost
    Private _host As AddInHost

    Public ReadOnly Property Host As AddInHost
        Get
            If _host Is Nothing Then _host = New AddInHost(Nothing)
            Return _host
        End Get
    End Property
End Module
