' Stand-in for Excel's object model: _Worksheet / Worksheet, a sheet with a sparse in-memory cell store.
' Formulas ("=...") are kept as text and evaluated on read by a small evaluator (Calc.vb); unknown functions give #NAME?.
Imports System.Collections
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Excel

    Public Class _Worksheet
        Friend ReadOnly Store_ As New Dictionary(Of Long, CellData)
        Friend Book As Workbook
        Private _name As String
        Friend ReadOnly RowHeights As New Dictionary(Of Integer, Double)
        Friend ReadOnly ColWidths As New Dictionary(Of Integer, Double)
        Friend ReadOnly HiddenRows As New HashSet(Of Integer)
        Friend ReadOnly HiddenCols As New HashSet(Of Integer)
        Friend ReadOnly Merges As New List(Of Area)
        Friend ReadOnly Conditions As New List(Of FormatCondition)
        Friend ReadOnly ShapeList As New List(Of Shape)
        Friend SelectionObj As Object
        Friend ActiveCellPos As Integer() = {1, 1}
        Private _visible As XlSheetVisibility = XlSheetVisibility.xlSheetVisible
        Private _protected As Boolean, _password As String
        Private _filterArea As Area?
        Private ReadOnly _criteria As New Dictionary(Of Integer, Func(Of Integer, Integer, Boolean))
        Private ReadOnly _filterHidden As New HashSet(Of Integer)
        Private _usedCache As Area?, _usedValid As Boolean

        Public Const StandardWidthChars As Double = 8.43
        Public Const StandardHeightPoints As Double = 15

        Friend Sub New(book As Workbook, name As String)
            Me.Book = book
            _name = name
            SelectionObj = New Range(DirectCast(Me, Worksheet), New Area(1, 1, 1, 1))
        End Sub

        Private ReadOnly Property Me_ As Worksheet
            Get
                Return DirectCast(Me, Worksheet)
            End Get
        End Property

        ' ---- the cell store ----
        Friend Function Key(r As Integer, c As Integer) As Long
            Return CLng(r) * 20000 + c
        End Function
        Friend Function KeyPos(k As Long) As Integer()
            Return {CInt(k \ 20000), CInt(k Mod 20000)}
        End Function
        Friend Function CellAt(r As Integer, c As Integer) As CellData
            Dim d As CellData = Nothing
            Store_.TryGetValue(Key(r, c), d)
            Return d
        End Function
        Friend Function Ensure(r As Integer, c As Integer) As CellData
            Dim k = Key(r, c)
            Dim d As CellData = Nothing
            If Not Store_.TryGetValue(k, d) Then
                d = New CellData
                Store_(k) = d
                _usedValid = False
            End If
            Return d
        End Function
        Friend Sub Store(r As Integer, c As Integer, d As CellData)
            Store_(Key(r, c)) = d
            If d.Comment IsNot Nothing Then d.Comment.SetPos(r, c)
            If d.Hyperlink IsNot Nothing Then d.Hyperlink.SetPos(Me_, r, c)
            _usedValid = False
        End Sub
        Friend Sub RemoveCell(k As Long)
            Store_.Remove(k)
            _usedValid = False
        End Sub
        Friend Sub Touch()
            _usedValid = False
            If Book IsNot Nothing Then Book.Saved = False
        End Sub

        ' Stored cells inside the areas, in row-major order.
        Friend Function StoredIn(areas As IEnumerable(Of Area)) As List(Of KeyValuePair(Of Long, CellData))
            Dim res As New List(Of KeyValuePair(Of Long, CellData))
            Dim list = areas.ToList()
            Dim total = list.Sum(Function(x) x.Size)
            If total <= Store_.Count * 2 Then
                For Each x In list
                    For r = x.R1 To x.R2
                        For c = x.C1 To x.C2
                            Dim k = Key(r, c), d As CellData = Nothing
                            If Store_.TryGetValue(k, d) Then res.Add(New KeyValuePair(Of Long, CellData)(k, d))
                        Next
                    Next
                Next
                Return res
            End If
            For Each kv In Store_
                Dim p = KeyPos(kv.Key)
                If list.Any(Function(x) x.Contains(p(0), p(1))) Then res.Add(kv)
            Next
            Return res.OrderBy(Function(kv) kv.Key).ToList()
        End Function

        Friend Function UsedArea() As Area?
            If _usedValid Then Return _usedCache
            Dim r1 = Integer.MaxValue, c1 = Integer.MaxValue, r2 = 0, c2 = 0
            For Each k In Store_.Keys
                Dim p = KeyPos(k)
                r1 = Math.Min(r1, p(0)) : r2 = Math.Max(r2, p(0)) : c1 = Math.Min(c1, p(1)) : c2 = Math.Max(c2, p(1))
            Next
            _usedCache = If(r2 = 0, CType(Nothing, Area?), New Area(r1, c1, r2, c2))
            _usedValid = True
            Return _usedCache
        End Function

        ' Typed stored value: Nothing, Double, String, Boolean or CellError (formulas evaluated).
        Friend Function CellValue(r As Integer, c As Integer) As Object
            Dim d = CellAt(r, c)
            If d Is Nothing Then Return Nothing
            If d.Formula IsNot Nothing Then Return Calc.EvaluateCell(Me_, r, c, d.Formula)
            Return d.Value
        End Function

        ' What Range.Value / Value2 hand out.
        Friend Function OutValue(r As Integer, c As Integer, value2 As Boolean) As Object
            Dim v = CellValue(r, c)
            If TypeOf v Is CellError Then Return DirectCast(v, CellError).Code
            If Not value2 AndAlso TypeOf v Is Double Then
                Dim d = CellAt(r, c)
                If XlFormat.IsDateFormat(d.F.NumberFormat) AndAlso CDbl(v) >= -657434 AndAlso CDbl(v) < 2958466 Then Return DateTime.FromOADate(CDbl(v))
            End If
            Return v
        End Function

        Friend Function FormulaText(r As Integer, c As Integer) As String
            Dim d = CellAt(r, c)
            If d Is Nothing Then Return ""
            If d.Formula IsNot Nothing Then Return d.Formula
            If d.Value Is Nothing Then Return ""
            If TypeOf d.Value Is Double Then
                If XlFormat.IsDateFormat(d.F.NumberFormat) Then Return XlFormat.Show(d.Value, "m/d/yyyy")
                Return CDbl(d.Value).ToString("R", Globalization.CultureInfo.CurrentCulture)
            End If
            If TypeOf d.Value Is Boolean Then Return If(CBool(d.Value), "TRUE", "FALSE")
            Return d.Value.ToString()
        End Function

        Friend Function ShownText(r As Integer, c As Integer) As String
            Dim d = CellAt(r, c)
            If d Is Nothing Then Return ""
            Return XlFormat.Show(CellValue(r, c), d.F.NumberFormat)
        End Function

        ' Stores a value the way Excel takes typed input: "=..." is a formula, "'..." text, numbers/dates/booleans are converted.
        Friend Sub Enter(r As Integer, c As Integer, v As Object)
            If TypeOf v Is System.Reflection.Missing OrElse TypeOf v Is DBNull Then v = Nothing
            If v Is Nothing OrElse (TypeOf v Is String AndAlso CStr(v) = "") Then
                Dim d0 = CellAt(r, c)
                If d0 Is Nothing Then Return
                d0.Value = Nothing : d0.Formula = Nothing
                If d0.IsEmpty Then RemoveCell(Key(r, c))
                Return
            End If
            Dim d = Ensure(r, c)
            d.Formula = Nothing
            Select Case True
                Case TypeOf v Is String
                    Dim s = CStr(v)
                    Dim textFmt = d.F.NumberFormat = "@"
                    If s.StartsWith("'") Then
                        d.Value = s.Substring(1)
                    ElseIf textFmt Then
                        d.Value = s
                    ElseIf s.StartsWith("=") AndAlso s.Length > 1 Then
                        d.Formula = s : d.Value = Nothing
                    ElseIf s.StartsWith("+") AndAlso s.Length > 1 AndAlso Not IsNumeric(s) Then
                        d.Formula = "=" & s.Substring(1) : d.Value = Nothing
                    Else
                        d.Value = ParseInput(s, d)
                    End If
                Case TypeOf v Is Date
                    d.Value = CDate(v).ToOADate()
                    If d.F.NumberFormat = "General" Then d.W().NumberFormat = If(CDate(v).TimeOfDay.Ticks = 0, "m/d/yyyy", If(CDate(v).Date = Date.MinValue.Date OrElse CDate(v).ToOADate() < 1, "h:mm:ss", "m/d/yyyy h:mm"))
                Case TypeOf v Is Boolean
                    d.Value = v
                Case TypeOf v Is ErrorWrapper
                    d.Value = CellError.FromCode(DirectCast(v, ErrorWrapper).ErrorCode)
                Case TypeOf v Is Byte, TypeOf v Is Short, TypeOf v Is Integer, TypeOf v Is Long, TypeOf v Is Single, TypeOf v Is Double, TypeOf v Is Decimal,
                     TypeOf v Is SByte, TypeOf v Is UShort, TypeOf v Is UInteger, TypeOf v Is ULong
                    d.Value = CDbl(v)
                Case TypeOf v Is Char
                    d.Value = CStr(v)
                Case Else
                    d.Value = v.ToString()
            End Select
        End Sub

        Private Function ParseInput(s As String, d As CellData) As Object
            Dim t = s.Trim()
            If t.Equals("TRUE", StringComparison.OrdinalIgnoreCase) Then Return True
            If t.Equals("FALSE", StringComparison.OrdinalIgnoreCase) Then Return False
            Dim err = CellError.FromText(t)
            If err IsNot Nothing Then Return err
            Dim num As Double
            Dim ci = Globalization.CultureInfo.CurrentCulture
            If t.Length > 0 AndAlso Double.TryParse(t, Globalization.NumberStyles.Float Or Globalization.NumberStyles.AllowThousands, ci, num) AndAlso Not t.Contains(" ") Then Return num
            If t.EndsWith("%") AndAlso Double.TryParse(t.TrimEnd("%"c), Globalization.NumberStyles.Float Or Globalization.NumberStyles.AllowThousands, ci, num) Then
                If d.F.NumberFormat = "General" Then d.W().NumberFormat = If(t.Contains(ci.NumberFormat.NumberDecimalSeparator), "0.00%", "0%")
                Return num / 100
            End If
            If t.Length >= 3 AndAlso t.Any(Function(ch) Char.IsDigit(ch)) AndAlso (t.Contains("/") OrElse t.Contains("-") OrElse t.Contains(":")) AndAlso Not t.StartsWith("-") Then
                Dim dt As Date
                If Date.TryParse(t, ci, Globalization.DateTimeStyles.AllowWhiteSpaces, dt) Then
                    If d.F.NumberFormat = "General" Then d.W().NumberFormat = If(t.Contains(":") AndAlso Not t.Contains("/") AndAlso Not t.Contains("-"), "h:mm", If(t.Contains(":"), "m/d/yyyy h:mm", "m/d/yyyy"))
                    Return If(t.Contains(":") AndAlso Not t.Contains("/") AndAlso Not t.Contains("-"), dt.TimeOfDay.TotalDays, dt.ToOADate())
                End If
            End If
            Return s
        End Function

        ' ---- geometry (points) ----
        Friend Function ColWidth(c As Integer) As Double
            If HiddenCols.Contains(c) Then Return 0
            Dim w As Double
            Return If(ColWidths.TryGetValue(c, w), w, StandardWidthChars)
        End Function
        Friend Function RowHeight(r As Integer) As Double
            If HiddenRows.Contains(r) Then Return 0
            Dim h As Double
            Return If(RowHeights.TryGetValue(r, h), h, StandardHeightPoints)
        End Function
        Private Shared Function CharsToPoints(w As Double) As Double
            Return If(w <= 0, 0, Math.Round(w * 7 + 5) * 0.75)
        End Function
        Friend Function ColLeft(c As Integer) As Double
            Dim x = (c - 1) * CharsToPoints(StandardWidthChars)
            For Each cc In ColWidths.Keys.Union(HiddenCols).Distinct()
                If cc < c Then x += CharsToPoints(ColWidth(cc)) - CharsToPoints(StandardWidthChars)
            Next
            Return x
        End Function
        Friend Function RowTop(r As Integer) As Double
            Dim y = (r - 1) * StandardHeightPoints
            For Each rr In RowHeights.Keys.Union(HiddenRows).Distinct()
                If rr < r Then y += RowHeight(rr) - StandardHeightPoints
            Next
            Return y
        End Function
        ' The cell under a point (where a shape placed there sits).
        Friend Function CellAtPoint(x As Double, y As Double) As Integer()
            Dim r = 1, c = 1, top = 0.0, left = 0.0
            Do While r < A1.MaxRows AndAlso top + RowHeight(r) <= y + 0.001
                top += RowHeight(r) : r += 1
            Loop
            Do While c < A1.MaxCols AndAlso left + CharsToPoints(ColWidth(c)) <= x + 0.001
                left += CharsToPoints(ColWidth(c)) : c += 1
            Loop
            Return {r, c}
        End Function

        ' ---- navigation helpers ----
        Friend Function HasContent(r As Integer, c As Integer) As Boolean
            Dim d = CellAt(r, c)
            Return d IsNot Nothing AndAlso d.HasContent
        End Function

        Friend Function EndFrom(r As Integer, c As Integer, dir As XlDirection) As Integer()
            Dim dr = 0, dc = 0
            Select Case dir
                Case XlDirection.xlUp : dr = -1
                Case XlDirection.xlDown : dr = 1
                Case XlDirection.xlToLeft : dc = -1
                Case Else : dc = 1
            End Select
            Dim inside = Function(rr As Integer, cc As Integer) rr >= 1 AndAlso rr <= A1.MaxRows AndAlso cc >= 1 AndAlso cc <= A1.MaxCols
            If Not inside(r + dr, c + dc) Then Return {r, c}
            If HasContent(r, c) AndAlso HasContent(r + dr, c + dc) Then
                Do While inside(r + dr, c + dc) AndAlso HasContent(r + dr, c + dc)
                    r += dr : c += dc
                Loop
                Return {r, c}
            End If
            ' Jump to the nearest filled cell along the line, or the sheet's edge.
            Dim best As Integer() = Nothing
            For Each k In Store_.Keys
                Dim p = KeyPos(k)
                If Not Store_(k).HasContent Then Continue For
                If dr <> 0 AndAlso p(1) = c AndAlso Math.Sign(p(0) - r) = dr Then
                    If best Is Nothing OrElse Math.Abs(p(0) - r) < Math.Abs(best(0) - r) Then best = p
                ElseIf dc <> 0 AndAlso p(0) = r AndAlso Math.Sign(p(1) - c) = dc Then
                    If best Is Nothing OrElse Math.Abs(p(1) - c) < Math.Abs(best(1) - c) Then best = p
                End If
            Next
            If best IsNot Nothing Then Return best
            If dr = -1 Then Return {1, c}
            If dr = 1 Then Return {A1.MaxRows, c}
            If dc = -1 Then Return {r, 1}
            Return {r, A1.MaxCols}
        End Function

        Friend Function RegionAround(r As Integer, c As Integer) As Area
            Dim a As New Area(r, c, r, c)
            Dim grown = True
            Do While grown
                grown = False
                Dim b As New Area(Math.Max(1, a.R1 - 1), Math.Max(1, a.C1 - 1), Math.Min(A1.MaxRows, a.R2 + 1), Math.Min(A1.MaxCols, a.C2 + 1))
                For Each kv In StoredIn({b})
                    If Not kv.Value.HasContent Then Continue For
                    Dim p = KeyPos(kv.Key)
                    If Not a.Contains(p(0), p(1)) Then
                        a = New Area(Math.Min(a.R1, p(0)), Math.Min(a.C1, p(1)), Math.Max(a.R2, p(0)), Math.Max(a.C2, p(1)))
                        grown = True
                    End If
                Next
            Loop
            Return a
        End Function

        Friend Function MergeAt(r As Integer, c As Integer) As Area?
            For Each m In Merges
                If m.Contains(r, c) Then Return m
            Next
            Return Nothing
        End Function

        ' Groups cell positions into as few rectangles as is easy (row runs, then equal runs stacked).
        Friend Function Pack(cells As IEnumerable(Of Integer())) As List(Of Area)
            Dim sorted = cells.Select(Function(p) Key(p(0), p(1))).Distinct().OrderBy(Function(k) k).Select(Function(k) KeyPos(k)).ToList()
            Dim runs As New List(Of Area)
            For Each p In sorted
                If runs.Count > 0 Then
                    Dim last = runs(runs.Count - 1)
                    If last.R1 = p(0) AndAlso last.C2 + 1 = p(1) Then runs(runs.Count - 1) = New Area(last.R1, last.C1, last.R2, p(1)) : Continue For
                End If
                runs.Add(New Area(p(0), p(1), p(0), p(1)))
            Next
            Dim res As New List(Of Area)
            For Each x In runs
                Dim idx = res.FindIndex(Function(y) y.C1 = x.C1 AndAlso y.C2 = x.C2 AndAlso y.R2 + 1 = x.R1)
                If idx >= 0 Then res(idx) = New Area(res(idx).R1, x.C1, x.R1, x.C2) Else res.Add(x)
            Next
            Return res
        End Function

        ' Inserts (or deletes) the cells of band, shifting the rest down/up (vertical) or right/left.
        Friend Sub ShiftCells(band As Area, vertical As Boolean, insert As Boolean)
            Dim n = If(vertical, band.Rows, band.Cols)
            If insert Then
                ' Excel refuses an insert that would push nonblank cells off the sheet.
                For Each kv In Store_
                    Dim p = KeyPos(kv.Key)
                    Dim inLane = If(vertical, p(1) >= band.C1 AndAlso p(1) <= band.C2, p(0) >= band.R1 AndAlso p(0) <= band.R2)
                    Dim pos = If(vertical, p(0), p(1))
                    If inLane AndAlso pos >= If(vertical, band.R1, band.C1) AndAlso pos + n > If(vertical, A1.MaxRows, A1.MaxCols) AndAlso kv.Value.HasContent Then
                        Throw XlErr.Fail("To prevent possible loss of data, Microsoft Excel cannot shift nonblank cells off of the worksheet.")
                    End If
                Next
            End If
            Dim moved As New List(Of KeyValuePair(Of Long, CellData))
            For Each kv In Store_.ToList()
                Dim p = KeyPos(kv.Key)
                Dim inLane = If(vertical, p(1) >= band.C1 AndAlso p(1) <= band.C2, p(0) >= band.R1 AndAlso p(0) <= band.R2)
                If Not inLane Then Continue For
                Dim pos = If(vertical, p(0), p(1)), start = If(vertical, band.R1, band.C1), finish = If(vertical, band.R2, band.C2)
                If pos < start Then Continue For
                Store_.Remove(kv.Key)
                If Not insert AndAlso pos <= finish Then Continue For
                Dim np = If(insert, pos + n, pos - n)
                If np > If(vertical, A1.MaxRows, A1.MaxCols) Then Continue For
                moved.Add(New KeyValuePair(Of Long, CellData)(If(vertical, Key(np, p(1)), Key(p(0), np)), kv.Value))
            Next
            For Each kv In moved
                Dim p = KeyPos(kv.Key)
                Store(p(0), p(1), kv.Value)
            Next
            Dim whole = If(vertical, band.C1 = 1 AndAlso band.C2 = A1.MaxCols, band.R1 = 1 AndAlso band.R2 = A1.MaxRows)
            If whole Then
                ShiftIndex(If(vertical, RowHeights, ColWidths), If(vertical, band.R1, band.C1), n, insert)
                ShiftSet(If(vertical, HiddenRows, HiddenCols), If(vertical, band.R1, band.C1), n, insert)
            End If
            For i = Merges.Count - 1 To 0 Step -1
                Dim m = AdjustArea(Merges(i), band, vertical, insert)
                If m.HasValue Then Merges(i) = m.Value Else Merges.RemoveAt(i)
            Next
            For Each fc In Conditions.ToList()
                fc.Areas = fc.Areas.Select(Function(x) AdjustArea(x, band, vertical, insert)).Where(Function(x) x.HasValue).Select(Function(x) x.Value).ToList()
                If fc.Areas.Count = 0 Then Conditions.Remove(fc)
            Next
            If _filterArea.HasValue Then
                Dim f = AdjustArea(_filterArea.Value, band, vertical, insert)
                If f.HasValue Then _filterArea = f Else AutoFilterMode = False
            End If
            Touch()
        End Sub

        Private Shared Function AdjustArea(x As Area, band As Area, vertical As Boolean, insert As Boolean) As Area?
            Dim laneOk = If(vertical, x.C1 >= band.C1 AndAlso x.C2 <= band.C2, x.R1 >= band.R1 AndAlso x.R2 <= band.R2)
            If Not laneOk Then Return x
            Dim p1 = If(vertical, x.R1, x.C1), p2 = If(vertical, x.R2, x.C2)
            Dim s = If(vertical, band.R1, band.C1), e = If(vertical, band.R2, band.C2), n = e - s + 1
            Dim lim = If(vertical, A1.MaxRows, A1.MaxCols)
            If insert Then
                If p1 >= s Then
                    p1 += n : p2 += n
                ElseIf p2 >= s Then
                    p2 += n
                End If
                If p1 > lim Then Return Nothing
                p2 = Math.Min(p2, lim)
            Else
                If p1 >= s AndAlso p2 <= e Then Return Nothing
                Dim cut = Function(v As Integer) If(v < s, v, If(v > e, v - n, s))
                p1 = cut(p1) : p2 = If(p2 > e, p2 - n, Math.Min(p2, s - 1))
                If p2 < p1 Then Return Nothing
            End If
            Return If(vertical, New Area(p1, x.C1, p2, x.C2), New Area(x.R1, p1, x.R2, p2))
        End Function

        Private Shared Sub ShiftIndex(d As Dictionary(Of Integer, Double), start As Integer, n As Integer, insert As Boolean)
            Dim items = d.ToList()
            d.Clear()
            For Each kv In items
                If kv.Key < start Then
                    d(kv.Key) = kv.Value
                ElseIf insert Then
                    d(kv.Key + n) = kv.Value
                ElseIf kv.Key >= start + n Then
                    d(kv.Key - n) = kv.Value
                End If
            Next
        End Sub
        Private Shared Sub ShiftSet(h As HashSet(Of Integer), start As Integer, n As Integer, insert As Boolean)
            Dim items = h.ToList()
            h.Clear()
            For Each k In items
                If k < start Then
                    h.Add(k)
                ElseIf insert Then
                    h.Add(k + n)
                ElseIf k >= start + n Then
                    h.Add(k - n)
                End If
            Next
        End Sub

        ' ---- filtering ----
        Friend Sub StartFilter(a As Area)
            _filterArea = a
            _criteria.Clear()
        End Sub

        Friend Sub ApplyFilter(field As Integer, c1 As Object, op As XlAutoFilterOperator, c2 As Object)
            Dim col = _filterArea.Value.C1 + field - 1
            If Not Has(c1) Then
                _criteria.Remove(col)
            Else
                Dim m1 = Criterion(c1, op = XlAutoFilterOperator.xlFilterValues)
                Dim m2 = If(Has(c2), Criterion(c2, False), Nothing)
                Select Case op
                    Case XlAutoFilterOperator.xlOr : _criteria(col) = Function(r, c) m1(r, c) OrElse (m2 IsNot Nothing AndAlso m2(r, c))
                    Case XlAutoFilterOperator.xlAnd : _criteria(col) = Function(r, c) m1(r, c) AndAlso (m2 Is Nothing OrElse m2(r, c))
                    Case Else : _criteria(col) = m1
                End Select
            End If
            RefilterRows()
        End Sub

        Private Function Criterion(crit As Object, isList As Boolean) As Func(Of Integer, Integer, Boolean)
            If TypeOf crit Is Array AndAlso Not TypeOf crit Is String Then
                Dim vals = DirectCast(crit, Array).Cast(Of Object)().Select(Function(o) CStr(If(o, ""))).ToList()
                Return Function(r, c) vals.Any(Function(v) String.Equals(ShownText(r, c), v.TrimStart("="c), StringComparison.OrdinalIgnoreCase))
            End If
            Dim s = If(TypeOf crit Is Date, XlFormat.Show(CDate(crit).ToOADate(), "m/d/yyyy"), CStr(If(crit, "")))
            If isList OrElse Not (s.StartsWith("=") OrElse s.StartsWith("<") OrElse s.StartsWith(">")) Then
                Dim w = If(isList, s, s)
                Return Function(r, c) Matches(ShownText(r, c), w, True, StringComparison.OrdinalIgnoreCase) OrElse (IsNumeric(w) AndAlso TypeOf CellValue(r, c) Is Double AndAlso CDbl(CellValue(r, c)) = CDbl(w))
            End If
            Dim opText = If(s.StartsWith("<>") OrElse s.StartsWith(">=") OrElse s.StartsWith("<="), s.Substring(0, 2), s.Substring(0, 1))
            Dim operand = s.Substring(opText.Length)
            Return Function(r, c)
                       Dim v = CellValue(r, c)
                       Dim cmp As Integer
                       If IsNumeric(operand) AndAlso TypeOf v Is Double Then
                           cmp = CDbl(v).CompareTo(CDbl(operand))
                       ElseIf opText = "=" OrElse opText = "<>" Then
                           Dim eq = If(operand = "", v Is Nothing, Matches(ShownText(r, c), operand, True, StringComparison.OrdinalIgnoreCase))
                           Return If(opText = "=", eq, Not eq)
                       Else
                           cmp = String.Compare(ShownText(r, c), operand, StringComparison.OrdinalIgnoreCase)
                       End If
                       Select Case opText
                           Case "=" : Return cmp = 0
                           Case "<>" : Return cmp <> 0
                           Case ">" : Return cmp > 0
                           Case "<" : Return cmp < 0
                           Case ">=" : Return cmp >= 0
                           Case Else : Return cmp <= 0
                       End Select
                   End Function
        End Function

        Private Sub RefilterRows()
            For Each r In _filterHidden
                HiddenRows.Remove(r)
            Next
            _filterHidden.Clear()
            If _filterArea.HasValue Then
                Dim a = _filterArea.Value
                For r = a.R1 + 1 To a.R2
                    For Each kv In _criteria
                        If Not kv.Value(r, kv.Key) Then
                            HiddenRows.Add(r) : _filterHidden.Add(r)
                            Exit For
                        End If
                    Next
                Next
            End If
            Touch()
        End Sub

        ' ---- public surface ----
        Public ReadOnly Property Application As Application
            Get
                Return Book.Application
            End Get
        End Property
        Public ReadOnly Property Parent As Object
            Get
                Return Book
            End Get
        End Property

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                If String.Equals(value, _name, StringComparison.Ordinal) Then Return
                If String.IsNullOrEmpty(value) OrElse value.Length > 31 OrElse value.IndexOfAny("[]:*?/\".ToCharArray()) >= 0 OrElse value.StartsWith("'") OrElse value.EndsWith("'") Then
                    Throw XlErr.Fail("You typed an invalid name for a sheet or chart.")
                End If
                If Book IsNot Nothing AndAlso Book.SheetList.Any(Function(s) s IsNot Me AndAlso String.Equals(s.Name, value, StringComparison.OrdinalIgnoreCase)) Then
                    Throw XlErr.Fail("That name is already taken. Try a different one.")
                End If
                _name = value
                Touch()
            End Set
        End Property


        Public ReadOnly Property Index As Integer
            Get
                Return Book.SheetList.IndexOf(Me_) + 1
            End Get
        End Property

        Public ReadOnly Property Type As XlSheetType
            Get
                Return XlSheetType.xlWorksheet
            End Get
        End Property

        Public Property Visible As XlSheetVisibility
            Get
                Return _visible
            End Get
            Set(value As XlSheetVisibility)
                If value <> XlSheetVisibility.xlSheetVisible AndAlso Not Book.SheetList.Any(Function(s) s.Visible = XlSheetVisibility.xlSheetVisible AndAlso s IsNot Me) Then
                    Throw XlErr.Fail("Unable to set the Visible property of the Worksheet class")
                End If
                _visible = value
                If value <> XlSheetVisibility.xlSheetVisible AndAlso Book.ActiveSheet Is Me Then
                    Book.SheetList.First(Function(s) s.Visible = XlSheetVisibility.xlSheetVisible).Activate()
                End If
            End Set
        End Property

        ' Worksheet.Range; also the sheet's default member, so ws("A1") works.
        Default Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Get
                Dim r1 = ToRange(Cell1)
                If Not Has(Cell2) Then Return r1
                Dim r2 = ToRange(Cell2)
                Dim all = r1.Ar.Concat(r2.Ar).ToList()
                Return New Range(Me_, New Area(all.Min(Function(x) x.R1), all.Min(Function(x) x.C1), all.Max(Function(x) x.R2), all.Max(Function(x) x.C2)))
            End Get
        End Property

        Private Function ToRange(cell As Object) As Range
            If TypeOf cell Is Range Then
                Dim rr = DirectCast(cell, Range)
                If rr.Sheet IsNot Me Then Throw XlErr.Fail("Method 'Range' of object '_Worksheet' failed")
                Return New Range(Me_, rr.Ar)
            End If
            Return ParseRange(CStr(cell))
        End Function

        Friend Function ParseRange(text As String) As Range
            Dim areas As New List(Of Area)
            For Each part In A1.SplitList(text)
                Dim bookName As String = Nothing, sh As String = Nothing, refPart As String = Nothing
                A1.SplitExternal(part, bookName, sh, refPart)
                If sh IsNot Nothing AndAlso Not String.Equals(sh, _name, StringComparison.OrdinalIgnoreCase) Then Throw XlErr.Fail("Method 'Range' of object '_Worksheet' failed")
                Dim a As Area
                If A1.TryParseArea(refPart, a) Then
                    areas.Add(a)
                Else
                    Dim nm = If(Book Is Nothing, Nothing, Book.NameList.FirstOrDefault(Function(n) String.Equals(n.Name, refPart, StringComparison.OrdinalIgnoreCase)))
                    Dim target = If(nm Is Nothing, Nothing, nm.RefersToRange)
                    If target Is Nothing OrElse target.Sheet IsNot Me Then Throw XlErr.Fail("Method 'Range' of object '_Worksheet' failed")
                    areas.AddRange(target.Ar)
                End If
            Next
            Return New Range(Me_, areas)
        End Function

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me_, New Area(1, 1, A1.MaxRows, A1.MaxCols))
            End Get
        End Property
        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me_, New Area(1, 1, A1.MaxRows, A1.MaxCols), 1)
            End Get
        End Property
        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Me_, New Area(1, 1, A1.MaxRows, A1.MaxCols), 2)
            End Get
        End Property
        Public ReadOnly Property UsedRange As Range
            Get
                Dim u = UsedArea()
                Return New Range(Me_, If(u.HasValue, u.Value, New Area(1, 1, 1, 1)))
            End Get
        End Property


        Public Sub Activate()
            Application.ActivateSheet(Me_)
        End Sub

        ''' <summary>
        ''' Replace is ignored, so the selected sheets are always replaced. In Excel, passing False
        ''' adds the sheet to the current selection of sheets instead of replacing it.
        ''' </summary>
        Public Sub [Select](Optional Replace As Object = Nothing)
            If _visible <> XlSheetVisibility.xlSheetVisible Then Throw XlErr.Fail("Select method of Worksheet class failed")
            Application.ActivateSheet(Me_)
        End Sub

        Public Sub Copy(Optional Before As Object = Nothing, Optional After As Object = Nothing)
            Book.CopySheet(Me_, Before, After)
        End Sub

        Public Sub Move(Optional Before As Object = Nothing, Optional After As Object = Nothing)
            Book.MoveSheet(Me_, Before, After)
        End Sub

        Public Sub Delete()
            Book.DeleteSheet(Me_)
        End Sub

        Friend Function Clone(newBook As Workbook, newName As String) As Worksheet
            Dim ws As New Worksheet(newBook, newName)
            For Each kv In Store_
                Dim p = KeyPos(kv.Key)
                Dim d = kv.Value.Copy()
                If kv.Value.Comment IsNot Nothing Then d.Comment = New Comment(ws, p(0), p(1), kv.Value.Comment.Text())
                If kv.Value.Hyperlink IsNot Nothing Then d.Hyperlink = kv.Value.Hyperlink.CloneFor(ws)
                ws.Store(p(0), p(1), d)
            Next
            For Each kv In RowHeights : ws.RowHeights(kv.Key) = kv.Value : Next
            For Each kv In ColWidths : ws.ColWidths(kv.Key) = kv.Value : Next
            ws.HiddenRows.UnionWith(HiddenRows)
            ws.HiddenCols.UnionWith(HiddenCols)
            ws.Merges.AddRange(Merges)
            For Each fc In Conditions
                ws.Conditions.Add(fc.CloneFor(ws))
            Next
            For Each s In ShapeList
                ws.ShapeList.Add(s.CloneFor(ws))
            Next
            ws._visible = XlSheetVisibility.xlSheetVisible
            Return ws
        End Function


        ''' <summary>
        ''' Only the first five of Excel's Protect arguments are taken, and DrawingObjects,
        ''' Scenarios and UserInterfaceOnly are ignored. In Excel, those three set drawing-object
        ''' protection and scenario protection, and let macros edit a sheet that is locked only
        ''' against the user, and further arguments allow formatting, inserting, deleting, sorting
        ''' and filtering on a protected sheet.
        ''' </summary>
        Public Sub Protect(Optional Password As Object = Nothing, Optional DrawingObjects As Object = Nothing, Optional Contents As Object = Nothing,
                           Optional Scenarios As Object = Nothing, Optional UserInterfaceOnly As Object = Nothing)
            _protected = Not Has(Contents) OrElse CBool(Contents)
            _password = If(Has(Password), CStr(Password), "")
        End Sub

        Public Sub Unprotect(Optional Password As Object = Nothing)
            If _protected AndAlso _password <> "" AndAlso (Not Has(Password) OrElse CStr(Password) <> _password) Then Throw XlErr.Fail("The password you supplied is not correct.")
            _protected = False
        End Sub

        Public ReadOnly Property ProtectContents As Boolean
            Get
                Return _protected
            End Get
        End Property

        Public ReadOnly Property Comments As Comments
            Get
                Return New Comments(Me_)
            End Get
        End Property
        Public ReadOnly Property Hyperlinks As Hyperlinks
            Get
                Return New Hyperlinks(Me_, Nothing)
            End Get
        End Property
        Public ReadOnly Property Shapes As Shapes
            Get
                Return New Shapes(Me_)
            End Get
        End Property
        Public ReadOnly Property Names As Names
            Get
                Return Book.Names
            End Get
        End Property

        Public Function CheckBoxes(Optional Index As Object = Nothing) As Object
            Dim col As New CheckBoxes(Me_)
            Return If(Has(Index), col.Item(Index), col)
        End Function
        Public Function OptionButtons(Optional Index As Object = Nothing) As Object
            Dim col As New OptionButtons(Me_)
            Return If(Has(Index), col.Item(Index), col)
        End Function
        Public Function Pictures(Optional Index As Object = Nothing) As Object
            Dim col As New DrawingObjects(Me_, Function(s) s.Kind = ShapeKind.Picture)
            Return If(Has(Index), col.Item(Index), col)
        End Function
        Public Function DrawingObjects(Optional Index As Object = Nothing) As Object
            Dim col As New DrawingObjects(Me_, Function(s) True)
            Return If(Has(Index), col.Item(Index), col)
        End Function
        Public Function ChartObjects(Optional Index As Object = Nothing) As Object
            Dim col As New ChartObjects(Me_)
            Return If(Has(Index), col.Item(Index), col)
        End Function
        Public Function PivotTables(Optional Index As Object = Nothing) As Object
            Dim col As New PivotTables(Me_)
            Return If(Has(Index), col.Item(Index), col)
        End Function

        Public Property AutoFilterMode As Boolean
            Get
                Return _filterArea.HasValue
            End Get
            Set(value As Boolean)
                If value Then Return
                _criteria.Clear()
                RefilterRows()
                _filterArea = Nothing
            End Set
        End Property


        Public Sub ShowAllData()
            If _criteria.Count = 0 Then Throw XlErr.Fail("ShowAllData method of Worksheet class failed")
            _criteria.Clear()
            RefilterRows()
        End Sub




        ' Hooks for the host program that draws the grid.
        Public Function UsedCells() As List(Of Integer())
            Return Store_.Keys.OrderBy(Function(k) k).Select(Function(k) KeyPos(k)).ToList()
        End Function
        Public Function CellText(row As Integer, column As Integer) As String
            Return ShownText(row, column)
        End Function
        Public Function CellFillColor(row As Integer, column As Integer) As Integer
            Dim d = CellAt(row, column)
            Dim cf = DisplayFormat.ConditionalFill(Me_, row, column)
            If cf.HasValue Then Return cf.Value
            Return If(d Is Nothing OrElse d.F.Pattern = XlPattern.xlPatternNone, -1, d.F.FillColor)
        End Function
        Public Function CellFontColor(row As Integer, column As Integer) As Integer
            Dim d = CellAt(row, column)
            Return If(d Is Nothing, 0, d.F.FontColor)
        End Function
        Public Function CellIsBold(row As Integer, column As Integer) As Boolean
            Dim d = CellAt(row, column)
            Return d IsNot Nothing AndAlso d.F.Bold
        End Function
        Public Function PictureOf(shape As Shape) As Byte()
            Return shape.Picture
        End Function
    End Class

    ''' <summary>
    ''' The interop Worksheet also carries the sheet events (Change, SelectionChange, Calculate and
    ''' others). This class only adds a constructor to _Worksheet, so it declares no event to
    ''' handle.
    ''' </summary>
    Public Class Worksheet
        Inherits _Worksheet
        Friend Sub New(book As Workbook, name As String)
            MyBase.New(book, name)
        End Sub
    End Class

End Namespace
