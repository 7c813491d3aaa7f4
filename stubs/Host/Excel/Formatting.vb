' Stand-in for Excel's object model: Font, Interior, Borders/Border, DisplayFormat, Characters, FormatConditions/FormatCondition.
Imports System.Collections

Namespace Microsoft.Office.Interop.Excel

    ' Reads and writes a format on the cells of a range, or on a stand-alone format (a conditional format's).
    Public MustInherit Class FormatPart
        Friend ReadOnly Rng As Range
        Friend ReadOnly Own As CellFormat
        Friend Sub New(r As Range, own As CellFormat)
            Rng = r : Me.Own = own
        End Sub
        Friend Function G(getter As Func(Of CellFormat, Object)) As Object
            If Rng Is Nothing Then Return getter(Own)
            Return Rng.Uniform(Function(d) getter(d.F))
        End Function
        Friend Sub S(setter As Action(Of CellFormat))
            If Rng Is Nothing Then setter(Own) Else Rng.WriteEach(Sub(d) setter(d.W()))
        End Sub
        ''' <summary>
        ''' For a stand-alone format, such as a conditional format's Interior or Font, this returns
        ''' Nothing. In Excel, Application always returns the application object.
        ''' </summary>
        Public ReadOnly Property Application As Application
            Get
                Return If(Rng Is Nothing, Nothing, Rng.Application)
            End Get
        End Property
        Public ReadOnly Property Parent As Object
            Get
                Return Rng
            End Get
        End Property
    End Class

    Public Class Font
        Inherits FormatPart
        Friend Changed As Boolean
        Friend Sub New(r As Range, Optional own As CellFormat = Nothing)
            MyBase.New(r, own)
        End Sub
        Public Property Name As Object
            Get
                Return G(Function(f) f.FontName)
            End Get
            Set(v As Object)
                S(Sub(f) f.FontName = CStr(v))
            End Set
        End Property
        Public Property Size As Object
            Get
                Return G(Function(f) f.FontSize)
            End Get
            Set(v As Object)
                S(Sub(f) f.FontSize = CDbl(v))
            End Set
        End Property
        Public Property Bold As Object
            Get
                Return G(Function(f) f.Bold)
            End Get
            Set(v As Object)
                S(Sub(f) f.Bold = CBool(v))
            End Set
        End Property
        Public Property Italic As Object
            Get
                Return G(Function(f) f.Italic)
            End Get
            Set(v As Object)
                S(Sub(f) f.Italic = CBool(v))
            End Set
        End Property
        Public Property Strikethrough As Object
            Get
                Return G(Function(f) f.Strikethrough)
            End Get
            Set(v As Object)
                S(Sub(f) f.Strikethrough = CBool(v))
            End Set
        End Property
        Public Property Underline As Object
            Get
                Return G(Function(f) f.Underline)
            End Get
            Set(v As Object)
                Dim u As Integer
                If TypeOf v Is Boolean OrElse (TypeOf v Is String AndAlso Not IsNumeric(v)) Then
                    u = If(CBool(v), XlUnderlineStyle.xlUnderlineStyleSingle, XlUnderlineStyle.xlUnderlineStyleNone)
                Else
                    u = CInt(v)
                End If
                S(Sub(f) f.Underline = u)
            End Set
        End Property
        Public Property Color As Object
            Get
                Return G(Function(f) CDbl(f.FontColor))
            End Get
            Set(v As Object)
                Dim c = XlColor.ToOle(v)
                Changed = True
                S(Sub(f) f.FontColor = c)
            End Set
        End Property
        Public Property ColorIndex As Object
            Get
                Return G(Function(f) XlColor.ToIndex(f.FontColor))
            End Get
            Set(v As Object)
                Dim i = CInt(v)
                Dim c = If(i = XlColorIndex.xlColorIndexAutomatic OrElse i = XlColorIndex.xlColorIndexNone, 0, XlColor.FromIndex(i))
                Changed = True
                S(Sub(f) f.FontColor = c)
            End Set
        End Property
    End Class

    Public Class Interior
        Inherits FormatPart
        Friend Changed As Boolean
        Friend Sub New(r As Range, Optional own As CellFormat = Nothing)
            MyBase.New(r, own)
        End Sub
        Public Property Color As Object
            Get
                Return G(Function(f) CDbl(If(f.Pattern = XlPattern.xlPatternNone, 16777215, f.FillColor)))
            End Get
            Set(v As Object)
                Dim c = XlColor.ToOle(v)
                Changed = True
                S(Sub(f)
                      f.FillColor = c
                      f.Pattern = XlPattern.xlPatternSolid
                  End Sub)
            End Set
        End Property
        Public Property ColorIndex As Object
            Get
                Return G(Function(f) If(f.Pattern = XlPattern.xlPatternNone, XlColorIndex.xlColorIndexNone, XlColor.ToIndex(f.FillColor)))
            End Get
            Set(v As Object)
                Dim i = CInt(v)
                Changed = True
                If i = 0 OrElse i = XlColorIndex.xlColorIndexNone OrElse i = XlColorIndex.xlColorIndexAutomatic Then
                    S(Sub(f)
                          f.Pattern = XlPattern.xlPatternNone
                          f.FillColor = 16777215
                      End Sub)
                Else
                    Dim c = XlColor.FromIndex(i)
                    S(Sub(f)
                          f.FillColor = c
                          f.Pattern = XlPattern.xlPatternSolid
                      End Sub)
                End If
            End Set
        End Property
        Public Property Pattern As Object
            Get
                Return G(Function(f) f.Pattern)
            End Get
            Set(v As Object)
                Dim p = CInt(v)
                Changed = True
                S(Sub(f) f.Pattern = p)
            End Set
        End Property
    End Class

    Public Class Borders
        Implements IEnumerable
        Private ReadOnly _r As Range
        Friend Sub New(r As Range)
            _r = r
        End Sub
        Default Public ReadOnly Property Item(Index As XlBordersIndex) As Border
            Get
                Return New Border(_r, {Index})
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return 6
            End Get
        End Property
        Private ReadOnly Property All As Border
            Get
                Return New Border(_r, {XlBordersIndex.xlEdgeLeft, XlBordersIndex.xlEdgeTop, XlBordersIndex.xlEdgeBottom, XlBordersIndex.xlEdgeRight,
                                       XlBordersIndex.xlInsideVertical, XlBordersIndex.xlInsideHorizontal})
            End Get
        End Property
        Public Property LineStyle As Object
            Get
                Return All.LineStyle
            End Get
            Set(v As Object)
                All.LineStyle = v
            End Set
        End Property
        Public Property Color As Object
            Get
                Return All.Color
            End Get
            Set(v As Object)
                All.Color = v
            End Set
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return {XlBordersIndex.xlEdgeLeft, XlBordersIndex.xlEdgeTop, XlBordersIndex.xlEdgeBottom, XlBordersIndex.xlEdgeRight,
                    XlBordersIndex.xlDiagonalDown, XlBordersIndex.xlDiagonalUp}.Select(Function(i) Item(i)).GetEnumerator()
        End Function
    End Class

    ' A border of a range: edges apply to the outer cells, inside borders to the cell edges within.
    Public Class Border
        Private ReadOnly _r As Range
        Private ReadOnly _which As XlBordersIndex()
        Friend Sub New(r As Range, which As XlBordersIndex())
            _r = r : _which = which
        End Sub

        ' (row, col, cell edge) triples a border index covers.
        Private Iterator Function Targets() As IEnumerable(Of Tuple(Of Integer, Integer, Integer))
            For Each a In _r.Ar
                Dim x = a
                ' Areas over 200000 cells, such as whole columns, are clipped to the sheet's used
                ' area. Cells outside that area get no border here and read back as unbordered.
                ' Excel applies the border to every cell of the range, including cells filled
                ' later.
                If x.Size > 200000 Then
                    Dim u = _r.Sheet.UsedArea()
                    If Not u.HasValue OrElse Not u.Value.Intersects(x) Then Continue For
                    x = x.Intersect(u.Value)
                End If
                For Each w In _which
                    For r = x.R1 To x.R2
                        For c = x.C1 To x.C2
                            Dim e = -1
                            Select Case w
                                Case XlBordersIndex.xlEdgeLeft : If c = a.C1 Then e = w
                                Case XlBordersIndex.xlEdgeRight : If c = a.C2 Then e = w
                                Case XlBordersIndex.xlEdgeTop : If r = a.R1 Then e = w
                                Case XlBordersIndex.xlEdgeBottom : If r = a.R2 Then e = w
                                Case XlBordersIndex.xlInsideVertical : If c < a.C2 Then e = XlBordersIndex.xlEdgeRight
                                Case XlBordersIndex.xlInsideHorizontal : If r < a.R2 Then e = XlBordersIndex.xlEdgeBottom
                                Case Else : e = w
                            End Select
                            If e >= 0 Then Yield Tuple.Create(r, c, e)
                        Next
                    Next
                Next
            Next
        End Function

        Private Function GetB(getter As Func(Of BorderFmt, Object)) As Object
            Dim first As Object = Nothing, seen = False
            For Each t In Targets()
                Dim d = _r.Sheet.CellAt(t.Item1, t.Item2)
                Dim b As BorderFmt = Nothing
                If d Is Nothing OrElse Not d.F.Borders.TryGetValue(t.Item3, b) Then b = New BorderFmt
                Dim v = getter(b)
                If Not seen Then
                    first = v : seen = True
                ElseIf Not Object.Equals(first, v) Then
                    Return DBNull.Value
                End If
            Next
            Return If(seen, first, getter(New BorderFmt))
        End Function

        Private Sub SetB(setter As Action(Of BorderFmt))
            For Each t In Targets()
                Dim f = _r.Sheet.Ensure(t.Item1, t.Item2).W()
                Dim b As BorderFmt = Nothing
                If Not f.Borders.TryGetValue(t.Item3, b) Then b = New BorderFmt : f.Borders(t.Item3) = b
                setter(b)
                If t.Item3 = XlBordersIndex.xlEdgeRight AndAlso t.Item2 < A1.MaxCols Then Mirror(t.Item1, t.Item2 + 1, XlBordersIndex.xlEdgeLeft, b)
                If t.Item3 = XlBordersIndex.xlEdgeBottom AndAlso t.Item1 < A1.MaxRows Then Mirror(t.Item1 + 1, t.Item2, XlBordersIndex.xlEdgeTop, b)
            Next
            _r.Sheet.Touch()
        End Sub

        ' Excel shows a shared edge once; the neighbour's matching edge follows it.
        Private Sub Mirror(r As Integer, c As Integer, edge As Integer, b As BorderFmt)
            Dim d = _r.Sheet.CellAt(r, c)
            If d Is Nothing OrElse d.Fmt Is Nothing OrElse Not d.Fmt.Borders.ContainsKey(edge) Then Return
            d.Fmt.Borders(edge) = New BorderFmt With {.LineStyle = b.LineStyle, .Weight = b.Weight, .Color = b.Color}
        End Sub

        Public Property LineStyle As Object
            Get
                Return GetB(Function(b) b.LineStyle)
            End Get
            Set(v As Object)
                SetB(Sub(b) b.LineStyle = CInt(v))
            End Set
        End Property
        Public Property Color As Object
            Get
                Return GetB(Function(b) CDbl(b.Color))
            End Get
            Set(v As Object)
                Dim c = XlColor.ToOle(v)
                SetB(Sub(b) b.Color = c)
            End Set
        End Property
        Public Property ColorIndex As Object
            Get
                Return GetB(Function(b) XlColor.ToIndex(b.Color))
            End Get
            Set(v As Object)
                Dim c = If(CInt(v) < 1, 0, XlColor.FromIndex(CInt(v)))
                SetB(Sub(b) b.Color = c)
            End Set
        End Property
    End Class

    ' The format as shown, conditional formats included.
    Public Class DisplayFormat
        Private ReadOnly _r As Range
        Friend Sub New(r As Range)
            _r = r
        End Sub
        Public ReadOnly Property Interior As Interior
            Get
                Dim f = CellFmt().Clone()
                Dim c = ConditionalFill(_r.Sheet, _r.Row, _r.Column)
                If c.HasValue Then f.FillColor = c.Value : f.Pattern = XlPattern.xlPatternSolid
                Return New Interior(Nothing, f)
            End Get
        End Property
        ''' <summary>
        ''' Only the font colour of the first matching conditional format is laid over the cell's
        ''' own format. A conditional Bold, which is stored in Look, is not reflected. Excel's
        ''' DisplayFormat shows every font setting a condition applies.
        ''' </summary>
        Public ReadOnly Property Font As Font
            Get
                Dim f = CellFmt().Clone()
                Dim c = ConditionalFontColor(_r.Sheet, _r.Row, _r.Column)
                If c.HasValue Then f.FontColor = c.Value
                Return New Font(Nothing, f)
            End Get
        End Property
        Private Function CellFmt() As CellFormat
            Dim d = _r.Sheet.CellAt(_r.Row, _r.Column)
            Return If(d Is Nothing, CellFormat.Default, d.F)
        End Function

        Private Shared Function FirstTrue(ws As Worksheet, r As Integer, c As Integer, want As Func(Of FormatCondition, Boolean)) As FormatCondition
            For Each fc In ws.Conditions
                If want(fc) AndAlso fc.Areas.Any(Function(x) x.Contains(r, c)) AndAlso fc.Holds(r, c) Then Return fc
            Next
            Return Nothing
        End Function
        Friend Shared Function ConditionalFill(ws As Worksheet, r As Integer, c As Integer) As Integer?
            Dim fc = FirstTrue(ws, r, c, Function(x) x.Look.Pattern <> XlPattern.xlPatternNone)
            Return If(fc Is Nothing, CType(Nothing, Integer?), fc.Look.FillColor)
        End Function
        Friend Shared Function ConditionalFontColor(ws As Worksheet, r As Integer, c As Integer) As Integer?
            Dim fc = FirstTrue(ws, r, c, Function(x) x.FontSet)
            Return If(fc Is Nothing, CType(Nothing, Integer?), fc.Look.FontColor)
        End Function
    End Class

    Public Class Characters
        Private ReadOnly _get As Func(Of String), _set As Action(Of String)
        Private ReadOnly _r As Range
        Friend Sub New(getter As Func(Of String), setter As Action(Of String), r As Range)
            _get = getter : _set = setter : _r = r
        End Sub
        Public Property Text As String
            Get
                Return _get()
            End Get
            Set(v As String)
                _set(v)
            End Set
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return _get().Length
            End Get
        End Property
        ''' <summary>
        ''' This class takes no start or length, so this Font is the whole range's font and setting
        ''' it formats every character. Excel's Characters(Start, Length).Font formats only that
        ''' span. With no range, changes go to a detached format and are lost.
        ''' </summary>
        Public ReadOnly Property Font As Font
            Get
                Return If(_r Is Nothing, New Font(Nothing, New CellFormat), _r.Font)
            End Get
        End Property
    End Class

    Public Class FormatConditions
        Implements IEnumerable
        Private ReadOnly _r As Range
        Friend Sub New(r As Range)
            _r = r
        End Sub
        Private Function Mine() As List(Of FormatCondition)
            Return _r.Sheet.Conditions.Where(Function(fc) fc.Areas.Any(Function(x) _r.Ar.Any(Function(y) x.Intersects(y)))).ToList()
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return Mine().Count
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                Return Mine()(CInt(Index) - 1)
            End Get
        End Property
        ''' <summary>
        ''' String, TextOperator, DateOperator and ScopeType are accepted but ignored. The text,
        ''' date and scope conditions that Excel builds from these arguments get no such settings
        ''' here.
        ''' </summary>
        Public Function Add(Type As XlFormatConditionType, Optional [Operator] As Object = Nothing, Optional Formula1 As Object = Nothing, Optional Formula2 As Object = Nothing,
                            Optional [String] As Object = Nothing, Optional TextOperator As Object = Nothing, Optional DateOperator As Object = Nothing, Optional ScopeType As Object = Nothing) As Object
            Dim fc As New FormatCondition(_r.Sheet, _r.Ar, Type, If(Has([Operator]), CInt([Operator]), 0), Formula1, Formula2)
            _r.Sheet.Conditions.Add(fc)
            _r.Sheet.Touch()
            Return fc
        End Function
        Public Sub Delete()
            For Each fc In Mine()
                fc.Areas = fc.Areas.Where(Function(x) Not _r.Ar.Any(Function(y) x.Inside(y))).ToList()
                ' A condition that only partly overlaps the range is removed whole, including its
                ' cells outside the range. Excel removes the rule only from the cells of the
                ' range.
                If fc.Areas.Count = 0 OrElse fc.Areas.Any(Function(x) _r.Ar.Any(Function(y) x.Intersects(y))) Then _r.Sheet.Conditions.Remove(fc)
            Next
            _r.Sheet.Touch()
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Mine().GetEnumerator()
        End Function
    End Class

    Public Class FormatCondition
        Private ReadOnly _ws As Worksheet
        Friend Areas As List(Of Area)
        Friend ReadOnly Look As New CellFormat With {.Pattern = XlPattern.xlPatternNone}
        Private _type As Integer, _op As Integer, _f1 As String, _f2 As String
        Private ReadOnly _font As Font
        Friend Sub New(ws As Worksheet, areas As IEnumerable(Of Area), type As Integer, op As Integer, f1 As Object, f2 As Object)
            _ws = ws : Me.Areas = areas.ToList() : _type = type : _op = op
            _f1 = Fix(f1) : _f2 = Fix(f2)
            _font = New Font(Nothing, Look)
        End Sub
        Private Shared Function Fix(f As Object) As String
            If Not Has(f) Then Return Nothing
            Dim s = CStr(f)
            Return If(s.StartsWith("="), s, "=" & s)
        End Function
        Friend Function CloneFor(ws As Worksheet) As FormatCondition
            Dim c As New FormatCondition(ws, Areas, _type, _op, _f1, _f2)
            c.Look.FillColor = Look.FillColor : c.Look.Pattern = Look.Pattern : c.Look.FontColor = Look.FontColor : c.Look.Bold = Look.Bold
            Return c
        End Function
        Friend ReadOnly Property FontSet As Boolean
            Get
                Return _font.Changed
            End Get
        End Property

        ' Whether the condition is true for a cell (expression and cell-value conditions).
        Friend Function Holds(r As Integer, c As Integer) As Boolean
            Dim tl = Areas(0)
            Dim ev = Function(f As String) Calc.Scalar(Calc.EvaluateCell(_ws, r, c, f, r - tl.R1, c - tl.C1))
            Try
                ' Only expression, cell-value, blanks and no-blanks conditions are evaluated.
                ' Colour scales, data bars, top 10, unique values, text, time period, average and
                ' error conditions always give False here, unlike in Excel.
                Select Case _type
                    Case XlFormatConditionType.xlExpression
                        Dim v = Calc.Num(ev(_f1))
                        Return TypeOf v Is Double AndAlso CDbl(v) <> 0
                    Case XlFormatConditionType.xlCellValue
                        Dim v = _ws.CellValue(r, c)
                        If v Is Nothing Then v = 0.0
                        Dim a = ev(_f1), b = If(_f2 Is Nothing, Nothing, ev(_f2))
                        Dim cmp = Function(x As Object) As Integer
                                      If TypeOf v Is Double AndAlso TypeOf x Is Double Then Return CDbl(v).CompareTo(CDbl(x))
                                      ' When one side is a number and the other is text, both are
                                      ' compared as case-insensitive text. Excel instead ranks
                                      ' every number below every text value.
                                      Return String.Compare(Calc.Text(v), Calc.Text(x), StringComparison.OrdinalIgnoreCase)
                                  End Function
                        Select Case _op
                            Case XlFormatConditionOperator.xlBetween : Return cmp(a) >= 0 AndAlso cmp(b) <= 0
                            Case XlFormatConditionOperator.xlNotBetween : Return cmp(a) < 0 OrElse cmp(b) > 0
                            Case XlFormatConditionOperator.xlEqual : Return cmp(a) = 0
                            Case XlFormatConditionOperator.xlNotEqual : Return cmp(a) <> 0
                            Case XlFormatConditionOperator.xlGreater : Return cmp(a) > 0
                            Case XlFormatConditionOperator.xlLess : Return cmp(a) < 0
                            Case XlFormatConditionOperator.xlGreaterEqual : Return cmp(a) >= 0
                            Case XlFormatConditionOperator.xlLessEqual : Return cmp(a) <= 0
                        End Select
                    Case XlFormatConditionType.xlBlanksCondition
                        Return Not _ws.HasContent(r, c)
                    Case XlFormatConditionType.xlNoBlanksCondition
                        Return _ws.HasContent(r, c)
                End Select
            Catch
            End Try
            Return False
        End Function

        Public ReadOnly Property Application As Application
            Get
                Return _ws.Application
            End Get
        End Property
        Public ReadOnly Property Type As Integer
            Get
                Return _type
            End Get
        End Property
        Public ReadOnly Property [Operator] As Integer
            Get
                Return _op
            End Get
        End Property
        Public ReadOnly Property Formula1 As String
            Get
                Return _f1
            End Get
        End Property
        Public ReadOnly Property Formula2 As String
            Get
                Return _f2
            End Get
        End Property
        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Nothing, Look)
            End Get
        End Property
        Public ReadOnly Property Font As Font
            Get
                Return _font
            End Get
        End Property
        Public Sub SetFirstPriority()
            _ws.Conditions.Remove(Me)
            _ws.Conditions.Insert(0, Me)
        End Sub
        Public Sub Delete()
            _ws.Conditions.Remove(Me)
            _ws.Touch()
        End Sub
    End Class

End Namespace
