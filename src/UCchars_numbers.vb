' Removes chosen kinds of characters from the text of the selected Excel cells, driven by the
' checkboxes, combo boxes and custom text box on this task pane. The Remove button's handler turns
' the pane's state into instance flags and a custom character set, then removeCharsProc picks and
' checks the target range, optionally backs up the sheet, silences Excel and passes each area to
' SafeCellWriter.CleanArea with RemoveRule as the per-cell callback. RemoveRule decides which
' values qualify and calls oneCell, which applies the regex rules enabled by those flags in a
' fixed order. The remaining handlers enable dependent inputs, and save, load or clear the pane's
' control values and width in the registry.
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.Win32

Public Class UCchars_numbers
    Dim fnt As Font
    ''' <summary>
    ''' Set to the loaded instance in the Load handler, so code elsewhere can reach this pane
    ''' through the shared field.
    ''' </summary>
    Public Shared f As UCchars_numbers
    ''' <summary>
    ''' The remove_* flags are rewritten from the controls on every Remove click and read by
    ''' oneCell, so they always describe the most recent click.
    ''' </summary>
    Dim remove_only_numbers As Boolean = False
    Dim remove_numbers_with_period As Boolean = False
    Dim remove_all_alpha As Boolean = False
    Dim remove_capital_letters As Boolean = False
    Dim remove_small_letters As Boolean = False
    Dim remove_Non_numeric As Boolean = False
    Dim remove_Non_alpha As Boolean = False
    Dim remove_Non_printing As Boolean = False
    Dim remove_symbols_punctations As Boolean = False
    Dim remove_Non_alphanumeric As Boolean = False
    Dim remove_Custom As Boolean = False
    Dim xStr As String
    Dim xOut As String
    Dim xTemp As String
    ''' <summary>
    ''' Rebuilt by CustomCharSet from txtCustom on each Remove click.
    ''' </summary>
    Dim customChars As HashSet(Of Char) = New HashSet(Of Char)
    Dim ascVar As Integer = 0

    ''' <summary>
    ''' Separators that do not make a cell worth keeping on their own: a result such as " - / " is
    ''' turned into an empty cell by RemoveRule.
    ''' </summary>
    Private Shared ReadOnly LeftoverChars As Char() = {" "c, ChrW(160), ControlChars.Tab, ControlChars.Cr, ControlChars.Lf,
        "-"c, "."c, ","c, "/"c}
    Private Shared ReadOnly regex_double_spaces As Regex = New Regex(" {2,}")
    ''' <summary>
    ''' Needs a digit at both ends, so a single digit never matches, while "1,234.56" matches whole
    ''' and is handed to SettleDecimalMark before the Non-numeric and Non-alphanumeric rules run.
    ''' </summary>
    Private Shared ReadOnly regex_number_with_marks As Regex = New Regex("\d[\d.,]*\d")

    ' One pattern per remove option.
    Dim regex_remove_numbers As Regex = New Regex("\d")
    ''' <summary>
    ''' Combining marks are included so an accented letter stored as base letter plus mark is
    ''' removed completely.
    ''' </summary>
    Dim regex_remove_all_alpha As Regex = New Regex("[\p{L}\p{M}]")
    ''' <summary>
    ''' Built when the instance is created, so it uses the culture's decimal mark at that moment.
    ''' Fractions are tried first, then integers with an optional decimal part: with "." as the
    ''' mark, "Price 12.50 or 3/4" leaves "Price  or ", and the double space is collapsed later in
    ''' RemoveRule.
    ''' </summary>
    Dim regex_remove_numbers_with_period As Regex = New Regex("\d+/\d+|\d+(" & DecimalMarkPattern() & "\d+)?")
    ''' <summary>
    ''' Only uppercase letters match; title-case letters and letters without case are left alone by
    ''' this rule and by the lowercase rule below.
    ''' </summary>
    Dim regex_remove_capital_letters As Regex = New Regex("\p{Lu}")
    Dim regex_remove_small_letters As Regex = New Regex("\p{Ll}")
    ''' <summary>
    ''' Removes everything except digits, whitespace, the decimal mark and "/". The lookahead keeps
    ''' a "-" only at the very start and only before a digit, so "-12.5 kg" gives "-12.5" after the
    ''' trim, while "abc-5" gives "5". A decimal mark with no digit after it, and a "/" without a
    ''' digit on both sides, are removed too.
    ''' </summary>
    Dim regex_remove_non_numeric As Regex = New Regex("(?!^-\d)[^\d\s" & DecimalMarkPattern() & "/]|" & DecimalMarkPattern() & "(?!\d)|(?<!\d)/|/(?!\d)")
    ''' <summary>
    ''' Keeps letters, marks and plain spaces only; oneCell turns line breaks and tabs into spaces
    ''' first, so words on separate lines stay apart.
    ''' </summary>
    Dim regex_remove_non_alpha As Regex = New Regex("[^\p{L}\p{M} ]")
    ''' <summary>
    ''' Same leading-minus and trailing-decimal-mark handling as the Non-numeric pattern, but
    ''' letters and decimal digits survive too: with "." as the mark, "Total: 5." becomes "Total 5".
    ''' </summary>
    Dim regex_remove_non_alpha_numeric As Regex = New Regex("(?!^-\d)[^\p{L}\p{M}\p{Nd}\s" & DecimalMarkPattern() & "]|" & DecimalMarkPattern() & "(?!\d)")
    ''' <summary>
    ''' Matches control characters (Cc) plus the zero-width space and the zero-width no-break space
    ''' (byte order mark), none of which show in a cell.
    ''' </summary>
    Dim regex_remove_non_printing As Regex = New Regex("[\p{Cc}" & ChrW(&H200B) & ChrW(&HFEFF) & "]")


    ''' <summary>
    ''' Validates the choices, then maps them to flags; the backup checkbox is not one of the
    ''' options counted in the first check, so it alone is not enough to run.
    ''' </summary>
    Private Sub btnremove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnremove.Click
        On Error Resume Next
        If chknumbers.Checked = False And chkchars.Checked = False And chkNonNumeric.Checked = False And chkNonAlpha.Checked = False And chkNonPrinting.Checked = False And chkallnoncharsnumbers.Checked = False And chkCustom.Checked = False Then
            MsgBox(LocalizationService.T("-Please check at least one of the options."), MsgBoxStyle.Critical, LocalizationService.T("Remove Characters"))
            Exit Sub
        End If

        If chknumbers.Checked = True And cNumeric.Text = Nothing Then
            MsgBox(LocalizationService.T("-Please select Numeric Type from the list."), MsgBoxStyle.Critical, LocalizationService.T("Remove Characters"))
            Exit Sub
        End If

        If chkchars.Checked = True And cAlpha.Text = Nothing Then
            MsgBox(LocalizationService.T("-Please select Alpha Type from the list."), MsgBoxStyle.Critical, LocalizationService.T("Remove Characters"))
            Exit Sub
        End If

        If chkCustom.Checked = True And txtCustom.Text = Nothing Then
            MsgBox(LocalizationService.T("-Please fill a custom chars."), MsgBoxStyle.Critical, LocalizationService.T("Remove Characters"))
            Exit Sub
        End If

        ' In cNumeric, index 0 means digits only and index 1 means whole numbers with decimals or
        ' fractions; in cAlpha, 0 means all letters, 1 capitals and 2 small letters. Any other
        ' index sets no flag.
        If chknumbers.Checked = True And cNumeric.SelectedIndex = 0 Then
            remove_only_numbers = True
        Else
            remove_only_numbers = False
        End If

        If chknumbers.Checked = True And cNumeric.SelectedIndex = 1 Then
            remove_numbers_with_period = True
        Else
            remove_numbers_with_period = False
        End If

        If chkchars.Checked = True And cAlpha.SelectedIndex = 0 Then
            remove_all_alpha = True
        Else
            remove_all_alpha = False
        End If

        If chkchars.Checked = True And cAlpha.SelectedIndex = 1 Then
            remove_capital_letters = True
        Else
            remove_capital_letters = False
        End If

        If chkchars.Checked = True And cAlpha.SelectedIndex = 2 Then
            remove_small_letters = True
        Else
            remove_small_letters = False
        End If

        If chkNonNumeric.Checked = True Then
            remove_Non_numeric = True
        Else
            remove_Non_numeric = False
        End If

        If chkNonAlpha.Checked = True Then
            remove_Non_alpha = True
        Else
            remove_Non_alpha = False
        End If

        If chkNonPrinting.Checked = True Then
            remove_Non_printing = True
        Else
            remove_Non_printing = False
        End If

        If chkallnoncharsnumbers.Checked = True Then
            remove_Non_alphanumeric = True
        Else
            remove_Non_alphanumeric = False
        End If

        If chkCustom.Checked = True Then
            remove_Custom = True
        Else
            remove_Custom = False
        End If

        xStr = ""
        xOut = ""
        xTemp = ""
        ' The set is built even when Custom is off; oneCell ignores it unless remove_Custom is
        ' set.
        customChars = CustomCharSet(txtCustom.Text)
        removeCharsProc()
    End Sub

    ''' <summary>
    ''' Finds the cells to clean, refuses blank or write-blocked targets, then processes them area
    ''' by area under saved-and-restored Excel settings, with progress shown in Label5.
    ''' </summary>
    Private Sub removeCharsProc()
        Dim xl = Globals.ThisAddIn.Application

        Dim sht As Excel.Worksheet = Nothing
        Try
            ' Reading the active sheet or casting it to a worksheet can throw, for example on a
            ' chart sheet; sht then stays Nothing and the method returns quietly.
            sht = xl.ActiveSheet
        Catch
        End Try
        If sht Is Nothing Then Exit Sub

        ' -------------------------------------------------
        ' Work on the selection; when the whole sheet is
        ' selected, use the sheet's used range instead.
        ' -------------------------------------------------
        Dim rng As Excel.Range = Nothing
        Try
            ' Selection is re-read through its address to get a Range on this sheet; when the
            ' selection is not a range, the call fails and rng stays Nothing.
            Dim sel As Excel.Range = sht.Range(xl.ActiveWindow.Selection.address)
            ' Spans from the first to the last cell of the sheet; equal A1 addresses mean the user
            ' selected the whole sheet, where walking every cell would be far too slow.
            Dim allCells As Excel.Range = sht.Range(sht.Cells(1), sht.Cells(sht.Rows.Count, sht.Columns.Count))
            If sel.Address(, , Excel.XlReferenceStyle.xlA1) = allCells.Address(, , Excel.XlReferenceStyle.xlA1) Then
                rng = sht.UsedRange
            Else
                rng = sel
            End If
        Catch
        End Try
        If rng Is Nothing Then Exit Sub

        Dim usedRange As Excel.Range = Nothing
        Try
            ' Intersect gives Nothing when the selection lies wholly outside the used range; the
            ' selection is then kept and the CountA check below reports it as blank.
            usedRange = xl.Intersect(rng, sht.UsedRange)
        Catch
        End Try
        If usedRange Is Nothing Then usedRange = rng

        Dim targets As Excel.Range = Nothing
        Try
            ' When VisibleCellsOf returns a range, the work is narrowed to that range; on failure
            ' or Nothing, the intersected range stays in use.
            targets = VisibleCellsOf(usedRange)
        Catch
        End Try
        If Not targets Is Nothing Then usedRange = targets

        Dim hasTargets As Boolean = False
        Try
            ' CountA counts non-empty cells; a count of zero and a failed call both lead to the
            ' blank-cells message.
            hasTargets = (xl.WorksheetFunction.CountA(usedRange) > 0)
        Catch
        End Try
        If Not hasTargets Then
            MsgBox(LocalizationService.T("-Please select NON-Blank cells."), MsgBoxStyle.Critical, LocalizationService.T("Remove Characters"))
            Exit Sub
        End If

        ' Checked before the backup, so no copy is made when the cells cannot be written.
        If SafeCellWriter.IsBlockedByProtection(sht, usedRange) Then
            DoseMsgBox(LocalizationService.T("This sheet is protected. Please unprotect it, then try again."),
                       MsgBoxStyle.Critical, LocalizationService.T("Remove Characters"))
            Exit Sub
        End If

        ' The copy is taken before Excel is silenced and before any cell changes.
        If chkbackupsheet.Checked = True Then
            CopySheet()
        End If

        ' Total cell count for the progress percentage.
        Dim total As Long = 0
        Try
            ' Used only for the percentage; if reading the count fails it stays 0 and ShowProgress
            ' shows nothing.
            total = usedRange.Cells.Count
        Catch
        End Try

        ' ----------------------------------------------------------------
        ' Silence Excel, reset the abort flag, then walk every area
        ' reporting progress that can be cancelled with Esc.
        ' ----------------------------------------------------------------
        Dim xlState = HardenExcel(xl)

        ' Cleared before the loop so a cancel left over from an earlier run does not stop this one
        ' at once.
        get_out = False
        Try
            UpdateLabel(LocalizationService.T("Removing..."))

            Dim done As Long = 0
            Dim lastPct As Integer = 0

            ' A multi-block selection has several areas; the cancel flag is checked before and
            ' after each one, so a stop leaves earlier areas already cleaned.
            For Each area As Excel.Range In usedRange.Areas
                ScanKeyboard("")
                If get_out Then Exit For

                ' The lambda captures lastPct, and ShowProgress updates it by reference, so the
                ' 5-point throttle carries over from one area to the next.
                SafeCellWriter.CleanArea(area, AddressOf RemoveRule, True, False, False, done, Sub(d) ShowProgress(d, total, lastPct))
                If get_out Then Exit For
            Next
        Catch ex As Exception
            MsgBox(LocalizationService.T("Error:") & ex.Message, MsgBoxStyle.Critical, LocalizationService.T("Remove Characters"))
        Finally
            ' Runs after success, error or cancel alike, so the label is always hidden and Excel's
            ' saved settings always put back.
            HideLabel()
            SoftenExcel(xl, xlState)
        End Try
    End Sub

    ' ----------------------------------------------------------------
    ' Cell rule for the Remove Characters pane - every selected option
    ' is applied to the cell's text in one pass. Returns False when
    ' the cell is to be left as it is.
    ' ----------------------------------------------------------------
    Private Function RemoveRule(ctx As CellContext, ByRef result As Object) As Boolean
        ' Only non-empty text and non-date numbers are eligible; booleans, errors, blanks and
        ' dates are left as they are. For example, the text "Qty 42" with all letters removed
        ' becomes " 42", then "42", and is written back as the number 42.
        Dim s As String
        If TypeOf ctx.Value Is String Then
            s = CStr(ctx.Value)
            If s.Length = 0 Then Return False
            ' Text that reads as a date is skipped, unless Non-numeric
            ' removal is on and the text is a plain number.
            If IsDate(s) AndAlso Not (remove_Non_numeric AndAlso SafeCellWriter.IsOrdinaryNumber(s.Trim())) Then Return False
        ElseIf TypeOf ctx.Value Is Double AndAlso ctx.IsDate = False Then
            ' CStr on a Double uses the current culture, so the decimal mark in s is the one that
            ' DecimalMarkPattern expects.
            s = CStr(ctx.Value)
        Else
            Return False
        End If

        Dim cleaned As String = oneCell(s)
        Dim unchanged As Boolean = String.Equals(cleaned, s, StringComparison.Ordinal)

        ' Nothing matched: only a text number under Non-numeric removal
        ' goes on, so it can be written back as a number.
        If unchanged Then
            ' A text number under Non-numeric continues even when nothing was removed, so that
            ' "12.5" stored as text can be rewritten as the number 12.5 below.
            If Not remove_Non_numeric OrElse Not TypeOf ctx.Value Is String Then Return False
        End If

        ' Collapse the runs of spaces left behind into single spaces and
        ' clear the cell if only leftover separators remain.
        If Not unchanged Then
            ' Trim(" "c) trims only spaces; tabs or line breaks left at the ends are kept.
            cleaned = regex_double_spaces.Replace(cleaned, " ").Trim(" "c)
        End If
        ' For example, "A-1" with letters and digits removed leaves "-", which empties the cell.
        If cleaned.Trim(LeftoverChars).Length = 0 Then
            cleaned = ""
        End If

        ' A result that is a plain number is written back as a number.
        Dim t2 As String = cleaned.Trim()
        If t2.Length > 0 AndAlso SafeCellWriter.IsOrdinaryNumber(t2) Then
            Try
                ' CDbl parses using the current culture; if it throws, the cleaned text is written
                ' instead.
                result = CDbl(t2)
                Return True
            Catch
            End Try
        End If
        ' Reached only by an unchanged text number that was not written as a number, so the cell
        ' keeps its value.
        If unchanged Then Return False
        result = cleaned
        Return True
    End Function

    ' Turns line breaks and tabs into spaces.
    Private Shared Function BreaksToSpaces(ByVal s As String) As String
        ' CR LF is replaced first so the pair becomes one space rather than two.
        Return s.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " ")
    End Function


    ' ----------------------------------------------------------------
    ' Applies the enabled remove rules to a single cell's text, in a
    ' fixed order. Each rule replaces only what matches.
    ' ----------------------------------------------------------------
    Private Function oneCell(ByVal text As String) As String
        ' The order matters when options combine: with Non-numeric and Non-alpha both on, "ab 12"
        ' first becomes "12", then Non-alpha removes the digits and the cell ends up empty.
        Dim s As String = text

        If remove_only_numbers Then
            s = regex_remove_numbers.Replace(s, "")
        End If

        If remove_all_alpha Then
            s = regex_remove_all_alpha.Replace(s, "")
        End If

        If remove_numbers_with_period Then
            s = regex_remove_numbers_with_period.Replace(s, "")
        End If

        If remove_capital_letters Then
            s = regex_remove_capital_letters.Replace(s, "")
        End If

        If remove_small_letters Then
            s = regex_remove_small_letters.Replace(s, "")
        End If

        If remove_Non_numeric Then
            ' Settling the marks first keeps the decimal part whole: with "," as the regional
            ' mark, "1,234.56" becomes "1234,56", whereas without settling the "." would be
            ' dropped and "1,23456" kept.
            s = regex_remove_non_numeric.Replace(regex_number_with_marks.Replace(s, AddressOf SettleDecimalMark), "").Trim()
        End If

        If remove_Non_alpha Then
            s = regex_remove_non_alpha.Replace(BreaksToSpaces(s), "")
        End If

        If remove_Non_alphanumeric Then
            ' Uses the same mark settling as Non-numeric, so a number inside text keeps one
            ' decimal mark, such as "1.234,5 kg" becoming "1234.5 kg" when "." is the mark.
            s = regex_remove_non_alpha_numeric.Replace(regex_number_with_marks.Replace(s, AddressOf SettleDecimalMark), "")
        End If

        If remove_Non_printing Then
            ' Tab, CR and LF are control characters too, so they are turned into spaces first to
            ' keep words apart, and non-breaking spaces become ordinary spaces.
            s = regex_remove_non_printing.Replace(BreaksToSpaces(s).Replace(ChrW(160), " "c), "")
        End If

        ' A character-by-character filter; matching is exact and case-sensitive, so "a" in the set
        ' does not remove "A".
        If remove_Custom AndAlso customChars.Count > 0 Then
            Dim sb As StringBuilder = New StringBuilder(s.Length)
            For i As Integer = 0 To s.Length - 1
                If Not customChars.Contains(s(i)) Then
                    sb.Append(s(i))
                End If
            Next
            s = sb.ToString()
        End If

        Return s
    End Function

    ' The first character of the regional decimal separator, escaped
    ' for use inside a regex.
    Private Shared Function DecimalMarkPattern() As String
        ' Only the first character of the separator is used, and "." is used when the culture
        ' gives none.
        Dim dm As String = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        If String.IsNullOrEmpty(dm) Then dm = "."
        Return Regex.Escape(dm.Substring(0, 1))
    End Function

    ' Rewrites a number that holds both "." and ",": when the rightmost
    ' mark occurs only once, it becomes the regional decimal separator
    ' and the other marks are dropped.
    Private Shared Function SettleDecimalMark(ByVal m As Match) As String
        ' For example, "1.234,5" has its last mark at index 5, a "," that occurs only once, so the
        ' result is "1234" plus the regional separator plus "5". In "1.2,3,4" the last mark ","
        ' also occurs earlier, so the match is returned unchanged, as is any match that lacks one
        ' of the two marks.
        Dim s As String = m.Value
        Dim dotAt As Integer = s.LastIndexOf("."c)
        Dim commaAt As Integer = s.LastIndexOf(","c)
        If dotAt < 0 OrElse commaAt < 0 Then Return s

        Dim decAt As Integer = Math.Max(dotAt, commaAt)
        If s.IndexOf(s(decAt)) <> decAt Then Return s

        Return s.Substring(0, decAt).Replace(".", "").Replace(",", "") &
               CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator &
               s.Substring(decAt + 1)
    End Function

    ' ----------------------------------------------------------------
    ' Builds the character set for the Custom option. "X-Y" stands for
    ' the range from X to Y when X is a letter or digit, both are of
    ' the same kind and X comes before Y; other characters are taken
    ' as typed.
    ' ----------------------------------------------------------------
    Private Shared Function CustomCharSet(ByVal typed As String) As HashSet(Of Char)
        ' For example, "a-e#" yields a, b, c, d, e and #, while "z-a" and a trailing "a-" are
        ' taken as the literal characters, including the "-". A range needs a character after the
        ' "-", which is why the test is i + 2 < typed.Length.
        Dim ret As HashSet(Of Char) = New HashSet(Of Char)
        If String.IsNullOrEmpty(typed) Then Return ret

        Dim i As Integer = 0
        Do While i < typed.Length
            If i + 2 < typed.Length AndAlso typed(i + 1) = "-"c AndAlso
               IsCustomRange(typed(i), typed(i + 2)) Then
                ' Inclusive on both ends, so "0-9" adds all ten digits.
                For c As Integer = AscW(typed(i)) To AscW(typed(i + 2))
                    ret.Add(ChrW(c))
                Next
                i += 3
            Else
                ret.Add(typed(i))
                i += 1
            End If
        Loop
        Return ret
    End Function

    ''' <summary>
    ''' "a-z" and "1-9" pass because both ends share a Unicode category; "A-z" fails (uppercase
    ''' versus lowercase), as does any range whose first character is not before the last.
    ''' </summary>
    Private Shared Function IsCustomRange(ByVal first As Char, ByVal last As Char) As Boolean
        If first >= last Then Return False
        If Not (Char.IsLetter(first) OrElse Char.IsDigit(first)) Then Return False
        Return Char.GetUnicodeCategory(first) = Char.GetUnicodeCategory(last)
    End Function

    ''' <summary>
    ''' Holds the five application settings that HardenExcel reads, so SoftenExcel can restore them.
    ''' </summary>
    Private Structure ExcelState
        Dim EnableEvents As Boolean
        Dim Calculation As Excel.XlCalculation
        Dim ScreenUpdating As Boolean
        Dim DisplayAlerts As Boolean
        Dim Cursor As Excel.XlMousePointer
    End Structure

    ' Saves Excel's application state and silences it before the write.
    Private Function HardenExcel(ByVal xl As Object) As ExcelState
        ' All five values are read before any is changed, so a failure while reading leaves Excel
        ' as it was.
        HardenExcel = Nothing
        Try
            HardenExcel.EnableEvents = CBool(xl.EnableEvents)
            HardenExcel.Calculation = CType(CInt(xl.Calculation), Excel.XlCalculation)
            HardenExcel.ScreenUpdating = CBool(xl.ScreenUpdating)
            HardenExcel.DisplayAlerts = CBool(xl.DisplayAlerts)
            HardenExcel.Cursor = CType(CInt(xl.Cursor), Excel.XlMousePointer)
            xl.EnableEvents = False
            xl.Calculation = Excel.XlCalculation.xlCalculationManual
            xl.ScreenUpdating = False
            xl.DisplayAlerts = False
            xl.Cursor = Excel.XlMousePointer.xlWait
        Catch
            ' not fatal; keep whatever was changed
        End Try
    End Function

    ''' <summary>
    ''' Writes the saved values back inside one Try, so a failure on one setting skips the ones
    ''' after it.
    ''' </summary>
    Private Sub SoftenExcel(ByVal xl As Object, ByVal prev As ExcelState)
        Try
            xl.Cursor = prev.Cursor
            xl.Calculation = prev.Calculation
            xl.EnableEvents = prev.EnableEvents
            xl.ScreenUpdating = prev.ScreenUpdating
            xl.DisplayAlerts = prev.DisplayAlerts
        Catch
        End Try
    End Sub

    ' ----------------------------------------------------------------
    ' Shows the progress text in the pane's label.
    ' ----------------------------------------------------------------
    Private Sub UpdateLabel(ByVal text As String)
        Try
            Label5.Visible = True
            Label5.Text = text
            ' Refresh repaints the label at once instead of waiting for the next paint message, so
            ' progress shows while the loop runs.
            Label5.Refresh()
        Catch
        End Try
    End Sub

    Private Sub HideLabel()
        Try
            Label5.Visible = False
            Label5.Text = ""
        Catch
        End Try
    End Sub

    Private Sub ShowProgress(current As Long, total As Long, ByRef lastPct As Integer)
        If total <= 0 Then Exit Sub
        ' Integer division: 37 of 200 cells gives 3700 \ 200 = 18. The label changes only when the
        ' value is 5 or more points above the last shown value, or at 100.
        Dim pct As Integer = CInt(current * 100L \ total)
        If (pct - lastPct) >= 5 OrElse pct = 100 Then
            UpdateLabel(CStr(pct) & " % " & LocalizationService.T("(Press 'ESC' to cancel)"))
            lastPct = pct
        End If
    End Sub
    Private Sub chkchars_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkchars.CheckedChanged
        On Error Resume Next
        ' The alpha-type list is usable only while letter removal is on.
        If chkchars.Checked = True Then
            cAlpha.Enabled = True
        Else
            cAlpha.Enabled = False
        End If
    End Sub

    Private Sub chknumbers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chknumbers.CheckedChanged
        On Error Resume Next
        ' The numeric-type list is usable only while number removal is on.
        If chknumbers.Checked = True Then
            cNumeric.Enabled = True
        Else
            cNumeric.Enabled = False
        End If
    End Sub

    Private Sub UCchars_numbers_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' Default list choices are set before stored settings are loaded, so stored values
        ' override them.
        f = Me
        LocalizationService.Instance.ApplyTo(Me)
        cNumeric.SelectedIndex = 0
        cAlpha.SelectedIndex = 0
        LoadRememberedSettings()
    End Sub

    ''' <summary>
    ''' Loads the values saved by the Remember menu, keyed by pane name plus control name, for
    ''' controls inside group boxes and controls placed directly on the pane; a missing value falls
    ''' back to index 0, True, "" or the current value.
    ''' </summary>
    Private Sub LoadRememberedSettings()
        On Error Resume Next
        Dim rk As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        If Not rk Is Nothing Then
            ' When this stored entry reads as empty, a default set of checkboxes is applied
            ' instead of the stored values.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "chknumbers", True) = "" Then
                chkchars.Checked = False
                chknumbers.Checked = True
                chkallnoncharsnumbers.Checked = False
                chkbackupsheet.Checked = False
            Else
                For Each ctl As Control In Me.Controls
                    If TypeOf ctl Is GroupBox Then
                        For Each cmb As ComboBox In ctl.Controls.OfType(Of ComboBox)()
                            cmb.SelectedIndex = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & cmb.Name, 0)
                        Next
                        For Each chk As CheckBox In ctl.Controls.OfType(Of CheckBox)()
                            chk.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, True)
                        Next
                        For Each rdb As RadioButton In ctl.Controls.OfType(Of RadioButton)()
                            rdb.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rdb.Name, True)
                        Next
                        For Each txt As TextBox In ctl.Controls.OfType(Of TextBox)()
                            txt.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, "")
                        Next
                        For Each nud As NumericUpDown In ctl.Controls.OfType(Of NumericUpDown)()
                            nud.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & nud.Name, nud.Value)
                        Next
                    End If
                    If TypeOf ctl Is ComboBox Then
                        For Each cmb As ComboBox In Me.Controls.OfType(Of ComboBox)()
                            cmb.SelectedIndex = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & cmb.Name, 0)
                        Next
                    End If
                    If TypeOf ctl Is CheckBox Then
                        For Each chk As CheckBox In Me.Controls.OfType(Of CheckBox)()
                            chk.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, True)
                        Next
                    End If
                    If TypeOf ctl Is RadioButton Then
                        For Each rdb As RadioButton In Me.Controls.OfType(Of RadioButton)()
                            rdb.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rdb.Name, True)
                        Next
                    End If
                    If TypeOf ctl Is TextBox Then
                        For Each txt As TextBox In Me.Controls.OfType(Of TextBox)()
                            txt.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, "")
                        Next
                    End If
                    If TypeOf ctl Is NumericUpDown Then
                        For Each nud As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)()
                            nud.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & nud.Name, nud.Value)
                        Next
                    End If
                Next
            End If
            rk.Close()
        End If
    End Sub

    Private Sub UCchars_numbers_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        On Error Resume Next
        If PaneChrome.SuppressSave(Me) Then Exit Sub
        ' Stores the pane width on every resize unless PaneChrome.SuppressSave says not to.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCchars_numbers", CLng(CTP_chars_numbers.Width))
    End Sub

    ''' <summary>
    ''' Saves each control's value under the same pane-plus-control names that
    ''' LoadRememberedSettings reads; combo indexes are stored as text, and txtview stores its
    ''' back-color name instead of its text.
    ''' </summary>
    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next
        ' The key is created first so that the OpenSubKey call below can open it.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF").Close()
        Dim rk As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is GroupBox Then
                For Each cmb As ComboBox In ctl.Controls.OfType(Of ComboBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & cmb.Name, CStr(cmb.SelectedIndex))
                Next
                For Each chk As CheckBox In ctl.Controls.OfType(Of CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, chk.Checked)
                Next
                For Each rdb As RadioButton In ctl.Controls.OfType(Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rdb.Name, rdb.Checked)
                Next
                For Each txt As TextBox In ctl.Controls.OfType(Of TextBox)()
                    If txt.Name = "txtview" Then
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, txt.BackColor.Name)
                    Else
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, txt.Text)
                    End If
                Next
                For Each nud As NumericUpDown In ctl.Controls.OfType(Of NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & nud.Name, nud.Value)
                Next
            End If
            If TypeOf ctl Is ComboBox Then
                For Each cmb As ComboBox In Me.Controls.OfType(Of ComboBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & cmb.Name, CStr(cmb.SelectedIndex))
                Next
            End If
            If TypeOf ctl Is CheckBox Then
                For Each chk As CheckBox In Me.Controls.OfType(Of CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, chk.Checked)
                Next
            End If
            If TypeOf ctl Is RadioButton Then
                For Each rdb As RadioButton In Me.Controls.OfType(Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rdb.Name, rdb.Checked)
                Next
            End If
            If TypeOf ctl Is TextBox Then
                For Each txt As TextBox In Me.Controls.OfType(Of TextBox)()
                    If txt.Name = "txtview" Then
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, txt.BackColor.Name)
                    Else
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, txt.Text)
                    End If
                Next
            End If
            If TypeOf ctl Is NumericUpDown Then
                For Each nud As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & nud.Name, nud.Value)
                Next
            End If
        Next
        rk.Close()
    End Sub

    ''' <summary>
    ''' Restores the default checkboxes, then deletes the stored values of group box children and
    ''' top-level controls. DeleteValue throws when a value is missing, and On Error Resume Next
    ''' moves on to the next statement.
    ''' </summary>
    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next
        chkchars.Checked = False
        chknumbers.Checked = True
        chkallnoncharsnumbers.Checked = False
        chkbackupsheet.Checked = False

        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is GroupBox Then
                For Each chk As Control In ctl.Controls.OfType(Of Control)()
                    Dim rk As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                    rk.DeleteValue(Me.Name & chk.Name)
                    rk.Close()
                Next
            End If

            For Each chk As Control In Me.Controls.OfType(Of Control)()
                Dim rk As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                rk.DeleteValue(Me.Name & chk.Name)
                rk.Close()
            Next
        Next
    End Sub

    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown
        On Error Resume Next
        If e.Button = MouseButtons.Left Then
            ' A left click opens the pane's menu at the point that was clicked.
            ContextMenuStrip1.Show(btnslide, e.Location)
        End If
    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        On Error Resume Next
        ' Opens the help page through Navigate1.
        Navigate1("https://symetra.com/excel-remove-text-or-numbers/")
    End Sub

    Private Sub chkCustom_CheckedChanged(sender As Object, e As EventArgs) Handles chkCustom.CheckedChanged
        On Error Resume Next
        ' The custom text box is editable only while Custom is on, and the Remove handler requires
        ' it to be non-empty in that case.
        If chkCustom.Checked = True Then
            txtCustom.Enabled = True
        Else
            txtCustom.Enabled = False
        End If
    End Sub

End Class
