Imports ExcelHost
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>One add-in loaded through the host stand-in for the whole test run, as Excel loads it once.</summary>
Public Module TestHost
    Private _host As AddInHost

    Public ReadOnly Property Host As AddInHost
        Get
            If _host Is Nothing Then _host = New AddInHost(Nothing)
            Return _host
        End Get
    End Property

    ''' <summary>A fresh workbook with the given rows typed from A1 (Nothing leaves a cell blank).</summary>
    Public Function NewSheet(ParamArray rows As Object()()) As Excel.Worksheet
        Host.Application.Workbooks.Add()
        Dim ws As Excel.Worksheet = Host.Application.ActiveSheet
        For r = 0 To rows.Length - 1
            For c = 0 To rows(r).Length - 1
                If rows(r)(c) IsNot Nothing Then ws.Cells(r + 1, c + 1).Value = rows(r)(c)
            Next
        Next
        Return ws
    End Function

    ''' <summary>Adds the pane to the task panes as the ribbon handler does and shows it, so its Load runs.</summary>
    Public Function Open(Of T As UserControl)(uc As T) As T
        Dim pane = Globals.ThisAddIn.CustomTaskPanes.Add(uc, " ")
        Dim frm As New Form
        frm.Controls.Add(uc)
        frm.Show()
        pane.Visible = True
        Return uc
    End Function

    ''' <summary>The values of the cells of an address, in order.</summary>
    Public Function Col(ws As Excel.Worksheet, a As String) As Object()
        Return ws.Range(a).Cells.Cast(Of Excel.Range)().Select(Function(c) c.Value).ToArray()
    End Function
End Module
