' Entry point of the start: Start.exe [workbook.csv]
Public Module Program
    <STAThread>
    Public Sub Main(ByVal args As String())
        Application.EnableVisualStyles()
        Dim host As New AddInHost(If(args.Length > 0, args(0), Nothing))
        Application.Run(New MainWindow(host))
    End Sub
End Module
