Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' Simple per-cell state.
''' </summary>
Friend Class CellContext
    Public Area As Excel.Range
    Public Row As Integer
    Public Col As Integer
    Public Value As Object
    Public IsDate As Boolean
    Public AreaFormat As Object
    Public ResultFormat As String
    Public Function Shown() As String
        Dim c = DirectCast(Area.Cells(Row, Col), Excel.Range)
        Dim raw = CStr(Value)
        ' Show the raw value when the format is General.
        ' The area format is used when it is a single string,
        ' otherwise the cell's own number format.
        Dim fmt = If(TypeOf AreaFormat Is String, CStr(AreaFormat), CStr(c.NumberFormat))
        If fmt = "General" Then Return raw
        ' Show the displayed text, or the raw value when the text is only "#".
        Dim t = CStr(c.Text).Trim()
        ' Text made only of "#", as shown when the column is too narrow, falls back to the raw
        ' value. So does empty text.
        If t.Replace("#", "").Length = 0 Then Return raw
        Return t
    End Function

End Class

' The per-cell logic SafeCellWriter runs: True with the new value in result when the cell changes.
Friend Delegate Function CellRule(ctx As CellContext, ByRef result As Object) As Boolean
