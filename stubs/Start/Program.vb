' Entry point of the start: Start.exe [workbook.csv]
Public Module Program
    <STAThread>
    Public Sub Main(ByVal args As String())
        Application.EnableVisualStyles()
        ' As in Excel, an exception that leaves the add-in's forms is logged, and the host stays up.
        AddHandler Application.ThreadException, Sub(s, e) Console.Error.WriteLine(e.Exception)
        ' Excel's InputBox: the user types the answer (for a range, its address).
        Microsoft.Office.Interop.Excel.Application.InputBoxHandler = AddressOf AskUser
        Dim host As New AddInHost(If(args.Length > 0, args(0), Nothing))
        Application.Run(New MainWindow(host))
    End Sub

    Private Function AskUser(ByVal prompt As String, ByVal title As String, ByVal [default] As Object, ByVal type As Integer) As Object
        Dim answer = Interaction.InputBox(prompt, title, If([default] Is Nothing, "", CStr([default])))
        If answer = "" Then Return False
        Return answer
    End Function
End Module
