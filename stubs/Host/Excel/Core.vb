' Stand-in for Excel's object model: internal pieces of the in-memory workbook (areas, A1 addresses, cell records, number formats, errors).
Imports System.Globalization
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Excel

    ' A rectangle of cells, 1-based and inclusive.
    Friend Structure Area
        Public R1 As Integer, C1 As Integer, R2 As Integer, C2 As Integer
        Public Sub New(r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            Me.R1 = Math.Min(r1, r2) : Me.R2 = Math.Max(r1, r2)
            Me.C1 = Math.Min(c1, c2) : Me.C2 = Math.Max(c1, c2)
        End Sub
        Public ReadOnly Property Rows As Integer
            Get
                Return R2 - R1 + 1
            End Get
        End Property
        Public ReadOnly Property Cols As Integer
            Get
                Return C2 - C1 + 1
            End Get
        End Property
        Public ReadOnly Property Size As Long
            Get
                Return CLng(Rows) * Cols
            End Get
        End Property
        Public Function Contains(r As Integer, c As Integer) As Boolean
            Return r >= R1 AndAlso r <= R2 AndAlso c >= C1 AndAlso c <= C2
        End Function
        Public Function Intersects(o As Area) As Boolean
            Return o.R1 <= R2 AndAlso o.R2 >= R1 AndAlso o.C1 <= C2 AndAlso o.C2 >= C1
        End Function
        Public Function Intersect(o As Area) As Area
            Return New Area(Math.Max(R1, o.R1), Math.Max(C1, o.C1), Math.Min(R2, o.R2), Math.Min(C2, o.C2))
        End Function
        Public Function Inside(o As Area) As Boolean
            Return R1 >= o.R1 AndAlso R2 <= o.R2 AndAlso C1 >= o.C1 AndAlso C2 <= o.C2
        End Function
    End Structure

    ' A1 references: parsing and printing the way Excel does.
    Friend Module A1
        Public Const MaxRows As Integer = 1048576
        Public Const MaxCols As Integer = 16384

        Public Function ColName(c As Integer) As String
            Dim s = ""
            Do While c > 0
                Dim m = (c - 1) Mod 26
                s = Chr(65 + m) & s
                c = (c - m - 1) \ 26
            Loop
            Return s
        End Function

        Public Function ColIndex(s As String) As Integer
            Dim n = 0
            For Each ch In s.ToUpperInvariant()
                If ch < "A"c OrElse ch > "Z"c Then Return 0
                n = n * 26 + (AscW(ch) - 64)
            Next
            Return n
        End Function

        ' Splits "[Book]Sheet!A1:B2" / "'My sheet'!A1" into its parts; book and sheet may be Nothing.
        Public Sub SplitExternal(text As String, ByRef book As String, ByRef sheet As String, ByRef refPart As String)
            book = Nothing : sheet = Nothing : refPart = text.Trim()
            Dim bang = refPart.LastIndexOf("!"c)
            If bang < 0 Then Return
            Dim sh = refPart.Substring(0, bang).Trim()
            refPart = refPart.Substring(bang + 1).Trim()
            If sh.StartsWith("'") AndAlso sh.EndsWith("'") AndAlso sh.Length >= 2 Then sh = sh.Substring(1, sh.Length - 2).Replace("''", "'")
            If sh.StartsWith("[") Then
                Dim close = sh.IndexOf("]"c)
                If close > 0 Then
                    book = sh.Substring(1, close - 1)
                    sh = sh.Substring(close + 1)
                End If
            End If
            sheet = sh
        End Sub

        ' Parses one reference like "$A$1", "A1:B3", "C:E", "6:8"; returns False if it is not one.
        Public Function TryParseArea(text As String, ByRef a As Area) As Boolean
            Dim parts = text.Replace("$", "").Trim().Split(":"c)
            If parts.Length < 1 OrElse parts.Length > 2 Then Return False
            Dim r(1) As Integer, c(1) As Integer, kind(1) As Integer
            For i = 0 To parts.Length - 1
                Dim p = parts(i).Trim()
                If p.Length = 0 Then Return False
                Dim k = 0
                Do While k < p.Length AndAlso Char.IsLetter(p(k))
                    k += 1
                Loop
                Dim letters = p.Substring(0, k), digits = p.Substring(k)
                If digits.Length > 0 AndAlso Not digits.All(Function(ch) Char.IsDigit(ch)) Then Return False
                If letters.Length > 3 OrElse digits.Length > 7 Then Return False
                If letters.Length > 0 AndAlso digits.Length > 0 Then
                    c(i) = ColIndex(letters) : r(i) = CInt(digits) : kind(i) = 0
                ElseIf letters.Length > 0 Then
                    c(i) = ColIndex(letters) : kind(i) = 1
                Else
                    r(i) = CInt(digits) : kind(i) = 2
                End If
                If (kind(i) <> 2 AndAlso (c(i) < 1 OrElse c(i) > MaxCols)) OrElse (kind(i) <> 1 AndAlso (r(i) < 1 OrElse r(i) > MaxRows)) Then Return False
            Next
            If parts.Length = 1 Then
                If kind(0) <> 0 Then Return False
                a = New Area(r(0), c(0), r(0), c(0))
                Return True
            End If
            If kind(0) <> kind(1) Then Return False
            Select Case kind(0)
                Case 0 : a = New Area(r(0), c(0), r(1), c(1))
                Case 1 : a = New Area(1, c(0), MaxRows, c(1))
                Case Else : a = New Area(r(0), 1, r(1), MaxCols)
            End Select
            Return True
        End Function

        ' Splits on commas that are outside quotes.
        Public Function SplitList(text As String) As List(Of String)
            Dim res As New List(Of String), cur As New System.Text.StringBuilder, q = False
            For Each ch In text
                If ch = "'"c Then q = Not q
                If ch = ","c AndAlso Not q Then
                    res.Add(cur.ToString()) : cur.Clear()
                Else
                    cur.Append(ch)
                End If
            Next
            res.Add(cur.ToString())
            Return res
        End Function

        Public Function FormatArea(a As Area, rowAbs As Boolean, colAbs As Boolean, r1c1 As Boolean, Optional relR As Integer = 1, Optional relC As Integer = 1) As String
            Dim rd = If(rowAbs, "$", ""), cd = If(colAbs, "$", "")
            If r1c1 Then
                Dim rr = Function(r As Integer) If(rowAbs, "R" & r, If(r = relR, "R", "R[" & (r - relR) & "]"))
                Dim cc = Function(c As Integer) If(colAbs, "C" & c, If(c = relC, "C", "C[" & (c - relC) & "]"))
                If a.C1 = 1 AndAlso a.C2 = MaxCols Then Return If(a.R1 = a.R2, rr(a.R1), rr(a.R1) & ":" & rr(a.R2))
                If a.R1 = 1 AndAlso a.R2 = MaxRows Then Return If(a.C1 = a.C2, cc(a.C1), cc(a.C1) & ":" & cc(a.C2))
                Dim s1 = rr(a.R1) & cc(a.C1)
                Return If(a.Size = 1, s1, s1 & ":" & rr(a.R2) & cc(a.C2))
            End If
            If a.C1 = 1 AndAlso a.C2 = MaxCols Then Return rd & a.R1 & ":" & rd & a.R2
            If a.R1 = 1 AndAlso a.R2 = MaxRows Then Return cd & ColName(a.C1) & ":" & cd & ColName(a.C2)
            Dim first = cd & ColName(a.C1) & rd & a.R1
            If a.Size = 1 Then Return first
            Return first & ":" & cd & ColName(a.C2) & rd & a.R2
        End Function

        ''' <summary>
        ''' Excel also quotes sheet names that read as cell references, such as "AB1". This stub
        ''' quotes only names with characters other than letters, digits, "_" and ".", or names that
        ''' start with a digit. An empty name throws here instead of giving False.
        ''' </summary>
        Public Function NeedsQuote(name As String) As Boolean
            Return Not name.All(Function(ch) Char.IsLetterOrDigit(ch) OrElse ch = "_"c OrElse ch = "."c) OrElse Char.IsDigit(name(0))
        End Function

        Public Function QuoteSheet(name As String) As String
            Return If(NeedsQuote(name), "'" & name.Replace("'", "''") & "'", name)
        End Function

        ' A formula's A1 cell references written in R1C1 as seen from cell (row, col): "=A1+1" in B1 gives "=RC[-1]+1".
        Public Function FormulaToR1C1(f As String, row As Integer, col As Integer) As String
            If f Is Nothing OrElse Not f.StartsWith("=") Then Return f
            Dim parts = f.Split(""""c)
            For i = 0 To parts.Length - 1 Step 2
                parts(i) = System.Text.RegularExpressions.Regex.Replace(parts(i), "(?<![A-Za-z0-9_.])(\$?)([A-Za-z]{1,3})(\$?)([0-9]+)(?![A-Za-z0-9_(])",
                    Function(m) FormatArea(New Area(CInt(m.Groups(4).Value), ColIndex(m.Groups(2).Value), CInt(m.Groups(4).Value), ColIndex(m.Groups(2).Value)), m.Groups(3).Value = "$", m.Groups(1).Value = "$", True, row, col))
            Next
            Return String.Join("""", parts)
        End Function

        ' "[Book1]Sheet1!" or "'[My Book.csv]Sheet 1'!"
        Public Function ExternalPrefix(book As String, sheet As String) As String
            Dim s = "[" & book & "]" & sheet
            If NeedsQuote(book.Replace("[", "").Replace("]", "")) OrElse NeedsQuote(sheet) Then s = "'" & s.Replace("'", "''") & "'"
            Return s & "!"
        End Function
    End Module

    ' Excel's cell error values (#N/A and the like); the interop hands them out as Int32 codes.
    Friend Class CellError
        Public ReadOnly Text As String, Code As Integer
        Private Sub New(t As String, c As Integer)
            Text = t : Code = c
        End Sub
        Public Shared ReadOnly Null As New CellError("#NULL!", -2146826288)
        Public Shared ReadOnly Div0 As New CellError("#DIV/0!", -2146826281)
        Public Shared ReadOnly Value As New CellError("#VALUE!", -2146826273)
        Public Shared ReadOnly Ref As New CellError("#REF!", -2146826265)
        Public Shared ReadOnly Name As New CellError("#NAME?", -2146826259)
        Public Shared ReadOnly Num As New CellError("#NUM!", -2146826252)
        Public Shared ReadOnly NA As New CellError("#N/A", -2146826246)
        ' After the errors themselves: shared fields are set in the order they are written.
        Public Shared ReadOnly All As CellError() = {Null, Div0, Value, Ref, Name, Num, NA}
        Public Shared Function FromCode(c As Integer) As CellError
            Return All.FirstOrDefault(Function(e) e.Code = c)
        End Function
        Public Shared Function FromText(t As String) As CellError
            For Each e In All
                If String.Equals(e.Text, t, StringComparison.OrdinalIgnoreCase) Then Return e
            Next
            Return Nothing
        End Function
        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Friend Class BorderFmt
        Public LineStyle As Integer = XlLineStyle.xlLineStyleNone
        Public Weight As Integer = XlBorderWeight.xlThin
        Public Color As Integer = 0
    End Class

    ' The format of one cell; Nothing in a CellData means all defaults.
    Friend Class CellFormat
        Public NumberFormat As String = "General"
        Public FontName As String = "Calibri"
        Public FontSize As Double = 11
        Public Bold As Boolean, Italic As Boolean, Strikethrough As Boolean
        Public Underline As Integer = XlUnderlineStyle.xlUnderlineStyleNone
        Public FontColor As Integer = 0
        Public FillColor As Integer = 16777215
        Public Pattern As Integer = XlPattern.xlPatternNone
        Public HAlign As Integer = XlHAlign.xlHAlignGeneral
        Public VAlign As Integer = XlVAlign.xlVAlignBottom
        Public Locked As Boolean = True
        Public Borders As New Dictionary(Of Integer, BorderFmt)
        Public Function Clone() As CellFormat
            Dim f = DirectCast(MemberwiseClone(), CellFormat)
            f.Borders = New Dictionary(Of Integer, BorderFmt)
            For Each kv In Borders
                f.Borders(kv.Key) = New BorderFmt With {.LineStyle = kv.Value.LineStyle, .Weight = kv.Value.Weight, .Color = kv.Value.Color}
            Next
            Return f
        End Function
        Public Shared ReadOnly [Default] As New CellFormat
    End Class

    ' One stored cell. Value is Nothing, Double, String, Boolean or CellError; a formula keeps its text in Formula.
    Friend Class CellData
        Public Value As Object
        Public Formula As String
        Public Fmt As CellFormat
        Public Comment As Comment
        Public Hyperlink As Hyperlink
        Public ReadOnly Property F As CellFormat
            Get
                Return If(Fmt, CellFormat.Default)
            End Get
        End Property
        Public Function W() As CellFormat
            If Fmt Is Nothing Then Fmt = New CellFormat
            Return Fmt
        End Function
        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return Value Is Nothing AndAlso Formula Is Nothing AndAlso Fmt Is Nothing AndAlso Comment Is Nothing AndAlso Hyperlink Is Nothing
            End Get
        End Property
        Public ReadOnly Property HasContent As Boolean
            Get
                Return Value IsNot Nothing OrElse Formula IsNot Nothing
            End Get
        End Property
        Public Function Copy() As CellData
            Dim d As New CellData With {.Value = Value, .Formula = Formula}
            If Fmt IsNot Nothing Then d.Fmt = Fmt.Clone()
            Return d
        End Function
    End Class

    ' Colours: Excel's 56-colour palette, OLE (BGR) colour values, System.Drawing.Color accepted too.
    Friend Module XlColor
        ' The default palette as RGB hex, turned into OLE (BGR) values.
        Public ReadOnly Palette As Integer() = "000000 FFFFFF FF0000 00FF00 0000FF FFFF00 FF00FF 00FFFF 800000 008000 000080 808000 800080 008080 C0C0C0 808080 9999FF 993366 FFFFCC CCFFFF 660066 FF8080 0066CC CCCCFF 000080 FF00FF FFFF00 00FFFF 800080 800000 008080 0000FF 00CCFF CCFFFF CCFFCC FFFF99 99CCFF FF99CC CC99FF FFCC99 3366FF 33CCCC 99CC00 FFCC00 FF9900 FF6600 666699 969696 003366 339966 003300 333300 993300 993366 333399 333333".Split(" "c).Select(Function(h) Convert.ToInt32(h.Substring(4, 2) & h.Substring(2, 2) & h.Substring(0, 2), 16)).ToArray()

        Public Function ToOle(v As Object) As Integer
            If TypeOf v Is System.Drawing.Color Then Return System.Drawing.ColorTranslator.ToOle(DirectCast(v, System.Drawing.Color))
            Return CInt(CDbl(v))
        End Function

        Public Function FromIndex(i As Integer) As Integer
            If i < 1 OrElse i > 56 Then Throw New COMException("Unable to set the ColorIndex property", &H800A03EC)
            Return Palette(i - 1)
        End Function

        Public Function ToIndex(color As Integer) As Integer
            Dim best = 1, bestD = Long.MaxValue
            For i = 0 To 55
                Dim p = Palette(i)
                Dim d = CLng(((p And &HFF) - (color And &HFF)) ^ 2 + (((p >> 8) And &HFF) - ((color >> 8) And &HFF)) ^ 2 + (((p >> 16) And &HFF) - ((color >> 16) And &HFF)) ^ 2)
                If d < bestD Then bestD = d : best = i + 1
            Next
            Return best
        End Function
    End Module

    ' Turns values into the text Excel shows, for the common number formats.
    Friend Module XlFormat
        Public Function IsDateFormat(fmt As String) As Boolean
            If fmt Is Nothing Then Return False
            Dim s = StripLiterals(fmt).ToLowerInvariant()
            If s = "general" OrElse s = "@" Then Return False
            Return s.Contains("d") OrElse s.Contains("y") OrElse s.Contains("h") OrElse s.Contains("s") OrElse (s.Contains("m") AndAlso Not s.Contains("0") AndAlso Not s.Contains("#"))
        End Function

        Private Function StripLiterals(fmt As String) As String
            Dim sb As New System.Text.StringBuilder, q = False, i = 0
            Do While i < fmt.Length
                Dim ch = fmt(i)
                If ch = """"c Then
                    q = Not q
                ElseIf q Then
                ElseIf ch = "\"c OrElse ch = "_"c OrElse ch = "*"c Then
                    i += 1
                ElseIf ch = "["c Then
                    Dim e = fmt.IndexOf("]"c, i)
                    If e < 0 Then Exit Do
                    i = e
                Else
                    sb.Append(ch)
                End If
                i += 1
            Loop
            Return sb.ToString()
        End Function

        Public Function GeneralText(d As Double) As String
            If d = Math.Floor(d) AndAlso Math.Abs(d) < 100000000000.0 Then Return d.ToString("0", CultureInfo.CurrentCulture)
            If Math.Abs(d) >= 100000000000.0 OrElse (d <> 0 AndAlso Math.Abs(d) < 0.000000001) Then Return d.ToString("0.#####E+00", CultureInfo.CurrentCulture)
            Return CDbl(d.ToString("G10", CultureInfo.InvariantCulture)).ToString("0.##########", CultureInfo.CurrentCulture)
        End Function

        Public Function Show(value As Object, fmt As String) As String
            If value Is Nothing Then Return ""
            If TypeOf value Is CellError Then Return value.ToString()
            If TypeOf value Is Boolean Then Return If(CBool(value), "TRUE", "FALSE")
            If TypeOf value Is String Then
                Dim secs = SplitSections(fmt)
                If secs.Count >= 4 AndAlso secs(3).Contains("@") Then Return secs(3).Replace("@", CStr(value)).Replace("""", "")
                Return CStr(value)
            End If
            Dim d = CDbl(value)
            If fmt Is Nothing OrElse fmt = "" OrElse fmt.Equals("General", StringComparison.OrdinalIgnoreCase) OrElse fmt = "@" Then Return GeneralText(d)
            Try
                If IsDateFormat(fmt) Then Return DateText(d, fmt)
                Dim secs = SplitSections(fmt)
                Dim sec = secs(0)
                If d < 0 AndAlso secs.Count > 1 Then sec = secs(1) : d = -d
                If d = 0 AndAlso secs.Count > 2 Then sec = secs(2)
                Dim net = NumberFormatToNet(sec)
                If net.Trim() = "" Then Return ""
                Return d.ToString(net, CultureInfo.CurrentCulture)
            Catch
                Return GeneralText(d)
            End Try
        End Function

        Private Function SplitSections(fmt As String) As List(Of String)
            Dim res As New List(Of String), cur As New System.Text.StringBuilder, q = False
            For Each ch In If(fmt, "")
                If ch = """"c Then q = Not q
                If ch = ";"c AndAlso Not q Then
                    res.Add(cur.ToString()) : cur.Clear()
                Else
                    cur.Append(ch)
                End If
            Next
            res.Add(cur.ToString())
            Return res
        End Function

        Private Function NumberFormatToNet(sec As String) As String
            Dim sb As New System.Text.StringBuilder, i = 0
            Do While i < sec.Length
                Dim ch = sec(i)
                Select Case ch
                    ' Only [$…] currency tags are kept. Colour tags are dropped, and condition
                    ' tags such as [>=100] are ignored, so Show picks a section only by the sign
                    ' of the value. Excel picks the section by the stated condition.
                    Case "["c
                        Dim e = sec.IndexOf("]"c, i)
                        If e < 0 Then Exit Do
                        Dim inner = sec.Substring(i + 1, e - i - 1)
                        If inner.StartsWith("$") Then
                            Dim sym = inner.Substring(1).Split("-"c)(0)
                            If sym <> "" Then sb.Append("'" & sym & "'")
                        End If
                        i = e
                    Case "_"c : i += 1 : sb.Append(" ")
                    Case "*"c : i += 1
                    Case "?"c : sb.Append("#")
                    Case "\"c
                        If i + 1 < sec.Length Then sb.Append("\" & sec(i + 1))
                        i += 1
                    Case """"c
                        Dim e = sec.IndexOf(""""c, i + 1)
                        If e < 0 Then e = sec.Length
                        sb.Append("'" & sec.Substring(i + 1, e - i - 1) & "'")
                        i = e
                    Case Else : sb.Append(ch)
                End Select
                i += 1
            Loop
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' Excel counts serial dates from a leap day in 1900 that never existed, and OLE Automation
        ''' dates, which DateTime.FromOADate reads, do not count it. So values below 61 come out one
        ''' day earlier here than Excel shows them.
        ''' </summary>
        Private Function DateText(d As Double, fmt As String) As String
            Dim dt = DateTime.FromOADate(d)
            Dim sec = SplitSections(fmt)(0)
            Dim ampm = sec.IndexOf("AM/PM", StringComparison.OrdinalIgnoreCase) >= 0 OrElse sec.IndexOf("A/P", StringComparison.OrdinalIgnoreCase) >= 0
            Dim sb As New System.Text.StringBuilder, i = 0, lastWasHour = False
            Do While i < sec.Length
                Dim ch = sec(i), lc = Char.ToLowerInvariant(ch)
                Dim run = 1
                Do While i + run < sec.Length AndAlso Char.ToLowerInvariant(sec(i + run)) = lc AndAlso "ymdhs".IndexOf(lc) >= 0
                    run += 1
                Loop
                Select Case lc
                    Case "y"c : sb.Append(If(run <= 2, dt.ToString("yy"), dt.ToString("yyyy"))) : lastWasHour = False
                    Case "d"c : sb.Append(dt.ToString(If(run = 1, "%d", New String("d"c, Math.Min(run, 4))))) : lastWasHour = False
                    Case "h"c : sb.Append(dt.ToString(If(ampm, If(run = 1, "%h", "hh"), If(run = 1, "%H", "HH")))) : lastWasHour = True
                    Case "s"c : sb.Append(dt.ToString(If(run = 1, "%s", "ss"))) : lastWasHour = False
                    Case "m"c
                        Dim rest = sec.Substring(i + run).TrimStart(":"c, " "c).ToLowerInvariant()
                        If run <= 2 AndAlso (lastWasHour OrElse rest.StartsWith("s")) Then
                            sb.Append(dt.ToString(If(run = 1, "%m", "mm")))
                        Else
                            sb.Append(dt.ToString(If(run = 1, "%M", New String("M"c, Math.Min(run, 4)))))
                        End If
                        lastWasHour = False
                    Case "a"c
                        If sec.Substring(i).StartsWith("AM/PM", StringComparison.OrdinalIgnoreCase) Then
                            sb.Append(If(dt.Hour < 12, "AM", "PM")) : run = 5
                        ElseIf sec.Substring(i).StartsWith("A/P", StringComparison.OrdinalIgnoreCase) Then
                            sb.Append(If(dt.Hour < 12, "A", "P")) : run = 3
                        Else
                            sb.Append(ch)
                        End If
                    ' Bracketed parts are skipped with no output. Elapsed-time codes such as [h]
                    ' or [mm] therefore print nothing here, while Excel prints the total elapsed
                    ' hours or minutes.
                    Case "["c
                        Dim e = sec.IndexOf("]"c, i)
                        run = If(e < 0, sec.Length - i, e - i + 1)
                    Case """"c
                        Dim e = sec.IndexOf(""""c, i + 1)
                        If e < 0 Then e = sec.Length
                        sb.Append(sec.Substring(i + 1, e - i - 1)) : run = e - i + 1
                    Case "\"c
                        If i + 1 < sec.Length Then sb.Append(sec(i + 1))
                        run = 2
                    Case Else : sb.Append(ch)
                End Select
                i += run
            Loop
            Return sb.ToString()
        End Function
    End Module

    Friend Module XlErr
        ' Excel takes Windows paths; here "\" is read as the directory separator when the system uses "/".
        Public Function NativePath(p As String) As String
            If p Is Nothing OrElse IO.Path.DirectorySeparatorChar = "\"c Then Return p
            Return p.Replace("\"c, IO.Path.DirectorySeparatorChar)
        End Function

        ' An optional argument that was really given (not Nothing, not Type.Missing).
        Public Function Has(o As Object) As Boolean
            Return o IsNot Nothing AndAlso Not TypeOf o Is System.Reflection.Missing
        End Function

        ' Excel's text match with * and ? wildcards.
        Public Function Matches(text As String, what As String, whole As Boolean, cmp As StringComparison) As Boolean
            If what.Contains("*") OrElse what.Contains("?") Then
                Dim pat = "^" & System.Text.RegularExpressions.Regex.Escape(what).Replace("\*", ".*").Replace("\?", ".") & "$"
                If Not whole Then pat = pat.Substring(1, pat.Length - 2)
                Dim opt = If(cmp = StringComparison.Ordinal, System.Text.RegularExpressions.RegexOptions.None, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                Return System.Text.RegularExpressions.Regex.IsMatch(text, pat, opt)
            End If
            Return If(whole, String.Equals(text, what, cmp), text.IndexOf(what, cmp) >= 0)
        End Function

        ' The HRESULT Excel gives for a failed object-model call.
        Public Function Fail(what As String) As COMException
            Return New COMException(what, &H800A03EC)
        End Function
    End Module

End Namespace
