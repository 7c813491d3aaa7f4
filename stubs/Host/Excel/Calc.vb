' Stand-in for Excel's object model: a small formula evaluator (operators, A1/sheet references, common functions) for cell formulas,
' conditional-format expressions and Application.Evaluate. Functions it does not know give #NAME?.
Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace Microsoft.Office.Interop.Excel

    Friend Module Calc
        <ThreadStatic> Private _busy As HashSet(Of String)

        Public Function EvaluateCell(ws As Worksheet, r As Integer, c As Integer, formula As String, Optional dr As Integer = 0, Optional dc As Integer = 0) As Object
            If _busy Is Nothing Then _busy = New HashSet(Of String)
            Dim key = ws.GetHashCode() & ":" & r & ":" & c & ":" & formula
            If Not _busy.Add(key) Then Return 0.0
            Try
                Dim p As New Parser(ws, ws.Application, formula.Substring(If(formula.StartsWith("="), 1, 0)), r, c, dr, dc)
                Dim v = Scalar(p.Run())
                Return If(v Is Nothing, 0.0, v)
            Catch ex As Exception
                ' Any exception, a parse error included, becomes #VALUE! in this stub; Excel
                ' refuses a formula it cannot parse when it is entered, and gives other errors
                ' according to their cause.
                Return CellError.Value
            Finally
                _busy.Remove(key)
            End Try
        End Function

        ' Application.Evaluate / Worksheet.Evaluate: a reference gives a Range, anything else its value.
        Public Function EvaluateText(ws As Worksheet, text As String, Optional app As Application = Nothing) As Object
            Dim p As New Parser(ws, If(app, ws?.Application), text.TrimStart("="c), 1, 1, 0, 0)
            Dim v = p.Run()
            If TypeOf v Is CellError Then Return DirectCast(v, CellError).Code
            If TypeOf v Is Range Then Return v
            Return If(v Is Nothing, 0.0, v)
        End Function

        Public Function Scalar(v As Object) As Object
            If TypeOf v Is Range Then
                Dim rg = DirectCast(v, Range)
                Return rg.Sheet.CellValue(rg.Row, rg.Column)
            End If
            Return v
        End Function

        ' Values of ranges (stored cells only), arrays and scalars, in order.
        Public Iterator Function Flatten(args As IEnumerable) As IEnumerable(Of Object)
            For Each a In args
                If TypeOf a Is Range Then
                    Dim rg = DirectCast(a, Range)
                    For Each kv In rg.Sheet.StoredIn(rg.Ar)
                        Dim p = rg.Sheet.KeyPos(kv.Key)
                        Dim v = rg.Sheet.CellValue(p(0), p(1))
                        If v IsNot Nothing Then Yield v
                    Next
                ElseIf TypeOf a Is Array AndAlso Not TypeOf a Is String Then
                    For Each x In DirectCast(a, Array)
                        Yield x
                    Next
                ElseIf a IsNot Nothing Then
                    Yield If(IsNumericValue(a), CDbl(a), a)
                End If
            Next
        End Function

        Private Function IsNumericValue(a As Object) As Boolean
            Return TypeOf a Is Double OrElse TypeOf a Is Integer OrElse TypeOf a Is Long OrElse TypeOf a Is Single OrElse TypeOf a Is Decimal OrElse TypeOf a Is Short OrElse TypeOf a Is Byte
        End Function

        Public Function Criterion(crit As Object) As Func(Of Object, Boolean)
            If TypeOf crit Is Range Then crit = Scalar(crit)
            If crit Is Nothing Then crit = ""
            If IsNumericValue(crit) Then
                Dim d = CDbl(crit)
                Return Function(v) (TypeOf v Is Double AndAlso CDbl(v) = d) OrElse (TypeOf v Is String AndAlso IsNumeric(v) AndAlso CDbl(v) = d)
            End If
            If TypeOf crit Is Boolean Then Return Function(v) TypeOf v Is Boolean AndAlso CBool(v) = CBool(crit)
            Dim s = CStr(crit)
            Dim op = ""
            For Each cand In {"<>", ">=", "<=", "=", ">", "<"}
                If s.StartsWith(cand) Then op = cand : s = s.Substring(cand.Length) : Exit For
            Next
            Dim num As Double, isNum = Double.TryParse(s, NumberStyles.Float, CultureInfo.CurrentCulture, num)
            Return Function(v)
                       Dim cmp As Integer
                       If isNum AndAlso TypeOf v Is Double Then
                           cmp = CDbl(v).CompareTo(num)
                       ElseIf op = "" OrElse op = "=" OrElse op = "<>" Then
                           Dim eq = If(s = "", v Is Nothing OrElse (TypeOf v Is String AndAlso CStr(v) = ""),
                                       v IsNot Nothing AndAlso Not TypeOf v Is Double AndAlso XlErr.Matches(Text(v), s, True, StringComparison.OrdinalIgnoreCase))
                           If isNum AndAlso Not TypeOf v Is Double Then eq = False
                           Return If(op = "<>", Not eq, eq)
                       ElseIf TypeOf v Is String AndAlso Not isNum Then
                           cmp = String.Compare(CStr(v), s, StringComparison.OrdinalIgnoreCase)
                       Else
                           Return False
                       End If
                       Select Case op
                           Case "", "=" : Return cmp = 0
                           Case "<>" : Return cmp <> 0
                           Case ">" : Return cmp > 0
                           Case "<" : Return cmp < 0
                           Case ">=" : Return cmp >= 0
                           Case Else : Return cmp <= 0
                       End Select
                   End Function
        End Function

        Public Function CountIf(rg As Range, crit As Object) As Double
            Dim f = Criterion(crit)
            Dim n As Double = 0, stored As Long = 0
            For Each kv In rg.Sheet.StoredIn(rg.Ar)
                stored += 1
                Dim p = rg.Sheet.KeyPos(kv.Key)
                If f(rg.Sheet.CellValue(p(0), p(1))) Then n += 1
            Next
            If f(Nothing) Then n += rg.CellCount - stored
            Return n
        End Function

        Public Function RoundExcel(x As Double, digits As Integer, mode As Integer) As Double
            Dim m = Math.Pow(10, digits)
            Dim y = CDbl(CDec(Math.Abs(x)) * CDec(m))
            Select Case mode
                Case 0 : y = Math.Floor(y + 0.5 + 0.000000001)
                Case 1 : y = Math.Ceiling(y - 0.000000001)
                Case Else : y = Math.Floor(y + 0.000000001)
            End Select
            Return Math.Sign(x) * y / m
        End Function

        Public Function ProperCase(s As String) As String
            Dim sb As New Text.StringBuilder, prevLetter = False
            For Each ch In s
                sb.Append(If(prevLetter, Char.ToLower(ch), Char.ToUpper(ch)))
                prevLetter = Char.IsLetter(ch)
            Next
            Return sb.ToString()
        End Function

        Public Function Text(v As Object) As String
            If v Is Nothing Then Return ""
            If TypeOf v Is Double Then Return XlFormat.GeneralText(CDbl(v))
            If TypeOf v Is Boolean Then Return If(CBool(v), "TRUE", "FALSE")
            Return v.ToString()
        End Function

        Public Function Num(v As Object) As Object
            v = Scalar(v)
            If v Is Nothing Then Return 0.0
            If TypeOf v Is Double Then Return v
            If TypeOf v Is Boolean Then Return If(CBool(v), 1.0, 0.0)
            If TypeOf v Is CellError Then Return v
            Dim d As Double
            If Double.TryParse(CStr(v), NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.CurrentCulture, d) Then Return d
            Return CellError.Value
        End Function

        Private Class Parser
            Private ReadOnly _ws As Worksheet, _app As Application
            Private ReadOnly _s As String
            Private _i As Integer
            Private ReadOnly _r As Integer, _c As Integer, _dr As Integer, _dc As Integer
            Private Shared ReadOnly RefRx As New Regex("\G(?:(?<sh>'(?:[^']|'')+'|(?:\[[^\]]+\])?[A-Za-z_][A-Za-z0-9_.]*)!)?(?:(?<c1>\$?[A-Za-z]{1,3})(?<r1>\$?\d{1,7})(?::(?<c2>\$?[A-Za-z]{1,3})(?<r2>\$?\d{1,7}))?|(?<cc1>\$?[A-Za-z]{1,3}):(?<cc2>\$?[A-Za-z]{1,3})|(?<rr1>\$?\d{1,7}):(?<rr2>\$?\d{1,7}))(?![A-Za-z0-9_(])")

            Public Sub New(ws As Worksheet, app As Application, s As String, r As Integer, c As Integer, dr As Integer, dc As Integer)
                _ws = ws : _app = app : _s = s : _r = r : _c = c : _dr = dr : _dc = dc
            End Sub

            Public Function Run() As Object
                Dim v = Compare()
                Skip()
                If _i < _s.Length Then Return CellError.Name
                Return v
            End Function

            Private Sub Skip()
                Do While _i < _s.Length AndAlso Char.IsWhiteSpace(_s(_i))
                    _i += 1
                Loop
            End Sub
            Private Function Peek(t As String) As Boolean
                Skip()
                Return String.Compare(_s, _i, t, 0, t.Length, StringComparison.OrdinalIgnoreCase) = 0
            End Function
            Private Function Eat(t As String) As Boolean
                If Peek(t) Then _i += t.Length : Return True
                Return False
            End Function

            Private Function Compare() As Object
                Dim a = Concat()
                Do
                    Dim op As String = Nothing
                    For Each cand In {"<>", ">=", "<=", "=", ">", "<"}
                        If Eat(cand) Then op = cand : Exit For
                    Next
                    If op Is Nothing Then Return a
                    Dim b = Scalar(Concat())
                    a = Scalar(a)
                    If TypeOf a Is CellError Then Continue Do
                    If TypeOf b Is CellError Then a = b : Continue Do
                    Dim cmp = CompareValues(a, b)
                    Select Case op
                        Case "=" : a = cmp = 0
                        Case "<>" : a = cmp <> 0
                        Case ">" : a = cmp > 0
                        Case "<" : a = cmp < 0
                        Case ">=" : a = cmp >= 0
                        Case Else : a = cmp <= 0
                    End Select
                Loop
            End Function

            Private Shared Function Rank(v As Object) As Integer
                If v Is Nothing Then Return -1
                If TypeOf v Is Double Then Return 0
                If TypeOf v Is String Then Return 1
                Return 2
            End Function

            Private Shared Function CompareValues(a As Object, b As Object) As Integer
                If a Is Nothing Then a = If(TypeOf b Is String, "", If(TypeOf b Is Boolean, CObj(False), 0.0))
                If b Is Nothing Then b = If(TypeOf a Is String, "", If(TypeOf a Is Boolean, CObj(False), 0.0))
                If Rank(a) <> Rank(b) Then Return Rank(a).CompareTo(Rank(b))
                If TypeOf a Is Double Then Return CDbl(a).CompareTo(CDbl(b))
                If TypeOf a Is Boolean Then Return CBool(a).CompareTo(CBool(b))
                Return String.Compare(CStr(a), CStr(b), StringComparison.OrdinalIgnoreCase)
            End Function

            Private Function Concat() As Object
                Dim a = Additive()
                Do While Eat("&")
                    Dim b = Scalar(Additive())
                    a = Scalar(a)
                    If TypeOf a Is CellError Then Continue Do
                    If TypeOf b Is CellError Then a = b : Continue Do
                    a = Text(a) & Text(b)
                Loop
                Return a
            End Function

            Private Function Arith(a As Object, b As Object, op As Char) As Object
                a = Num(a) : b = Num(b)
                If TypeOf a Is CellError Then Return a
                If TypeOf b Is CellError Then Return b
                Dim x = CDbl(a), y = CDbl(b)
                Select Case op
                    Case "+"c : Return x + y
                    Case "-"c : Return x - y
                    Case "*"c : Return x * y
                    Case "/"c : Return If(y = 0, CObj(CellError.Div0), x / y)
                    Case Else : Return Math.Pow(x, y)
                End Select
            End Function

            Private Function Additive() As Object
                Dim a = Term()
                Do
                    If Eat("+") Then
                        a = Arith(a, Term(), "+"c)
                    ElseIf Eat("-") Then
                        a = Arith(a, Term(), "-"c)
                    Else
                        Return a
                    End If
                Loop
            End Function

            Private Function Term() As Object
                Dim a = Power()
                Do
                    If Eat("*") Then
                        a = Arith(a, Power(), "*"c)
                    ElseIf Eat("/") Then
                        a = Arith(a, Power(), "/"c)
                    Else
                        Return a
                    End If
                Loop
            End Function

            Private Function Power() As Object
                Dim a = Unary()
                Do While Eat("^")
                    a = Arith(a, Unary(), "^"c)
                Loop
                Return a
            End Function

            Private Function Unary() As Object
                If Eat("-") Then Return Arith(0.0, Unary(), "-"c)
                If Eat("+") Then Return Unary()
                Dim v = Primary()
                Do While Eat("%")
                    v = Arith(v, 100.0, "/"c)
                Loop
                Return v
            End Function

            Private Function Primary() As Object
                Skip()
                If _i >= _s.Length Then Throw New FormatException()
                Dim ch = _s(_i)
                If ch = "("c Then
                    _i += 1
                    Dim v = Compare()
                    If Not Eat(")") Then Throw New FormatException()
                    Return v
                End If
                If ch = """"c Then
                    Dim sb As New Text.StringBuilder
                    _i += 1
                    Do
                        If _i >= _s.Length Then Throw New FormatException()
                        If _s(_i) = """"c Then
                            If _i + 1 < _s.Length AndAlso _s(_i + 1) = """"c Then sb.Append(""""c) : _i += 2 : Continue Do
                            _i += 1 : Exit Do
                        End If
                        sb.Append(_s(_i)) : _i += 1
                    Loop
                    Return sb.ToString()
                End If
                If Char.IsDigit(ch) OrElse ch = "."c Then
                    Dim m0 = RefRx.Match(_s, _i)
                    If Not (m0.Success AndAlso m0.Groups("rr1").Success) Then
                        Dim m = Regex.Match(_s.Substring(_i), "^\d*\.?\d+(?:[eE][+-]?\d+)?")
                        _i += m.Length
                        Return Double.Parse(m.Value, CultureInfo.InvariantCulture)
                    End If
                End If
                If ch = "#"c Then
                    For Each e In CellError.All
                        If Eat(e.Text) Then Return e
                    Next
                End If
                Dim fm = Regex.Match(_s.Substring(_i), "^([A-Za-z_][A-Za-z0-9_.]*)\s*\(")
                If fm.Success Then
                    _i += fm.Length
                    Return CallFunction(fm.Groups(1).Value.ToUpperInvariant())
                End If
                Dim rm = RefRx.Match(_s, _i)
                If rm.Success Then
                    _i += rm.Length
                    Return Reference(rm)
                End If
                Dim idm = Regex.Match(_s.Substring(_i), "^[A-Za-z_][A-Za-z0-9_.]*")
                If idm.Success Then
                    _i += idm.Length
                    Select Case idm.Value.ToUpperInvariant()
                        Case "TRUE" : Return True
                        Case "FALSE" : Return False
                    End Select
                    Dim book = If(_ws IsNot Nothing, _ws.Book, _app?.ActiveWorkbook)
                    Dim nm = book?.NameList.FirstOrDefault(Function(n) String.Equals(n.Name, idm.Value, StringComparison.OrdinalIgnoreCase))
                    If nm IsNot Nothing AndAlso nm.RefersToRange IsNot Nothing Then Return nm.RefersToRange
                    Return CellError.Name
                End If
                Throw New FormatException()
            End Function

            Private Function Reference(m As Match) As Object
                Dim ws = _ws
                If m.Groups("sh").Success Then
                    Dim book As String = Nothing, sh As String = Nothing, rest As String = Nothing
                    A1.SplitExternal(m.Groups("sh").Value & "!A1", book, sh, rest)
                    Dim wb = If(_ws IsNot Nothing, _ws.Book, _app?.ActiveWorkbook)
                    If book IsNot Nothing AndAlso _app IsNot Nothing Then wb = _app.Workbooks.List.FirstOrDefault(Function(b) String.Equals(b.Name, book, StringComparison.OrdinalIgnoreCase))
                    ws = wb?.SheetList.FirstOrDefault(Function(s) String.Equals(s.Name, sh, StringComparison.OrdinalIgnoreCase))
                    If ws Is Nothing Then Return CellError.Ref
                End If
                If ws Is Nothing Then Return CellError.Ref
                Dim rowOf = Function(g As String) As Integer
                                Dim t = m.Groups(g).Value
                                Return If(t.StartsWith("$"), CInt(t.Substring(1)), CInt(t) + _dr)
                            End Function
                Dim colOf = Function(g As String) As Integer
                                Dim t = m.Groups(g).Value
                                Return If(t.StartsWith("$"), A1.ColIndex(t.Substring(1)), A1.ColIndex(t) + _dc)
                            End Function
                Dim a As Area
                If m.Groups("c1").Success Then
                    Dim r1 = rowOf("r1"), c1 = colOf("c1")
                    a = If(m.Groups("c2").Success, New Area(r1, c1, rowOf("r2"), colOf("c2")), New Area(r1, c1, r1, c1))
                ElseIf m.Groups("cc1").Success Then
                    a = New Area(1, colOf("cc1"), A1.MaxRows, colOf("cc2"))
                Else
                    a = New Area(rowOf("rr1"), 1, rowOf("rr2"), A1.MaxCols)
                End If
                If a.R1 < 1 OrElse a.C1 < 1 OrElse a.R2 > A1.MaxRows OrElse a.C2 > A1.MaxCols Then Return CellError.Ref
                Return New Range(ws, a)
            End Function

            Private Function Args() As List(Of Object)
                Dim list As New List(Of Object)
                If Eat(")") Then Return list
                Do
                    Skip()
                    If Peek(",") OrElse Peek(")") Then list.Add(Nothing) Else list.Add(Compare())
                    If Eat(")") Then Return list
                    If Not Eat(",") Then Throw New FormatException()
                Loop
            End Function

            Private Function CallFunction(name As String) As Object
                Dim a = Args()
                Dim sv = Function(i As Integer) If(i < a.Count, Scalar(a(i)), Nothing)
                Dim nv = Function(i As Integer) Num(If(i < a.Count, a(i), Nothing))
                Dim tv = Function(i As Integer) Text(sv(i))
                For Each x In a
                    Dim s = Scalar(x)
                    ' An error in any argument ends the call for every function except IFERROR,
                    ' ISERROR, ISNA, ISREF and the COUNT family. So with A1 holding #N/A,
                    ' IF(TRUE,1,A1) and ISNUMBER(A1) both give #N/A here, where Excel gives 1 and
                    ' FALSE.
                    If TypeOf s Is CellError AndAlso name <> "IFERROR" AndAlso name <> "ISERROR" AndAlso name <> "ISNA" AndAlso name <> "ISREF" AndAlso Not name.StartsWith("COUNT") Then Return s
                Next
                Dim nums = Function() Flatten(a).Where(Function(v) TypeOf v Is Double).Select(Function(v) CDbl(v)).ToList()
                Select Case name
                    Case "SUM" : Return nums().Sum()
                    Case "COUNT" : Return CDbl(nums().Count)
                    Case "COUNTA" : Return CDbl(Flatten(a).Count())
                    Case "COUNTBLANK"
                        Dim rg = DirectCast(a(0), Range)
                        Return rg.CellCount - Flatten(a).Count(Function(v) Not (TypeOf v Is String AndAlso CStr(v) = ""))
                    Case "COUNTIF" : Return CountIf(DirectCast(a(0), Range), sv(1))
                    Case "SUMIF"
                        Dim rg = DirectCast(a(0), Range), f = Criterion(sv(1))
                        Dim sumRg = If(a.Count > 2, DirectCast(a(2), Range), rg)
                        Dim total = 0.0
                        For Each kv In rg.Sheet.StoredIn(rg.Ar)
                            Dim p = rg.Sheet.KeyPos(kv.Key)
                            If f(rg.Sheet.CellValue(p(0), p(1))) Then
                                Dim v = sumRg.Sheet.CellValue(p(0) - rg.Row + sumRg.Row, p(1) - rg.Column + sumRg.Column)
                                If TypeOf v Is Double Then total += CDbl(v)
                            End If
                        Next
                        Return total
                    Case "AVERAGE"
                        Dim n = nums()
                        Return If(n.Count = 0, CObj(CellError.Div0), n.Average())
                    Case "MIN" : Dim n = nums() : Return If(n.Count = 0, 0.0, n.Min())
                    Case "MAX" : Dim n = nums() : Return If(n.Count = 0, 0.0, n.Max())
                    Case "IF"
                        Dim cond = Num(sv(0))
                        If TypeOf cond Is CellError Then Return cond
                        Return If(CDbl(cond) <> 0, If(a.Count > 1, sv(1), True), If(a.Count > 2, sv(2), False))
                    Case "IFERROR" : Return If(TypeOf sv(0) Is CellError, sv(1), sv(0))
                    ' When the arguments hold no values (an empty range, for example), AND gives
                    ' TRUE and OR gives FALSE in this stub; Excel gives #VALUE! for both.
                    Case "AND" : Return Flatten(a).All(Function(v) CDbl(Num(v)) <> 0)
                    Case "OR" : Return Flatten(a).Any(Function(v) CDbl(Num(v)) <> 0)
                    Case "NOT" : Return CDbl(nv(0)) = 0
                    Case "ROUND", "ROUNDUP", "ROUNDDOWN"
                        Return RoundExcel(CDbl(nv(0)), CInt(If(a.Count > 1, nv(1), 0.0)), If(name = "ROUND", 0, If(name = "ROUNDUP", 1, -1)))
                    Case "INT" : Return Math.Floor(CDbl(nv(0)))
                    Case "ABS" : Return Math.Abs(CDbl(nv(0)))
                    Case "SQRT" : Return Math.Sqrt(CDbl(nv(0)))
                    Case "POWER" : Return Math.Pow(CDbl(nv(0)), CDbl(nv(1)))
                    Case "MOD"
                        Dim d = CDbl(nv(1))
                        If d = 0 Then Return CellError.Div0
                        Return CDbl(nv(0)) - d * Math.Floor(CDbl(nv(0)) / d)
                    Case "PI" : Return Math.PI
                    Case "LEN" : Return CDbl(tv(0).Length)
                    Case "LEFT" : Dim s = tv(0) : Return s.Substring(0, Math.Min(s.Length, CInt(If(a.Count > 1, nv(1), 1.0))))
                    Case "RIGHT" : Dim s = tv(0), n = Math.Min(s.Length, CInt(If(a.Count > 1, nv(1), 1.0))) : Return s.Substring(s.Length - n)
                    Case "MID"
                        Dim s = tv(0), st = CInt(nv(1)) - 1
                        If st >= s.Length Then Return ""
                        Return s.Substring(st, Math.Min(CInt(nv(2)), s.Length - st))
                    Case "UPPER" : Return tv(0).ToUpper()
                    Case "LOWER" : Return tv(0).ToLower()
                    Case "PROPER" : Return ProperCase(tv(0))
                    Case "TRIM" : Return Regex.Replace(tv(0).Trim(" "c), " {2,}", " ")
                    Case "CONCATENATE", "CONCAT" : Return String.Concat(Flatten(a).Select(Function(v) Text(v)))
                    Case "REPT" : Return String.Concat(Enumerable.Repeat(tv(0), CInt(nv(1))))
                    Case "EXACT" : Return String.Equals(tv(0), tv(1), StringComparison.Ordinal)
                    ' The optional instance argument is ignored and every occurrence is replaced,
                    ' unlike Excel, which replaces only the given occurrence when that argument is
                    ' passed.
                    Case "SUBSTITUTE" : Return If(tv(1) = "", tv(0), tv(0).Replace(tv(1), tv(2)))
                    Case "FIND", "SEARCH"
                        Dim st = If(a.Count > 2, CInt(nv(2)) - 1, 0)
                        ' SEARCH differs from FIND here only by ignoring case; the ? and *
                        ' wildcards that Excel's SEARCH accepts are matched as literal characters.
                        Dim k = tv(1).IndexOf(tv(0), Math.Min(st, tv(1).Length), If(name = "FIND", StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase))
                        Return If(k < 0, CObj(CellError.Value), CDbl(k + 1))
                    ' ChrW treats the number as a Unicode code point, while Excel's CHAR uses the
                    ' system's ANSI code page, so codes 128 to 255 can give other characters.
                    Case "CHAR" : Return ChrW(CInt(nv(0))).ToString()
                    ' AscW likewise gives the Unicode code of the first character, not Excel's
                    ' code-page value.
                    Case "CODE" : Return If(tv(0) = "", CObj(CellError.Value), CDbl(AscW(tv(0)(0))))
                    Case "VALUE" : Return Num(sv(0))
                    Case "TEXT" : Return XlFormat.Show(If(TypeOf sv(0) Is String AndAlso IsNumeric(sv(0)), CDbl(sv(0)), sv(0)), tv(1))
                    Case "ROW" : Return CDbl(If(a.Count > 0 AndAlso TypeOf a(0) Is Range, DirectCast(a(0), Range).Row, _r))
                    Case "COLUMN" : Return CDbl(If(a.Count > 0 AndAlso TypeOf a(0) Is Range, DirectCast(a(0), Range).Column, _c))
                    Case "ROWS" : Return CDbl(DirectCast(a(0), Range).A.Rows)
                    Case "COLUMNS" : Return CDbl(DirectCast(a(0), Range).A.Cols)
                    Case "ISREF" : Return a.Count > 0 AndAlso TypeOf a(0) Is Range
                    Case "HYPERLINK" : Return If(a.Count > 1, sv(1), sv(0))
                    Case "ISBLANK" : Return sv(0) Is Nothing
                    Case "ISNUMBER" : Return TypeOf sv(0) Is Double
                    Case "ISTEXT" : Return TypeOf sv(0) Is String
                    Case "ISERROR" : Return TypeOf sv(0) Is CellError
                    Case "ISNA" : Return sv(0) Is CellError.NA
                    Case "TODAY" : Return Date.Today.ToOADate()
                    Case "NOW" : Return Date.Now.ToOADate()
                    ' The year is used as given, unlike Excel, which adds 1900 to years 0 to 1899:
                    ' DATE(24,1,1) means the year 24 here. Month and day overflow roll forward
                    ' through AddMonths and AddDays, as in Excel.
                    Case "DATE" : Return New Date(CInt(nv(0)), 1, 1).AddMonths(CInt(nv(1)) - 1).AddDays(CInt(nv(2)) - 1).ToOADate()
                    ' FromOADate matches Excel's serial numbers only from 61 (1 March 1900) on.
                    ' Excel counts a 29 February 1900 that .NET lacks, so serials 1 to 60 give
                    ' dates one day apart from Excel's.
                    Case "YEAR" : Return CDbl(Date.FromOADate(CDbl(nv(0))).Year)
                    Case "MONTH" : Return CDbl(Date.FromOADate(CDbl(nv(0))).Month)
                    Case "DAY" : Return CDbl(Date.FromOADate(CDbl(nv(0))).Day)
                    Case "RAND" : Return Rnd.NextDouble()
                    Case "RANDBETWEEN" : Return CDbl(Rnd.Next(CInt(nv(0)), CInt(nv(1)) + 1))
                    Case "INDEX"
                        Dim rg = DirectCast(a(0), Range)
                        Dim rr = CInt(nv(1)), cc = If(a.Count > 2, CInt(nv(2)), 1)
                        If rg.A.Rows = 1 AndAlso a.Count = 2 Then cc = rr : rr = 1
                        Return rg.Sheet.CellValue(rg.Row + rr - 1, rg.Column + cc - 1)
                    Case "MATCH"
                        Dim rg = DirectCast(a(1), Range), f = Criterion(sv(0))
                        Dim i = 0
                        ' MATCH here always looks for an exact match through Criterion and ignores
                        ' match_type. Excel's default of 1 assumes sorted data and finds the
                        ' largest value not above the one sought. The search stops after 100000
                        ' cells.
                        For Each cell As Range In rg.Cells
                            i += 1
                            If f(rg.Sheet.CellValue(cell.Row, cell.Column)) Then Return CDbl(i)
                            If i > 100000 Then Exit For
                        Next
                        Return CellError.NA
                    Case "VLOOKUP"
                        Dim rg = DirectCast(a(1), Range), f = Criterion(sv(0)), col = CInt(nv(2))
                        ' VLOOKUP always matches exactly and ignores range_lookup, unlike Excel,
                        ' whose default is the approximate lookup on sorted data. Only the first
                        ' area is searched, at most 100001 rows of it.
                        For r = rg.A.R1 To Math.Min(rg.A.R2, rg.A.R1 + 100000)
                            If f(rg.Sheet.CellValue(r, rg.A.C1)) Then Return rg.Sheet.CellValue(r, rg.A.C1 + col - 1)
                        Next
                        Return CellError.NA
                End Select
                Return CellError.Name
            End Function
        End Class

        Private ReadOnly Rnd As New Random()
    End Module

End Namespace
