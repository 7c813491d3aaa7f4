' Task pane control that lets the user pick a worksheet operation from a searchable list, enter
' its arguments, and apply it to every cell of the current selection. Load copies the
' designer-filled list into items, and each entry's position there becomes the operation number.
' The search box filters a copy of that list. Choosing an entry shows the argument boxes it needs.
' Generate maps the chosen text back to fnIndex, parses the arguments into shared fields, then
' hands FunctionRule to SafeCellWriter.ApplyToSelection, which dispatches per cell on fnIndex.
' Remembered settings sit under one current-user registry key, named by pane name plus control
' name.
Imports Microsoft.Win32
Imports System.Globalization
Imports System.Text

Public Class UCfunctions
    ''' <summary>
    ''' Full, unfiltered function list captured at Load. A function's index here is the number every
    ''' Select Case in this class dispatches on, so reordering the designer list changes which
    ''' operation each entry runs.
    ''' </summary>
    Dim items() As String
    Dim press1 As Integer
    Dim press2 As Integer
    Dim press3 As Integer
    Dim press4 As Integer
    Dim msg As String
    Dim buf_row_fixed1 As Boolean
    Dim buf_row_fixed2 As Boolean
    Dim buf_row_fixed3 As Boolean
    Dim buf_row_fixed4 As Boolean
    Public Shared f As UCfunctions

    ''' <summary>
    ''' Position in items of the function chosen at Generate; set before any cell is processed and
    ''' read by ReadArguments, FunctionRule and Calculate.
    ''' </summary>
    Dim fnIndex As Integer
    ''' <summary>
    ''' Parsed numeric argument for add, divide, log base, multiply and subtract; only valid after
    ''' ReadArguments returned True for the current fnIndex.
    ''' </summary>
    Dim argNumber As Double
    ''' <summary>
    ''' Parsed integer arguments: argInt1 is days/months/years, digits to round, a character count,
    ''' or mid's start position; argInt2 is only mid's character count.
    ''' </summary>
    Dim argInt1 As Integer
    Dim argInt2 As Integer
    Private Sub txtsearch_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtsearch.TextChanged
        ' The list is rebuilt from items on every keystroke. LCase on both sides makes matching
        ' case-insensitive, and an empty box gives the pattern "**", which lists every function.
        ListBox1.Items.Clear()
        ' The search text becomes part of a Like pattern, so typing *, ?, # or [ acts as a
        ' wildcard, not as a literal character. An unmatched [ leaves the list empty.
        Try
            ListBox1.Items.AddRange(items.Where(Function(s) LCase(s) Like "*" & LCase(txtsearch.Text) & "*").ToArray)
        Catch ex As ArgumentException
        End Try
        lblcountformulas.Text = LocalizationService.T("functions: ") & ListBox1.Items.Count
    End Sub
    ''' <summary>
    ''' Captures the designer's list into items, hides all argument inputs, then restores remembered
    ''' settings. On Error Resume Next means a failing step is skipped silently and loading
    ''' continues.
    ''' </summary>
    Private Sub UCfunctions_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        On Error Resume Next
        f = Me
        LocalizationService.Instance.ApplyTo(Me)

        msg = ""

        lblarg1.Visible = False
        lblarg2.Visible = False
        lblarg3.Visible = False
        lblarg4.Visible = False

        txtarg1.Visible = False
        txtarg2.Visible = False
        txtarg3.Visible = False
        txtarg4.Visible = False

        ' Sizing to Count - 1 gives an empty array when the designer list is empty, so CopyTo
        ' still succeeds.
        ReDim items(ListBox1.Items.Count - 1)
        ListBox1.Items.CopyTo(items, 0)

        ListBox1.Items.Clear()
        ListBox1.Items.AddRange(items.ToArray)

        lblcountformulas.Text = LocalizationService.T("functions: ") & items.Count

        press1 = 0
        press2 = 0
        press3 = 0
        press4 = 0


        ' Runs last so restored search text and selection apply to the fully built list and
        ' override the hidden defaults set above.
        LoadRememberedSettings()
    End Sub
    ''' <summary>
    ''' Restores search text, selected entry and argument texts from the value names
    ''' RememberMySettingsToolStripMenuItem_Click writes; errors such as an out-of-range index are
    ''' skipped by On Error Resume Next.
    ''' </summary>
    Private Sub LoadRememberedSettings()
        On Error Resume Next
        Dim key As Microsoft.Win32.RegistryKey

        key = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)

        If key IsNot Nothing Then

            ' With no saved search value (never remembered, or removed by Reset) the inputs are
            ' cleared and hidden. A saved empty search restores the rest.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + "txtsearch", Nothing) Is Nothing Then
                txtsearch.Text = ""
                txtarg1.Text = ""
                txtarg2.Text = ""
                txtarg3.Text = ""
                txtarg4.Text = ""

                lblarg1.Visible = False
                lblarg2.Visible = False
                lblarg3.Visible = False
                lblarg4.Visible = False

                txtarg1.Visible = False
                txtarg2.Visible = False
                txtarg3.Visible = False
                txtarg4.Visible = False
            Else
                ' The search text is restored first because its TextChanged refilters the list,
                ' and the stored index was taken on the filtered list, so the same filter must be
                ' in place before the index is applied.
                txtsearch.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txtsearch.Name, "")
                ' Setting SelectedIndex raises SelectedIndexChanged, which clears every argument
                ' box and shows the right ones; the argument texts therefore have to be restored
                ' after this line, not before.
                ListBox1.SelectedIndex = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + ListBox1.Name, 0)
                txtarg1.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txtarg1.Name, "")
                txtarg2.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txtarg2.Name, "")
                txtarg3.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txtarg3.Name, "")
                txtarg4.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txtarg4.Name, "")
            End If
            key.Close()
        End If

    End Sub
    ''' <summary>
    ''' Validates the selection and arguments, then runs FunctionRule over the selection; nothing is
    ''' written when either check fails.
    ''' </summary>
    Private Sub btngenerate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btngenerate.Click
        If ListBox1.SelectedItem Is Nothing Then
            MsgBox(LocalizationService.T("Please select a function from the list"), vbCritical, LocalizationService.T("Functions"))
            Exit Sub
        End If

        ' Looks the text up in items rather than using SelectedIndex, because the visible list may
        ' be filtered and its indexes then differ from the operation numbers.
        fnIndex = Array.IndexOf(items, ListBox1.SelectedItem.ToString)
        If fnIndex < 0 OrElse Not ReadArguments() Then
            MsgBox(LocalizationService.T("Please fill input box"), vbCritical, LocalizationService.T("Functions"))
            Exit Sub
        End If

        ' Passes the backup checkbox state and Label5 through to the writer, with FunctionRule as
        ' the per-cell callback that reads fnIndex and the argument fields set above.
        SafeCellWriter.ApplyToSelection(LocalizationService.T("Functions"), _
                                        chkbackupsheet.Checked, Label5, _
                                        AddressOf FunctionRule, True)
    End Sub
    ''' <summary>
    ''' Parses only the arguments the current fnIndex uses, in the current culture; any other
    ''' function needs no input and passes. Example: left with "-3" fails the &gt;= 0 check, and mid
    ''' with start "0" fails the &gt;= 1 check.
    ''' </summary>
    Private Function ReadArguments() As Boolean
        Dim culture As CultureInfo = CultureInfo.CurrentCulture
        Dim num As NumberStyles = NumberStyles.AllowLeadingWhite Or NumberStyles.AllowTrailingWhite Or _
                                  NumberStyles.AllowLeadingSign Or NumberStyles.AllowDecimalPoint Or _
                                  NumberStyles.AllowThousands Or NumberStyles.AllowExponent
        Select Case fnIndex
            Case 1, 16, 23, 27, 45 ' add, div, log, mult, subs
                Return Double.TryParse(txtarg1.Text.Trim, num, culture, argNumber)
            Case 8, 9, 10, 37, 38, 39 ' add days/months/years, digits to round
                Return Integer.TryParse(txtarg1.Text.Trim, NumberStyles.Integer, culture, argInt1)
            Case 22, 32, 33, 36 ' left, remove from left, remove from right, right
                Return Integer.TryParse(txtarg1.Text.Trim, NumberStyles.Integer, culture, argInt1) AndAlso _
                       argInt1 >= 0
            ' Mid needs a start of at least 1 and a non-negative count; AndAlso stops at the first
            ' failure, so argInt2 is not parsed when the start is invalid.
            Case 25 ' mid(start, count)
                Return Integer.TryParse(txtarg1.Text.Trim, NumberStyles.Integer, culture, argInt1) AndAlso _
                       argInt1 >= 1 AndAlso _
                       Integer.TryParse(txtarg2.Text.Trim, NumberStyles.Integer, culture, argInt2) AndAlso _
                       argInt2 >= 0
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Computes the new value for one cell. It returns False with result untouched to leave the
    ''' cell alone, or True with result set. Empty (Nothing) and Integer-typed values are never
    ''' changed.
    ''' </summary>
    Private Function FunctionRule(ByVal ctx As CellContext, ByRef result As Object) As Boolean
        If ctx.Value Is Nothing OrElse TypeOf ctx.Value Is Integer Then Return False
        Select Case fnIndex
            ' Numeric operations. Each goes through TryNumber, so real numbers and number-like
            ' text qualify, but cells holding dates do not.
            Case 0, 1, 3, 6, 7, 16, 17, 19, 20, 23, 27, 37, 38, 39, 41, 42, 43, 45, 46
                Dim d As Double
                If Not TryNumber(ctx, d) Then Return False
                Dim v As Double = Calculate(d)
                ' Discards results that would not be usable cell values. For example, Sqrt(-4)
                ' gives NaN, and dividing by an argNumber of 0 gives Infinity, or NaN for 0/0.
                If Double.IsNaN(v) OrElse Double.IsInfinity(v) Then Return False
                ' A numeric cell whose value would not change is skipped. Text holding a number is
                ' still written, so with 6 (value unchanged) "5" becomes the number 5.
                If TypeOf ctx.Value Is Double AndAlso v = d Then Return False
                result = v
                Return True
            ' Writes the UTF-16 code of the first character as a number; empty text and non-text
            ' are skipped.
            Case 2
                If Not TypeOf ctx.Value Is String OrElse CStr(ctx.Value).Length = 0 Then Return False
                result = CDbl(AscW(CStr(ctx.Value)(0)))
                Return True
            ' The reverse conversion: only whole numbers from 32 to 65535 qualify. For example,
            ' 65.5 and 31 are rejected. The surrogate range D800–DFFF is also excluded, because a
            ' lone surrogate is not a valid character.
            Case 4
                Dim d As Double
                If Not TryNumber(ctx, d) Then Return False
                If d <> Math.Floor(d) OrElse d < 32 OrElse d > 65535 OrElse _
                   (d >= &HD800 AndAlso d <= &HDFFF) Then Return False
                result = CStr(ChrW(CInt(d)))
                Return True
            ' Shifts dates by argInt1. Date values keep their cell format. Text dates are written
            ' as date serials, so they also get a date format, with the time part only when the
            ' shifted date has one.
            Case 8, 9, 10 ' add days/months/years to date
                Dim dt As Date, isText As Boolean
                If Not TryDate(ctx, dt, isText) Then Return False
                Select Case fnIndex
                    Case 8 : dt = dt.AddDays(CDbl(argInt1))
                    ' AddMonths and AddYears clamp the day to the last day of the target month, so
                    ' a 31st plus one month lands on that month's final day.
                    Case 9 : dt = dt.AddMonths(argInt1)
                    Case 10 : dt = dt.AddYears(argInt1)
                End Select
                result = dt.ToOADate()
                If isText Then ctx.ResultFormat = If(dt.TimeOfDay.TotalSeconds > 0, "m/d/yyyy h:mm", "m/d/yyyy")
                Return True
            ' Two list positions map to each date part; DatePartResult does the work for all
            ' three.
            Case 11, 15 ' day
                Return DatePartResult(ctx, result, 0)
            Case 12, 26 ' month
                Return DatePartResult(ctx, result, 1)
            Case 13, 49 ' year
                Return DatePartResult(ctx, result, 2)
            ' Floor of the OLE date serial drops the time. The General format then shows the
            ' serial number itself rather than a date.
            Case 14 ' date-only
                Dim dt As Date, isText As Boolean
                If Not TryDate(ctx, dt, isText) Then Return False
                result = Math.Floor(dt.ToOADate())
                ctx.ResultFormat = "General"
                Return True
            ' Keeps only the fractional day. For example, serial 45000.75 gives 0.75, shown as a
            ' time. A value with no time part is skipped.
            Case 31 ' remove date from date and time
                Dim dt As Date, isText As Boolean
                If Not TryDate(ctx, dt, isText) Then Return False
                Dim whole As Double = dt.ToOADate()
                If whole = Math.Floor(whole) Then Return False
                result = whole - Math.Floor(whole)
                ctx.ResultFormat = "hh:mm:ss am/pm"
                Return True
            ' Same split as the case above, keeping the whole part: 45000.75 becomes 45000 with a
            ' date format.
            Case 34 ' remove time from date
                Dim dt As Date, isText As Boolean
                If Not TryDate(ctx, dt, isText) Then Return False
                Dim whole As Double = dt.ToOADate()
                If whole = Math.Floor(whole) Then Return False
                result = Math.Floor(whole)
                ctx.ResultFormat = "dd-mmm-yy"
                Return True
            ' Text-only transforms; numbers and dates as values are skipped, and so is empty text.
            Case 5, 21, 24, 35, 40, 44, 47, 48
                If Not TypeOf ctx.Value Is String Then Return False
                Dim s As String = CStr(ctx.Value)
                If s.Length = 0 Then Return False
                Dim t As String = s
                Select Case fnIndex
                    Case 5 : t = CleanText(s)
                    Case 21 : t = LCase(s)
                    Case 24 : t = LTrim(s)
                    Case 35
                        ' Numbers and date-like text are left alone. Otherwise every digit is
                        ' kept: "ab12c3" becomes "123". Text with no digits is skipped.
                        If IsNumeric(s) OrElse IsDate(s) Then Return False
                        t = DigitsIn(s)
                        If t.Length = 0 Then Return False
                    Case 40 : t = RTrim(s)
                    Case 44
                        If IsTextDate(s) Then Return False
                        t = StrReverse(s)
                    ' Collapses runs of two or more spaces to one and trims the ends: "  a   b  "
                    ' becomes "a b". Tabs and other whitespace are not touched.
                    Case 47 : t = Trim(System.Text.RegularExpressions.Regex.Replace(s, " {2,}", " "))
                    Case 48 : t = UCase(s)
                End Select
                result = t
                ' Reports a change only when the text actually differs, compared ordinally, so
                ' text already in the target form is not rewritten.
                Return Not String.Equals(t, s, StringComparison.Ordinal)
            ' Substring operations. They work on text that is not a date, or on the string
            ' ctx.Shown() returns for a plain number. Dates are skipped either way.
            Case 22, 25, 32, 33, 36 ' left/mid/remove from left/remove from right/right
                Dim s As String
                If TypeOf ctx.Value Is String Then
                    s = CStr(ctx.Value)
                    If s.Length = 0 OrElse IsTextDate(s) Then Return False
                ElseIf TypeOf ctx.Value Is Double AndAlso Not ctx.IsDate Then
                    s = ctx.Shown()
                Else : Return False
                End If
                Dim t As String = s
                Select Case fnIndex
                    ' With s = "abcdef" and argInt1 = 3: left gives "abc" and right gives "def". A
                    ' count at or above the length leaves s as it is, which then reports no
                    ' change.
                    Case 22 : If s.Length > argInt1 Then t = s.Substring(0, argInt1)
                    Case 36 : If s.Length > argInt1 Then t = s.Substring(s.Length - argInt1)
                    ' Mid with start 2 and count 3 on "abcdef" gives "bcd"; a count running past
                    ' the end returns the remainder. A start beyond the length leaves s unchanged.
                    Case 25 : If argInt1 <= s.Length Then t = Mid(s, argInt1, argInt2)
                    ' Removing 3 from the left of "abcdef" gives "def", and from the right gives
                    ' "abc". Removing the whole length or more empties the cell.
                    Case 32 : t = If(s.Length > argInt1, s.Substring(argInt1), "")
                    Case 33 : t = If(s.Length > argInt1, s.Substring(0, s.Length - argInt1), "")
                End Select
                result = t
                Return Not String.Equals(t, s, StringComparison.Ordinal)
            ' Clears every non-empty cell that TryDate rejects; date values and date-like text
            ' stay.
            Case 28 ' remove cells if not date
                Dim dt As Date, isDate As Boolean
                If TryDate(ctx, dt, isDate) Then Return False
                result = ""
                Return True
            ' Keeps plain numbers and numeric text. Clears everything else, including cells
            ' holding dates, because they fail the Not ctx.IsDate test.
            Case 29 ' remove cells if not numeric
                If TypeOf ctx.Value Is Double AndAlso Not ctx.IsDate Then Return False
                If TypeOf ctx.Value Is String AndAlso IsNumeric(CStr(ctx.Value)) Then Return False
                result = ""
                Return True
            ' Clears numbers, dates and any other non-text value.
            Case 30 ' remove cells if not text
                If TypeOf ctx.Value Is String Then Return False
                result = ""
                Return True
            Case 18 ' extract hyperlink
                ' Cells is indexed relative to ctx.Area. The result joins the first hyperlink's
                ' Address and SubAddress, so a link inside the workbook yields just its
                ' sub-address.
                Dim cell As Microsoft.Office.Interop.Excel.Range = ctx.Area.Cells(ctx.Row, ctx.Col)
                If cell.Hyperlinks.Count = 0 Then Return False
                result = cell.Hyperlinks.Item(1).Address & cell.Hyperlinks.Item(1).SubAddress
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Applies the numeric operation for fnIndex to one value. Unlisted indexes return d unchanged,
    ''' which FunctionRule then treats as no change for numeric cells.
    ''' </summary>
    Private Function Calculate(ByVal d As Double) As Double
        Dim x As Microsoft.Office.Interop.Excel.WorksheetFunction = Globals.ThisAddIn.Application.WorksheetFunction
        Select Case fnIndex
            Case 0 : Return Math.Abs(d)
            Case 1 : Return d + argNumber
            Case 3 : Return Math.Atan(d)
            Case 6 : Return d
            Case 7 : Return Math.Cos(d)
            Case 16 : Return d / argNumber
            Case 17 : Return Math.Exp(d)
            Case 19 : Return Math.Truncate(d)
            Case 20 : Return Math.Floor(d)
            Case 23 : Return Math.Log(d, argNumber)
            Case 27 : Return d * argNumber
            ' Rounding uses the worksheet's own functions so results match the sheet. For example,
            ' ROUND(2.5, 0) gives 3, where Math.Round would give 2.
            Case 37 : Return x.Round(d, argInt1)
            Case 38 : Return x.RoundDown(d, argInt1)
            Case 39 : Return x.RoundUp(d, argInt1)
            Case 41 : Return Math.Sign(d)
            Case 42 : Return Math.Sin(d)
            Case 43 : Return Math.Sqrt(d)
            Case 45 : Return d - argNumber
            Case 46 : Return Math.Tan(d)
            Case Else : Return d
        End Select
    End Function
    ''' <summary>
    ''' Accepts a non-date Double, or text that SafeCellWriter.IsOrdinaryNumber approves. The text
    ''' is converted with CDbl in the current culture.
    ''' </summary>
    Private Shared Function TryNumber(ByVal ctx As CellContext, ByRef d As Double) As Boolean
        If TypeOf ctx.Value Is Double Then
            If ctx.IsDate Then Return False
            d = CDbl(ctx.Value)
            Return True
        End If
        If TypeOf ctx.Value Is String AndAlso SafeCellWriter.IsOrdinaryNumber(CStr(ctx.Value)) Then
            d = CDbl(CStr(ctx.Value)) : Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Accepts a Double only when the cell is a date, and text only when IsTextDate holds. isText
    ''' tells callers which kind it was, so text results can be given a date format.
    ''' </summary>
    Private Shared Function TryDate(ByVal ctx As CellContext, ByRef dt As Date, ByRef isText As Boolean) As Boolean
        isText = False
        If TypeOf ctx.Value Is Double Then
            If Not ctx.IsDate Then Return False
            dt = Date.FromOADate(CDbl(ctx.Value)) : Return True
        End If
        If TypeOf ctx.Value Is String AndAlso IsTextDate(CStr(ctx.Value)) Then
            dt = CDate(CStr(ctx.Value)) : isText = True : Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Excludes numeric strings because IsDate also accepts some of them; "12.5", for example,
    ''' stays a number rather than a date.
    ''' </summary>
    Private Shared Function IsTextDate(ByVal s As String) As Boolean
        Return Not IsNumeric(s) AndAlso IsDate(s)
    End Function
    ''' <summary>
    ''' part selects 0 for day, 1 for month, anything else for year. The part is written as a number
    ''' with General format so it is not shown as a date.
    ''' </summary>
    Private Function DatePartResult(ByVal ctx As CellContext, ByRef result As Object, ByVal part As Integer) As Boolean
        Dim dt As Date, isText As Boolean
        If Not TryDate(ctx, dt, isText) Then Return False
        Select Case part
            Case 0 : result = CDbl(dt.Day)
            Case 1 : result = CDbl(dt.Month)
            Case Else : result = CDbl(dt.Year)
        End Select
        ctx.ResultFormat = "General"
        Return True
    End Function
    Private Shared Function CleanText(ByVal s As String) As String
        ' vbCrLf is replaced before vbCr and vbLf so a Windows line break becomes one space, not
        ' two. Tabs and non-breaking spaces also become spaces.
        Dim u As String = s.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " ").Replace(ChrW(160), " ")
        ' Then deletes the remaining control characters plus the zero-width space and the
        ' byte-order mark.
        Return System.Text.RegularExpressions.Regex.Replace(u, "[\p{Cc}" & ChrW(&H200B) & ChrW(&HFEFF) & "]", "")
    End Function
    ''' <summary>
    ''' Char.IsDigit accepts any Unicode decimal digit, not only 0–9.
    ''' </summary>
    Private Shared Function DigitsIn(ByVal s As String) As String
        Dim sb As New StringBuilder(s.Length)
        For Each ch As Char In s
            If Char.IsDigit(ch) Then sb.Append(ch)
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Clears the argument boxes, then shows and labels the inputs the chosen function needs. The
    ''' index comes from items for the same reason as in btngenerate_Click.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ListBox1.SelectedIndexChanged
        On Error Resume Next

        txtarg1.Text = ""
        txtarg2.Text = ""
        txtarg3.Text = ""
        txtarg4.Text = ""

        buf_row_fixed1 = False
        buf_row_fixed2 = False
        buf_row_fixed3 = False
        buf_row_fixed4 = False
        If ListBox1.SelectedItem Is Nothing Then Return
        Dim inx As Integer = Array.IndexOf(items, ListBox1.SelectedItem.ToString)
        Select Case inx

            Case 22 'left
                args_visible_1()
                lblarg1.Text = LocalizationService.T("No# of digits:")
            Case 36 'right
                args_visible_1()
                lblarg1.Text = LocalizationService.T("No# of digits:")
            Case 32 'remove from left
                args_visible_1()
                lblarg1.Text = LocalizationService.T("No# of digits:")
            Case 33 'remove from right
                args_visible_1()
                lblarg1.Text = LocalizationService.T("No# of digits:")
            Case 25
                args_visible_2()
                lblarg1.Text = LocalizationService.T("start  position:")
                lblarg2.Text = LocalizationService.T("number of chars:")
            Case 37
                args_visible_1()
                lblarg1.Text = LocalizationService.T("No# of digits to round:")
            Case 39
                args_visible_1()
                lblarg1.Text = LocalizationService.T("No# of digits to round:")
            Case 38
                args_visible_1()
                lblarg1.Text = LocalizationService.T("No# of digits to round:")
            Case 10 'dateadd, years
                args_visible_1()
                lblarg1.Text = LocalizationService.T("No# of years:")
            Case 9 'dateadd, months
                args_visible_1()
                lblarg1.Text = LocalizationService.T("No# of months:")
            Case 8 'dateadd, days
                args_visible_1()
                lblarg1.Text = LocalizationService.T("No# of days:")
            Case 23
                args_visible_1()
                lblarg1.Text = LocalizationService.T("base:")
            Case 1
                args_visible_1()
                lblarg1.Text = LocalizationService.T("number:")
            Case 45
                args_visible_1()
                lblarg1.Text = LocalizationService.T("number:")
            Case 27
                args_visible_1()
                lblarg1.Text = LocalizationService.T("number:")
            Case 16
                args_visible_1()
                lblarg1.Text = LocalizationService.T("number:")
            ' Every function that takes no argument hides all inputs; unknown indexes leave
            ' visibility as it was.
            Case 0, 2, 3, 4, 5, 6, 7, 11, 12, 13, 14, 15, 17, 18, 19, 20, 21, 24, 26, 28, 29, 30, 31, 34, 35, 40, 41, 42, 43, 44, 46, 47, 48, 49
                args_visible_0()
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Each args_visible_N helper shows the first N label/box pairs and hides the rest.
    ''' </summary>
    Private Sub args_visible_3()
        With Me
            .lblarg1.Visible = True
            .lblarg2.Visible = True
            .lblarg3.Visible = True
            .lblarg4.Visible = False

            .txtarg1.Visible = True
            .txtarg2.Visible = True
            .txtarg3.Visible = True
            .txtarg4.Visible = False

        End With
    End Sub
    Private Sub args_visible_1()
        With Me
            .lblarg1.Visible = True
            .lblarg2.Visible = False
            .lblarg3.Visible = False
            .lblarg4.Visible = False

            .txtarg1.Visible = True
            .txtarg2.Visible = False
            .txtarg3.Visible = False
            .txtarg4.Visible = False
        End With
    End Sub
    Private Sub args_visible_2()
        With Me
            .lblarg1.Visible = True
            .lblarg2.Visible = True
            .lblarg3.Visible = False
            .lblarg4.Visible = False

            .txtarg1.Visible = True
            .txtarg2.Visible = True
            .txtarg3.Visible = False
            .txtarg4.Visible = False
        End With
    End Sub
    Private Sub args_visible_4()
        With Me
            .lblarg1.Visible = True
            .lblarg2.Visible = True
            .lblarg3.Visible = True
            .lblarg4.Visible = True

            .txtarg1.Visible = True
            .txtarg2.Visible = True
            .txtarg3.Visible = True
            .txtarg4.Visible = True

        End With
    End Sub
    Private Sub args_visible_0()
        With Me
            .lblarg1.Visible = False
            .lblarg2.Visible = False
            .lblarg3.Visible = False
            .lblarg4.Visible = False

            .txtarg1.Visible = False
            .txtarg2.Visible = False
            .txtarg3.Visible = False
            .txtarg4.Visible = False
        End With
    End Sub
    ''' <summary>
    ''' Rounds down to a multiple of floorThreshold using integer division: 17 and 5 give 15. A zero
    ''' threshold raises a divide-by-zero error.
    ''' </summary>
    Private Function IntFloor(ByVal originalValue As Integer, ByVal floorThreshold As Integer) As Object
        Return originalValue \ floorThreshold * floorThreshold
    End Function

    ''' <summary>
    ''' Rounds up by adding threshold - 1 first. For example, 17 and 5 give 21 - 1 = 20, and 15
    ''' gives 19 - 4 = 15.
    ''' </summary>
    Private Function IntCeiling(ByVal originalValue As Integer, ByVal floorThreshold As Integer) As Object
        originalValue += floorThreshold - 1
        Return originalValue - (originalValue Mod floorThreshold)
    End Function

    ''' <summary>
    ''' Stores the pane's width whenever it resizes, unless PaneChrome.SuppressSave reports it
    ''' should not.
    ''' </summary>
    Private Sub UCfunctions_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        On Error Resume Next
        If PaneChrome.SuppressSave(Me) Then Return
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCfunctions", CLng(mprocedures.CTP_functions.Width))
    End Sub

    ''' <summary>
    ''' A left click opens the settings menu at the pointer position on btnslide.
    ''' </summary>
    Private Sub btnslide_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles btnslide.MouseDown
        If e.Button = MouseButtons.Left Then
            ContextMenuStrip1.Show(btnslide, e.Location)
        End If
    End Sub
    ''' <summary>
    ''' Writes each control's value under the pane name plus control name. Direct children and
    ''' children of group boxes are covered, with checkboxes, radio buttons and NumericUpDown values
    ''' stored alongside text and list selections.
    ''' </summary>
    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next
        Dim key As Microsoft.Win32.RegistryKey
        ' Creating the key first makes sure OpenSubKey below returns a key and that
        ' LoadRememberedSettings finds it on the next load.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF").Close()

        key = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)


        ' Each value name is the pane name plus the control name, the same key LoadRememberedSettings reads. ListBox
        ' indexes are stored as strings.
        For Each control As Control In Me.Controls

            If TypeOf control Is GroupBox Then
                For Each txtbox As ListBox In control.Controls.OfType(Of ListBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txtbox.Name, CStr(txtbox.SelectedIndex))
                Next
                For Each txtbox As CheckBox In control.Controls.OfType(Of CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txtbox.Name, txtbox.Checked)
                Next
                For Each txtbox As RadioButton In control.Controls.OfType(Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txtbox.Name, txtbox.Checked)
                Next
                For Each txtbox As TextBox In control.Controls.OfType(Of TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txtbox.Name, txtbox.Text)
                Next
                For Each txtbox As NumericUpDown In control.Controls.OfType(Of NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txtbox.Name, txtbox.Value)
                Next
            End If


            If TypeOf control Is ListBox Then
                For Each txtbox As ListBox In Me.Controls.OfType(Of ListBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txtbox.Name, CStr(txtbox.SelectedIndex))
                Next
            End If
            If TypeOf control Is CheckBox Then
                For Each txtbox As CheckBox In Me.Controls.OfType(Of CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txtbox.Name, txtbox.Checked)
                Next
            End If
            If TypeOf control Is RadioButton Then
                For Each txtbox As RadioButton In Me.Controls.OfType(Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txtbox.Name, txtbox.Checked)
                Next
            End If
            If TypeOf control Is TextBox Then
                For Each txtbox As TextBox In Me.Controls.OfType(Of TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txtbox.Name, txtbox.Text)
                Next
            End If
            If TypeOf control Is NumericUpDown Then
                For Each txtbox As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txtbox.Name, txtbox.Value)
                Next
            End If

        Next
        key.Close()
    End Sub

    ''' <summary>
    ''' Clears the inputs, then deletes the stored value for every control. DeleteValue fails for
    ''' names never stored, and On Error Resume Next skips those.
    ''' </summary>
    Private Sub ResetToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next
        ' Emptying the search refilters to the full list through txtsearch_TextChanged.
        txtsearch.Text = ""
        txtarg1.Text = ""
        txtarg2.Text = ""
        txtarg3.Text = ""
        txtarg4.Text = ""

        lblarg1.Visible = False
        lblarg2.Visible = False
        lblarg3.Visible = False
        lblarg4.Visible = False

        txtarg1.Visible = False
        txtarg2.Visible = False
        txtarg3.Visible = False
        txtarg4.Visible = False

        Dim key As Microsoft.Win32.RegistryKey

        For Each control As Control In Me.Controls

            If TypeOf control Is GroupBox Then
                For Each txtbox As Control In control.Controls.OfType(Of Control)()

                    key = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                    ' Once the search value is gone, LoadRememberedSettings takes the branch that
                    ' clears and hides the inputs.
                    key.DeleteValue(Me.Name + txtbox.Name)
                    key.Close()
                Next
            End If


            For Each txtbox As Control In Me.Controls.OfType(Of Control)()
                key = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                key.DeleteValue(Me.Name + txtbox.Name)
                key.Close()
            Next

        Next

    End Sub

    ''' <summary>
    ''' Opens the help page through mprocedures.Navigate1.
    ''' </summary>
    Private Sub HelpToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        mprocedures.Navigate1("https://symetra.com/excel-advanced-functions/")
    End Sub
End Class
