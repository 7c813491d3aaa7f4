' Policy-aware cell write path and its support helpers. A CellRule supplies the
' per-cell logic. Everything else is common: iterating the selection, protection
' detection, the grid, the blast-radius guards and the once-per-area flush. Pure
' helpers take only primitives or Excel values, so they carry no UI dependency.

Friend Module SafeCellWriter

    ' Run `rule` over the current selection and write each changed value back.
    ' This routine owns the Excel-state and progress/cancellation (ESC) concerns.
    ' The rule supplies the per-cell logic.
    Public Sub ApplyToSelection(ByVal title As String, ByVal backup As Boolean,
                                ByVal label As System.Windows.Forms.Label, ByVal rule As CellRule, ByVal readDates As Boolean)
        Dim ActiveSheet As Microsoft.Office.Interop.Excel.Worksheet = Nothing
        Dim Application As Microsoft.Office.Interop.Excel.Application = Globals.ThisAddIn.Application

        Try
            ActiveSheet = Application.ActiveSheet
        Catch
        End Try
        ' The assignment throws when the active sheet is not a worksheet, for example a chart
        ' sheet.
        If ActiveSheet Is Nothing Then Exit Sub

        ' When the whole sheet is selected, work on its used range instead.
        Dim WorkingArea As Microsoft.Office.Interop.Excel.Range = Nothing
        Try
            ' A non-cell selection, such as a shape, has no address. The exception leaves
            ' WorkingArea Nothing, and the routine exits.
            Dim SelectedRange As Microsoft.Office.Interop.Excel.Range = ActiveSheet.Range(Application.ActiveWindow.Selection.address)
            Dim WholeSheet As Microsoft.Office.Interop.Excel.Range = ActiveSheet.Range(ActiveSheet.Cells(1), ActiveSheet.Cells(ActiveSheet.Rows.Count, ActiveSheet.Columns.Count))
            ' Only an exact full-grid address switches to UsedRange. Whole columns or rows are
            ' clipped by the intersect below.
            If SelectedRange.Address() = WholeSheet.Address() Then
                WorkingArea = ActiveSheet.UsedRange
            Else
                WorkingArea = SelectedRange
            End If

        Catch
        End Try
        If WorkingArea Is Nothing Then Exit Sub

        ' Blast-radius guard: the working area is clipped to the sheet's used range.
        ' A whole-column or whole-row selection therefore cannot sweep cells past the data.
        Dim WorkingReceptiveArea As Microsoft.Office.Interop.Excel.Range = Nothing
        Try
            WorkingReceptiveArea = Application.Intersect(WorkingArea, ActiveSheet.UsedRange)
        Catch
        End Try
        ' Intersect returns Nothing when there is no overlap. The unclipped selection then holds
        ' only empty cells and fails the CountA check.
        If WorkingReceptiveArea Is Nothing Then WorkingReceptiveArea = WorkingArea

        ' Visible-cells guard for filtered / hidden rows.
        Dim VisibleArea As Microsoft.Office.Interop.Excel.Range = Nothing
        Try
            ' SpecialCells throws when no cell is visible. The unfiltered area is then kept.
            VisibleArea = VisibleCellsOf(WorkingReceptiveArea)
        Catch
        End Try
        If VisibleArea IsNot Nothing Then WorkingReceptiveArea = VisibleArea

        Dim HasValues As Boolean = False
        Try
            HasValues = Application.WorksheetFunction.CountA(WorkingReceptiveArea) > 0
        Catch
        End Try

        If Not HasValues Then
            MsgBox(LocalizationService.T("-Please select NON-Blank cells."), vbCritical, title)
            Exit Sub

        ElseIf IsBlockedByProtection(ActiveSheet, WorkingReceptiveArea) Then
            DoseMsgBox(LocalizationService.T("This sheet is protected. Please unprotect it, then try again."), vbCritical, title)
            Exit Sub
        End If

        ' The backup is taken before Excel settings change and before any write.
        If backup Then CopySheet()

        Dim totalToClean As Long = 0
        Try
            totalToClean = WorkingReceptiveArea.Cells.Count
        Catch
        End Try

        ' Save the caller's values and switch off Excel-wide features during the operation.
        ' The Finally block restores them, so an exception can never leave them set.
        Dim Status As ExcelState
        Try
            Status.EnableEvents = Application.EnableEvents
            Status.Calculation = Application.Calculation
            Status.ScreenUpdating = Application.ScreenUpdating
            Status.DisplayAlerts = Application.DisplayAlerts
            Status.Cursor = Application.Cursor

            Application.EnableEvents = False
            Application.Calculation = Microsoft.Office.Interop.Excel.XlCalculation.xlCalculationManual
            Application.ScreenUpdating = False
            Application.DisplayAlerts = False
            Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlWait
        Catch
        End Try

        ' This is cleared before the loop, so only an ESC seen during this run stops it.
        get_out = False
        Try
            SetLabel(label, LocalizationService.T("Preparing..."))
            Dim processed As Long = 0
            Dim lastPercent As Integer = 0
            For Each oneArea As Microsoft.Office.Interop.Excel.Range In WorkingReceptiveArea.Areas
                ScanKeyboard("")
                If get_out Then Exit For
                CleanArea(oneArea, rule, readDates, False, False, processed,
                          Sub(done As Long)
                              If totalToClean > 0 Then
                                  ' Integer division: 37 done of 200 gives 18.
                                  Dim percent As Integer = CInt(done * 100 \ totalToClean)
                                  ' The label is repainted only after a rise of 5 points or at
                                  ' 100, so a large area does not redraw per line.
                                  If percent - lastPercent >= 5 OrElse percent = 100 Then
                                      SetLabel(label, CStr(percent) & LocalizationService.T(" % (Press 'ESC' to cancel)"))
                                      lastPercent = percent
                                  End If
                              End If
                          End Sub)
                ' This stops the remaining areas after a cancel inside CleanArea.
                If get_out Then Exit For
            Next oneArea


        Catch ex As Exception
            ' Areas flushed before the error stay written.
            MsgBox(LocalizationService.T("Error:") & ex.Message, vbCritical, title)

        Finally
            Try
                ' Hiding the label in Finally covers cancel, error and normal completion alike.
                label.Visible = False
                label.Text = ""
            Catch
            End Try
            Try
                Application.Cursor = Status.Cursor
                Application.Calculation = Status.Calculation
                Application.EnableEvents = Status.EnableEvents
                Application.ScreenUpdating = Status.ScreenUpdating
                Application.DisplayAlerts = Status.DisplayAlerts
            Catch
            End Try
        End Try

    End Sub

    ' Show the progress label with the given text. Failures are ignored.
    Private Sub SetLabel(ByVal label As System.Windows.Forms.Label, ByVal text As String)
        Try
            label.Visible = True
            label.Text = text
            label.Refresh()
        Catch
        End Try
    End Sub

    ' True when the sheet is protected and the work range holds locked cells.
    ' A mixed (non-Boolean) 'Locked' value reads as locked, so the check fails closed.
    Public Function IsBlockedByProtection(ByVal ws As Microsoft.Office.Interop.Excel.Worksheet, ByVal work As Microsoft.Office.Interop.Excel.Range) As Boolean
        Try
            If ws.ProtectContents Then
                Dim l = work.Locked
                ' Locked returns a non-Boolean for mixed ranges. Only an all-unlocked range
                ' (False) passes.
                Return Not (TypeOf l Is Boolean AndAlso CBool(l) = False)
            End If
        Catch
        End Try
        Return False
    End Function

    ' ----- Shared area-cleaning helpers -----

    ' Clean one area. It is read in bulk, and the rule runs on each non-formula cell
    ' (on empty cells too when visitEmpty is set). Changed cells are then written back
    ' in one buffered run per column, and any result formats the rule asked for are applied.
    Public Sub CleanArea(ByVal area As Microsoft.Office.Interop.Excel.Range,
                         ByVal rule As CellRule, ByVal readDates As Boolean, ByVal visitEmpty As Boolean,
                         ByVal columnsFirst As Boolean,
                         ByRef processed As Long, ByVal onProgress As Action(Of Long))
        Dim rows As Integer = area.Rows.Count
        Dim cols As Integer = area.Columns.Count

        ' A single whole-area probe picks the cheapest safe strategy:
        '  - HasFormula True: every cell is a formula, so there is nothing to write.
        Dim hf As Object = area.HasFormula
        ' HasFormula is True or False only when all cells agree. A mixed area returns a
        ' non-Boolean value. Uniform False leaves the formula buffer unread and turns off every
        ' per-cell formula check.
        If TypeOf hf Is Boolean AndAlso CBool(hf) Then
            ' CLng comes before the multiply, so rows * cols is computed as Long. A full-sheet
            ' area of 1048576 x 16384 would overflow Integer.
            processed += CLng(rows) * cols
            onProgress(processed)
            Exit Sub
        End If

        ' The bulk formula buffer holds the formula text and is read only for mixed areas.
        ' The value plane is read in one call for the whole area.
        Dim formulas As Object(,) = Nothing
        Dim noFormulas As Boolean = False
        If TypeOf hf IsNot Boolean Then
            Try
                formulas = ToGrid(area.Formula)
            Catch
                ' A failed bulk formula read switches to the per-cell HasFormula check below.
                noFormulas = True
            End Try
        End If
        Dim values As Object(,) = ToGrid(area.Value2)

        ' With readDates, the typed value plane tells dates apart from plain numbers.
        Dim typed As Object(,) = Nothing
        Dim haveTyped As Boolean = False
        If readDates Then
            Try
                typed = ToGrid(area.Value)
                haveTyped = True
            Catch
            End Try
        End If

        Dim ctx As New CellContext
        ctx.Area = area
        Try
            ctx.AreaFormat = area.NumberFormat
        Catch
        End Try

        ' Bounds 0..rows and 0..cols let the 1-based grid indices be used directly. Row 0 and
        ' column 0 stay unused.
        Dim changed(rows, cols) As Boolean
        Dim writes(rows, cols) As Object
        Dim targetFormats(rows, cols) As String
        Dim anyFormat As Boolean = False

        ' Visit order: row by row, or column by column when columnsFirst is set.
        Dim outerCount As Integer = If(columnsFirst, cols, rows)
        Dim innerCount As Integer = If(columnsFirst, rows, cols)
        For o As Integer = 1 To outerCount
            ScanKeyboard("")
            ' Cancelling here only stops the visit. The flush below still runs, so changes already
            ' computed for rows (or columns) before the cancel are written.
            If get_out Then Exit For
            For i As Integer = 1 To innerCount
                Dim r As Integer = If(columnsFirst, i, o)
                Dim c As Integer = If(columnsFirst, o, i)

                ' Empty cells are visited only when visitEmpty is set.
                Dim v As Object = values(r, c)
                If v IsNot Nothing OrElse visitEmpty Then
                    ' Skip formula cells using the bulk formula buffer. When it
                    ' could not be read, each cell is asked instead.
                    If formulas IsNot Nothing AndAlso IsFormulaCell(formulas(r, c), v) Then Continue For

                    Try
                        ' An exception here, or from the rule, leaves this cell unchanged and does
                        ' not stop the area.
                        If noFormulas AndAlso CBool(CType(area.Cells(r, c), Microsoft.Office.Interop.Excel.Range).HasFormula) Then Continue For

                        ctx.Row = r
                        ctx.Col = c
                        ctx.Value = v
                        ' When the typed plane could not be read, every visited cell counts as a
                        ' date under readDates.
                        ctx.IsDate = readDates AndAlso (Not haveTyped OrElse TypeOf typed(r, c) Is Date)
                        ctx.ResultFormat = Nothing

                        Dim newValue As Object = Nothing
                        If rule(ctx, newValue) Then
                            writes(r, c) = newValue
                            changed(r, c) = True
                            If ctx.ResultFormat IsNot Nothing Then
                                targetFormats(r, c) = ctx.ResultFormat
                                anyFormat = True
                            End If
                        End If
                    Catch
                    End Try
                End If
            Next i
            ' This adds one full inner line even when cells were skipped, so an area reports rows
            ' * cols in total.
            processed += innerCount
            onProgress(processed)
        Next o

        ' Flush: each maximal run of changed cells in a column is written in one
        ' buffered assignment. The result formats are applied afterwards.
        For c As Integer = 1 To cols
            Dim r As Integer = 1
            ' Example: changed rows 2, 3, 4 and 7 give two writes, (2, count 3) and (7, count 1).
            Do While r <= rows
                If Not changed(r, c) Then
                    r += 1
                    Continue Do
                End If

                Dim runStart As Integer = r
                Do While r <= rows AndAlso changed(r, c)
                    r += 1
                Loop
                WriteRun(area, runStart, r - runStart, c, writes)
            Loop
        Next
        If anyFormat Then
            For c As Integer = 1 To cols
                For i As Integer = 1 To rows
                    If targetFormats(i, c) Is Nothing Then Continue For
                    ' Formats are applied after every run is flushed, so a format the rule asked
                    ' for wins over the '@' to General reset that WriteRun does.
                    Try : CType(area.Cells(i, c), Microsoft.Office.Interop.Excel.Range).NumberFormat = targetFormats(i, c) : Catch : End Try
                Next
            Next
        End If
    End Sub

    ' True for a plain number. That means: numeric, no letters, 1 to 15 digits, no
    ' reserved leading zero, and every digit group after the first group separator
    ' holds exactly three digits.
    Public Function IsOrdinaryNumber(s As String) As Boolean
        If Not IsNumeric(s) Then Return False

        ' Letters are out of scope
        Dim letters As Integer = 0
        Dim firstDigit As Integer = -1
        For i As Integer = 0 To s.Length - 1
            If Char.IsLetter(s(i)) Then Return False
            If Char.IsDigit(s(i)) Then
                letters += 1
                If firstDigit < 0 Then firstDigit = i
            End If
        Next
        ' More than 15 digits exceed the 15 significant digits Excel keeps.
        If letters = 0 OrElse letters > 15 Then Return False

        ' A leading zero stays reserved
        If s(firstDigit) = "0"c AndAlso firstDigit + 1 < s.Length AndAlso Char.IsDigit(s(firstDigit + 1)) Then Return False

        ' Thousands-group plausibility check with the current culture's separators:
        ' every group after the first separator holds three digits ('1,234,567').
        Dim nfi As System.Globalization.NumberFormatInfo = System.Globalization.CultureInfo.CurrentCulture.NumberFormat
        Dim body As String = s
        ' Only the integer part is checked, so "1,234.5678" passes.
        Dim decIdx As Integer = s.IndexOf(nfi.NumberDecimalSeparator, StringComparison.Ordinal)
        If decIdx >= 0 Then body = s.Substring(0, decIdx)
        Dim groups() As String = body.Split(New String() {nfi.NumberGroupSeparator}, StringSplitOptions.None)
        ' The first group is unconstrained. "1,234,567" passes and "12,34" fails. Text without a
        ' separator has one group and passes.
        For k As Integer = 1 To groups.Length - 1
            Dim digits As Integer = 0
            Dim g As String = groups(k)
            For i As Integer = 0 To g.Length - 1
                If Char.IsDigit(g(i)) Then digits += 1
            Next
            If digits <> 3 Then Return False
        Next

        Return True
    End Function

    ' Lowercase the text and capitalize the first letter of each sentence.
    Public Function ToSentenceCase(s As String) As String
        Dim chars() As Char = LCase(s).ToCharArray()
        ' A sentence starts at the beginning of the text, or after '.', '!' or '?' followed by whitespace.
        Dim sentenceStart As Boolean = True
        For i As Integer = 0 To chars.Length - 1
            Dim ch As Char = chars(i)
            If sentenceStart Then
                ' Leading whitespace is skipped. A non-letter first character still ends the
                ' start, so "\"hi" stays lowercase.
                If Not Char.IsWhiteSpace(ch) Then
                    If Char.IsLetter(ch) Then chars(i) = UCase(ch)
                    sentenceStart = False
                End If
            Else
                If ch = "."c OrElse ch = "!"c OrElse ch = "?"c Then
                    ' A terminator must be followed by whitespace: "3.5" and "a.b" do not start a
                    ' sentence. "HELLO. WORLD" becomes "Hello. World".
                    If i + 1 < chars.Length AndAlso Char.IsWhiteSpace(chars(i + 1)) Then
                        sentenceStart = True
                    End If
                End If
            End If
        Next
        Return New String(chars)
    End Function


    ' Normalize a bulk-read COM value to a 1-based (r,c) grid. A non-array result
    ' is a single (1,1) cell.
    Private Function ToGrid(ByVal value As Object) As Object(,)
        If TypeOf value Is Object(,) Then
            Return CType(value, Object(,))
        End If

        ' grid(1, 1) has bounds 0..1, so the (1,1) slot exists for a 1-based caller.
        Dim grid(1, 1) As Object
        grid(1, 1) = value
        Return grid
    End Function

    ' True when the bulk formula text shows a formula cell, so it is skipped without
    ' a per-cell COM call. A string value equal to the formula text is a text constant
    ' that only looks like a formula.
    Private Function IsFormulaCell(ByVal formula As Object, ByVal value As Object) As Boolean
        Dim f As String = TryCast(formula, String)
        If f Is Nothing OrElse Not f.StartsWith("=", StringComparison.Ordinal) Then Return False

        Dim s As String = TryCast(value, String)
        ' A non-string value under '=' formula text is a formula result. A string identical to the
        ' formula text is stored text such as '=abc'.
        Return s Is Nothing OrElse Not String.Equals(s, f, StringComparison.Ordinal)
    End Function

    ' Persist one maximal run of changed cells (rows firstRow..firstRow+count-1 of the
    ' given column) with a single buffered value assignment. If that assignment cannot
    ' be performed, the cells are written one by one.
    Private Sub WriteRun(ByVal area As Microsoft.Office.Interop.Excel.Range,
                         ByVal firstRow As Integer, ByVal count As Integer, ByVal col As Integer,
                         ByVal cleaned As Object(,))
        Dim run As Microsoft.Office.Interop.Excel.Range = CType(area.Worksheet, Microsoft.Office.Interop.Excel._Worksheet).Range(CType(area.Cells(firstRow, col), Microsoft.Office.Interop.Excel.Range), CType(area.Cells(firstRow + count - 1, col), Microsoft.Office.Interop.Excel.Range))

        ' This is a zero-based count x 1 array, matching the single-column run. Value2 takes it as
        ' count rows of one cell.
        Dim runBuffer(count - 1, 0) As Object
        Dim nonTextWrites As Integer = 0
        For i As Integer = 0 To count - 1
            Dim v As Object = cleaned(firstRow + i, col)
            If TypeOf v Is String Then
                runBuffer(i, 0) = GuardText(CStr(v))
            Else
                runBuffer(i, 0) = v
                nonTextWrites += 1
            End If
        Next

        Dim bulkOk As Boolean = True
        Try
            run.Value2 = runBuffer
        Catch
            bulkOk = False
        End Try
        If Not bulkOk Then
            For i As Integer = 0 To count - 1
                Try : CType(area.Cells(firstRow + i, col), Microsoft.Office.Interop.Excel.Range).Value2 = runBuffer(i, 0) : Catch : End Try
            Next
        End If

        ' When the run holds text writes, read it back. A text cell that did not keep
        ' its text is set to General and rewritten with a leading apostrophe.
        If count - nonTextWrites > 0 Then
            Dim after As Object(,) = Nothing
            Try
                after = ToGrid(run.Value2)
            Catch
            End Try
            If after IsNot Nothing Then
                For i As Integer = 0 To count - 1
                    Dim w As String = TryCast(cleaned(firstRow + i, col), String)
                    ' An empty string leaves the cell empty, so reading it back never matches and
                    ' it is skipped.
                    If w Is Nothing OrElse w.Length = 0 Then Continue For

                    ' Value2 read back is 1-based, and ToGrid wraps a one-cell run as (1,1), so i
                    ' maps to i + 1.
                    Dim a As Object = after(i + 1, 1)
                    If TypeOf a Is String AndAlso String.Equals(CStr(a), w, StringComparison.Ordinal) Then Continue For

                    Try
                        Dim cell As Microsoft.Office.Interop.Excel.Range = CType(area.Cells(firstRow + i, col), Microsoft.Office.Interop.Excel.Range)
                        cell.NumberFormat = "General"
                        cell.Value2 = "'" & w
                    Catch
                    End Try
                Next
            End If
        End If

        ' Cells written with a non-text value do not keep a Text ('@') format
        If nonTextWrites > 0 Then
            Try
                Dim runFormat As Object = run.NumberFormat
                ' This is one call when the whole run is non-text and shares '@'. A mixed format
                ' (non-string) or '@' with some text writes falls to the per-cell loop. Any other
                ' single format needs nothing.
                If TypeOf runFormat Is String AndAlso CStr(runFormat) = "@" AndAlso nonTextWrites = count Then
                    run.NumberFormat = "General"
                ElseIf Not TypeOf runFormat Is String OrElse CStr(runFormat) = "@" Then
                    ' Only the non-text cells lose the '@'
                    For i As Integer = 0 To count - 1
                        If TypeOf cleaned(firstRow + i, col) Is String Then Continue For

                        Dim cell As Microsoft.Office.Interop.Excel.Range = CType(area.Cells(firstRow + i, col), Microsoft.Office.Interop.Excel.Range)
                        If CStr(cell.NumberFormat) = "@" Then cell.NumberFormat = "General"
                    Next
                End If
            Catch
            End Try
        End If
    End Sub

    ' Some text would otherwise be read by Excel as a formula, a number, a percentage
    ' or a date. Such text gets a leading apostrophe, so it is stored as text.
    Private Function GuardText(ByVal s As String) As String
        If s.Length = 0 Then Return s

        Select Case s(0)
            ' A leading '=', '+', '-' or '@' would start a formula. A leading apostrophe would be
            ' taken as the text prefix, so "'abc" is written as "''abc" and kept as "'abc".
            Case "="c, "+"c, "-"c, "@"c, "'"c
                Return "'" & s
        End Select

        ' Strings like "12%", "1e5" or "3/4" would otherwise be converted to numbers or dates.
        If s.EndsWith("%", StringComparison.Ordinal) OrElse
           IsNumeric(s) OrElse
           IsDate(s) Then
            Return "'" & s
        End If

        Return s
    End Function

    Private Structure ExcelState
        Public EnableEvents As Boolean
        Public Calculation As Microsoft.Office.Interop.Excel.XlCalculation
        Public ScreenUpdating As Boolean
        Public DisplayAlerts As Boolean
        Public Cursor As Microsoft.Office.Interop.Excel.XlMousePointer
    End Structure

End Module
