' Converts between Excel hyperlinks and plain cell text on the active sheet, in the direction
' picked by two radio buttons. One path reads every hyperlink in the selection and writes its
' address as text. The other path turns each non-blank cell into a link, either with
' Hyperlinks.Add cell by cell or as HYPERLINK formulas written one area at a time. Both paths run
' the same checks, clip the selection to the used range, and place output at the source cell's
' offset from the work range's top-left, counted from the result cell. Excel settings are saved
' before the loop and restored in Finally, while a status label shows progress and the shared
' get_out flag stops the run early.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Win32
Imports System.Linq
Imports Microsoft.VisualBasic
Imports System.Reflection

Public Class UCconverthyperlinks
    ' One full Excel snapshot-and-restore, with tolerance for COM errors
    Private Structure ExcelState
        ''' <summary>
        ''' Holds the five application settings that HardenExcel overwrites and SoftenExcel writes
        ''' back, so the two calls must always be made as a pair around the same work.
        ''' </summary>
        Public EnableEvents As Boolean
        Public Calculation As Microsoft.Office.Interop.Excel.XlCalculation
        Public ScreenUpdating As Boolean
        Public DisplayAlerts As Boolean
        Public Cursor As Microsoft.Office.Interop.Excel.XlMousePointer
    End Structure

    ' Snapshot current Excel state, apply the performance-friendly state, and return
    ' what was captured so it can be reverted later. A COM error skips the remaining steps.
    Private Function HardenExcel(ByVal xl As Object) As ExcelState
        ' Fields not read before a COM error keep their structure defaults (False or 0), and
        ' SoftenExcel later writes those defaults back.
        Dim prev As New ExcelState
        ' All five values are read before any is changed. A failure during the reads therefore
        ' leaves Excel untouched.
        Try
            prev.EnableEvents = xl.EnableEvents
            prev.Calculation = xl.Calculation
            prev.ScreenUpdating = xl.ScreenUpdating
            prev.DisplayAlerts = xl.DisplayAlerts
            prev.Cursor = xl.Cursor
            xl.EnableEvents = False
            xl.Calculation = XlCalculation.xlCalculationManual
            xl.ScreenUpdating = False
            xl.DisplayAlerts = False
            xl.Cursor = XlMousePointer.xlWait
        Catch
        End Try
        ' The snapshot is returned even after a failure, so the caller's Finally block can always
        ' pass it to SoftenExcel.
        Return prev
    End Function

    ' Restore a previously captured state, swallowing any COM error.
    Private Sub SoftenExcel(ByVal xl As Object, ByVal prev As ExcelState)
        ' A single Try covers all five writes, so an error on one setting skips the settings that
        ' come after it.
        Try
            xl.Cursor = prev.Cursor
            ' Calculation is restored while events are still off, so any recalculation caused by
            ' leaving manual mode runs before event handlers are enabled again.
            xl.Calculation = prev.Calculation
            xl.EnableEvents = prev.EnableEvents
            xl.ScreenUpdating = prev.ScreenUpdating
            xl.DisplayAlerts = prev.DisplayAlerts
        Catch
        End Try
    End Sub

    ' Status label whose text and visibility are changed in place
    Private Sub UpdateLabel(ByVal text As String)
        ' Refresh repaints the label immediately. This matters because the long loops keep the UI
        ' thread busy and give no chance for a normal repaint.
        Try
            Label5.Visible = True
            Label5.Text = text
            Label5.Refresh()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Called from the Finally blocks, so the status label is cleared even when a run fails or is
    ''' cancelled.
    ''' </summary>
    Private Sub HideLabel()
        Try
            Label5.Visible = False
            Label5.Text = ""
        Catch
        End Try
    End Sub

    ' Update the percentage (first number) on the label, only every 5%
    ' to avoid excessive refreshes. lastPct is reset by each caller.
    Private Sub ShowProgress(ByVal current As Long, ByVal total As Long, ByRef lastPct As Integer)
        ' A zero or negative total would divide by zero in the next line, so nothing is shown.
        If total <= 0 Then Return
        ' Uses integer division on Long values. For example, current 11 and total 200 give 1100 \
        ' 200 = 5.
        Dim pct As Integer = CInt(current * 100 \ total)
        ' With lastPct 0, a value of 5 updates the label and sets lastPct to 5, and 6 through 9
        ' are skipped. A value of 100 always updates, so the final state is shown even when the
        ' last step is smaller than 5.
        If pct - lastPct >= 5 OrElse pct = 100 Then
            UpdateLabel(pct & LocalizationService.T(" % (Press 'ESC' to cancel)"))
            lastPct = pct
        End If
    End Sub

    ''' <summary>
    ''' Shared by both directions of the conversion whenever the work range holds no hyperlinks.
    ''' </summary>
    Private Sub NoLinksMsg()
        MsgBox(LocalizationService.T("-No hyperlinks were found in the selected range."), MsgBoxStyle.Information, LocalizationService.T("Convert Hyperlinks"))
    End Sub

    ' The selection clipped to the used range; more than 1100000 cells is refused
    Private Function TooHuge(ByVal xl As Object, ByVal ws As Microsoft.Office.Interop.Excel.Worksheet) As Boolean
        ' Stays 0 when the selection and the used range do not overlap or when the COM call fails.
        ' In that case the range is not refused.
        Dim cells As Long = 0
        Try
            ' Only the part of the selection inside the used range is counted. Selecting whole
            ' columns over a small table therefore does not trip the limit.
            Dim r As Microsoft.Office.Interop.Excel.Range = xl.Intersect(ws.Range(xl.ActiveWindow.Selection.address), xl.ActiveSheet.UsedRange)
            cells = CLng(r.Rows.Count) * CLng(r.Columns.Count)
        Catch
        End Try
        ' For example, 1100 rows by 1000 columns is exactly 1,100,000 cells and passes, while 1101
        ' rows by 1000 columns is refused.
        If cells > 1100000 Then
            MsgBox(LocalizationService.T("-You selected a huge range, Please select a smaller range."), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, LocalizationService.T("Convert Hyperlinks"))
            Return True
        End If
        Return False
    End Function

    ' The range the user intends to process BEFORE it's clipped to usedrange
    Private Function ResolveInput(ByVal xl As Object, ByVal ws As Microsoft.Office.Interop.Excel.Worksheet) As Microsoft.Office.Interop.Excel.Range
        ' Returns Nothing when the address lookup fails, and both callers stop at that point.
        Dim UserInputRange As Microsoft.Office.Interop.Excel.Range = Nothing
        Try
            ' Compares the full-sheet address with the selection's address. When the whole sheet
            ' is selected, the used range is taken instead, so the later CountA and hyperlink
            ' lookups do not span every cell of the sheet.
            If ws.Range(ws.Cells(1), ws.Cells(ws.Rows.Count, ws.Columns.Count)).Address(, , XlReferenceStyle.xlA1) = xl.ActiveWindow.Selection.address Then
                UserInputRange = ws.Range(xl.ActiveSheet.UsedRange.address)
            Else
                UserInputRange = ws.Range(xl.ActiveWindow.Selection.address)
            End If
        Catch : End Try
        Return UserInputRange
    End Function

    ' The range actually worked on, clipped to the used range of the sheet
    Private Function WorkRange(ByVal xl As Object, ByVal z As Microsoft.Office.Interop.Excel.Range) As Microsoft.Office.Interop.Excel.Range
        ' Intersect throws or returns Nothing when the two ranges do not overlap.
        Dim w As Microsoft.Office.Interop.Excel.Range = Nothing
        Try : w = xl.Intersect(z, xl.ActiveSheet.UsedRange) : Catch : End Try
        ' When there is no overlap, the unclipped input range is used unchanged.
        If w Is Nothing Then w = z
        Return w
    End Function

    ' A cell in a hidden row or a hidden column
    Private Function IsHiddenCell(ByVal k As Microsoft.Office.Interop.Excel.Range) As Boolean
        ' A COM failure on either check counts the cell as visible.
        Try
            If k.EntireRow.Hidden Then Return True
            If k.EntireColumn.Hidden Then Return True
        Catch : End Try
        Return False
    End Function

    ' True when the range covers a single cell
    Private Function IsSingleCell(ByVal r As Microsoft.Office.Interop.Excel.Range) As Boolean
        ' Stays 0 if Count fails, so an unreadable range is never treated as a single cell.
        Dim c As Long = 0
        Try : c = r.Cells.Count : Catch : End Try
        Return (c = 1)
    End Function

    ' Source CELLS that actually contain a value/formula for cell contents hyperlinks job
    Private Function NonBlankCells(ByVal xl As Object, ByVal work As Microsoft.Office.Interop.Excel.Range) As Microsoft.Office.Interop.Excel.Range
        ' SpecialCells called on one cell searches the whole sheet's used range instead of that
        ' cell. A single cell is therefore checked directly by reading its value.
        If IsSingleCell(work) Then
            Dim only As Object = Nothing
            Try : only = work.Value : Catch : End Try
            If only Is Nothing Then Return Nothing
            If CStr(only) = "" Then Return Nothing
            Return work
        End If
        'Constant cells and formula cells together
        Dim valueCells As Microsoft.Office.Interop.Excel.Range = Nothing
        Dim formulaCells As Microsoft.Office.Interop.Excel.Range = Nothing
        ' SpecialCells throws when no cell of the requested kind exists. The matching variable
        ' then stays Nothing.
        Try : valueCells = work.SpecialCells(XlCellType.xlCellTypeConstants) : Catch : End Try
        Try : formulaCells = work.SpecialCells(XlCellType.xlCellTypeFormulas) : Catch : End Try
        ' Returns the union when both kinds exist, otherwise whichever one exists. When neither
        ' exists, formulaCells is Nothing and so is the result, which makes the caller exit. A
        ' failed Union also returns Nothing.
        If valueCells IsNot Nothing AndAlso formulaCells IsNot Nothing Then
            Dim u As Microsoft.Office.Interop.Excel.Range = Nothing
            Try : u = xl.Union(valueCells, formulaCells) : Catch : End Try
            Return u
        ElseIf valueCells IsNot Nothing Then
            Return valueCells
        Else
            Return formulaCells
        End If
    End Function

    ''' <summary>
    ''' Lets the user pick the result cell through Excel's range picker and stores its external
    ''' address in the text box.
    ''' </summary>
    Private Sub btnselect2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnselect2.Click
        On Error GoTo ErrorHandler
        Dim rng As Microsoft.Office.Interop.Excel.Range
        ' The current selection is used as the picker's default when the text box is empty.
        rng = Globals.ThisAddIn.Application.Selection

        If txtResultRange.Text <> "" Then
            Dim xstr As String
            xstr = Globals.ThisAddIn.Application.Range(txtResultRange.Text).Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle)
            ' Type 8 makes the picker return a Range. Cancel returns False, and assigning that to
            ' rng raises an error that jumps to ErrorHandler, leaving the text box unchanged.
            rng = Globals.ThisAddIn.Application.InputBox("Result Range", "Dose for Excel", xstr, , , , , 8)
        Else
            rng = Globals.ThisAddIn.Application.InputBox("Result Range", "Dose for Excel", rng.Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle), , , , , 8)
        End If

        ' External:=True adds the workbook and sheet names to the address, so xl.Range can resolve
        ' the result cell later even when another sheet is active.
        txtResultRange.Text = rng.Address(0, 0, XlReferenceStyle.xlA1, True)

ErrorHandler:
    End Sub

    ' Enable the options only for the cell contents to hyperlinks direction
    Private Sub RefreshUiState()
        ' The linked-place and formula options are used only by cellContentToHyperlinks, so they
        ' are disabled while the other direction is selected.
        Dim direction As Boolean = rCellContentstoHyperlinks.Checked
        Try : chkHyperlinksLinkedPlaces.Enabled = direction : Catch : End Try
        Try : chkUseFormula.Enabled = direction : Catch : End Try
    End Sub

    Private Sub rCellContentstoHyperlinks_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rCellContentstoHyperlinks.CheckedChanged
        On Error Resume Next
        RefreshUiState()
    End Sub

    Private Sub rHyperlinkstoCellContents_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rHyperlinkstoCellContents.CheckedChanged
        On Error Resume Next
        RefreshUiState()
    End Sub

    ' Build a HYPERLINK formula: Formula takes "," argument separators in every
    ' locale. linkedPlace -> internal anchor to "'Sheet Name'!A1".
    Private Function HyperlinkFormula(ByVal v As String, ByVal linkedPlace As Boolean) As String
        ' An empty result is written into the formula array as-is, so an empty source value leaves
        ' the destination cell cleared.
        If v Is Nothing OrElse v = "" Then Return ""
        ' For example, the text a"b becomes a""b, which Excel reads back as a"b inside a string
        ' literal.
        Dim t As String = v.Replace("""", """""") 'escape double quotes
        If linkedPlace Then
            ' For a sheet named Sheet 1, this builds =HYPERLINK("#'Sheet 1'!A1","Sheet 1"). The
            ' leading # marks the target as a place in the current workbook.
            Return "=HYPERLINK(""#'" & t & "'!A1"",""" & t & """)"
        Else
            Return "=HYPERLINK(""" & t & """,""" & t & """)"
        End If
    End Function

    Private Sub btngenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btngenerate.Click
        ' The two radio buttons are checked separately. Only the selected direction runs.
        On Error Resume Next
        If rHyperlinkstoCellContents.Checked = True Then
            hyperLinksToContents()
        End If
        If rCellContentstoHyperlinks.Checked = True Then
            cellContentToHyperlinks()
        End If
    End Sub

    ''' <summary>
    ''' Writes, for each visible hyperlink in the selection, its target as text into the grid that
    ''' starts at the result cell.
    ''' </summary>
    Private Sub hyperLinksToContents() 'first
        Dim xl As Microsoft.Office.Interop.Excel.Application = Globals.ThisAddIn.Application
        Dim msg As String = ""
        If txtResultRange.Text = "" Then
            msg = msg & "-" & LocalizationService.T("Result range is missing.") & vbCrLf
        End If

        If msg <> "" Then
            MsgBox(msg, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, LocalizationService.T("Convert Hyperlinks"))
            Exit Sub
        End If

        Dim ws As Microsoft.Office.Interop.Excel.Worksheet = Nothing
        Try : ws = CType(xl.ActiveSheet, Microsoft.Office.Interop.Excel.Worksheet) : Catch : End Try
        ' The active sheet can be a chart sheet, and then the cast fails and leaves ws as Nothing.
        If ws Is Nothing Then Exit Sub
        If TooHuge(xl, ws) Then Exit Sub

        ' The range the user intends to process BEFORE it's clipped to usedrange
        Dim UserInputRange As Microsoft.Office.Interop.Excel.Range = ResolveInput(xl, ws)
        If UserInputRange Is Nothing Then Exit Sub

        ' Determine non-blank cells count
        Dim nonBlanks As Long = 0
        ' CountA counts on the unclipped input range. An empty selection is rejected before any
        ' hyperlink is read.
        Try : nonBlanks = CLng(xl.WorksheetFunction.CountA(UserInputRange)) : Catch : End Try
        If nonBlanks = 0 Then
            MsgBox(LocalizationService.T("-Please select NON-Blank cells."), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, LocalizationService.T("Convert Hyperlinks"))
            Exit Sub
        End If

        'Check if result cell range is only 1 cell
        Dim rRange As Microsoft.Office.Interop.Excel.Range = Nothing
        ' rRange stays Nothing when the text is not a valid reference, for example after the
        ' target workbook was closed.
        Try : rRange = xl.Range(txtResultRange.Text) : Catch : End Try
        If rRange Is Nothing OrElse rRange.Cells.Count <> 1 Then
            MsgBox(LocalizationService.T("-Please select one cell."), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, LocalizationService.T("Convert Hyperlinks"))
            Exit Sub
        End If

        ' Target range only hyperlinks inside the used range
        Dim work As Microsoft.Office.Interop.Excel.Range = WorkRange(xl, UserInputRange)
        If work Is Nothing Then Exit Sub

        ' Only hyperlinks anchored inside the clipped work range are collected. Their count sets
        ' the progress total.
        Dim links As Microsoft.Office.Interop.Excel.Hyperlinks = Nothing
        Try : links = work.Hyperlinks : Catch : End Try
        Dim nLinks As Long = 0
        Try : nLinks = links.Count : Catch : End Try
        If links Is Nothing OrElse nLinks = 0 Then
            NoLinksMsg()
            Exit Sub
        End If

        ' Top-left corner of the work range; its offset locates each
        ' hyperlink within the result grid
        Dim baseRow As Long = work.Row
        Dim baseCol As Long = work.Column

        ' Settings are changed only after all checks pass, so an early Exit Sub never leaves Excel
        ' in manual calculation.
        Dim storedXl As ExcelState = HardenExcel(xl)
        ' Cleared before each run, so a cancel from an earlier run does not stop this one at once.
        get_out = False
        Try
            UpdateLabel(LocalizationService.T("Preparing..."))

            ' One write per hyperlink: its address goes to the same offset from the result cell
            Dim done As Long = 0, lastPct As Integer = 0
            ' ScanKeyboard is polled before each link, and the loop ends as soon as get_out is
            ' True. Links already written stay in place.
            For Each h As Microsoft.Office.Interop.Excel.Hyperlink In links
                ScanKeyboard("")
                If get_out Then Exit For
                Try
                    Dim textCell As Microsoft.Office.Interop.Excel.Range = h.Range
                    ' Links in hidden rows or columns are skipped, and their destination cells are
                    ' not touched.
                    If textCell IsNot Nothing AndAlso Not IsHiddenCell(textCell) Then
                        ' The hyperlink keeps its offset from the top-left of the work range. For
                        ' example, with work starting at B3 and a link in D5, the offset is (2,2),
                        ' so with result cell F10 the address lands in H12. Cells(i, j) on a
                        ' one-cell range reaches past that cell, so the output can fill a block as
                        ' large as the work range. For an in-workbook link Address is empty and
                        ' only SubAddress is written. A target that begins with an apostrophe
                        ' ('people'!A1) gets a second one, which Excel takes as the text prefix.
                        CType(rRange.Cells(textCell.Row - baseRow + 1, textCell.Column - baseCol + 1), Microsoft.Office.Interop.Excel.Range).Value = If((h.Address & h.SubAddress).StartsWith("'"), "'", "") & h.Address & h.SubAddress
                    End If
                Catch
                End Try
                ' Skipped and failed links are also counted, so progress still reaches 100
                ' percent.
                done += 1
                ShowProgress(done, nLinks, lastPct)
            Next
        Catch ex As Exception
            MsgBox(LocalizationService.T("Error:") & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, LocalizationService.T("Convert Hyperlinks"))
        Finally
            ' Runs on success, on error and on cancel alike, so the label disappears and the Excel
            ' settings come back every time.
            HideLabel()
            SoftenExcel(xl, storedXl)
        End Try
    End Sub

    ''' <summary>
    ''' Turns each non-blank cell's text into a hyperlink at the same offset from the result cell.
    ''' The link can be a web or file address, or a place in this workbook named by a sheet.
    ''' </summary>
    Private Sub cellContentToHyperlinks() 'Second 
        Dim xl As Microsoft.Office.Interop.Excel.Application = Globals.ThisAddIn.Application
        Dim msg As String = ""
        If txtResultRange.Text = "" Then
            msg = msg & "-" & LocalizationService.T("Result range is missing.") & vbCrLf
        End If

        If msg <> "" Then
            MsgBox(msg, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, LocalizationService.T("Convert Hyperlinks"))
            Exit Sub
        End If

        Dim ws As Microsoft.Office.Interop.Excel.Worksheet = Nothing
        Try : ws = CType(xl.ActiveSheet, Microsoft.Office.Interop.Excel.Worksheet) : Catch : End Try
        If ws Is Nothing OrElse TooHuge(xl, ws) Then Exit Sub

        ' The range the user intends to process BEFORE it's clipped to usedrange
        Dim UserInputRange As Microsoft.Office.Interop.Excel.Range = ResolveInput(xl, ws)
        If UserInputRange Is Nothing Then Exit Sub

        ' Determine non-blank cells count
        Dim nonBlanks As Long = 0
        Try : nonBlanks = CLng(xl.WorksheetFunction.CountA(UserInputRange)) : Catch : End Try
        If nonBlanks = 0 Then
            MsgBox(LocalizationService.T("-Please select NON-Blank cells."), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, LocalizationService.T("Convert Hyperlinks"))
            Exit Sub
        End If

        'Check if result cell range is only 1 cell
        Dim rRange As Microsoft.Office.Interop.Excel.Range = Nothing
        Try : rRange = xl.Range(txtResultRange.Text) : Catch : End Try
        If rRange Is Nothing OrElse rRange.Cells.Count <> 1 Then
            MsgBox(LocalizationService.T("-Please select one cell."), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, LocalizationService.T("Convert Hyperlinks"))
            Exit Sub
        End If

        ' Read once before the loop, so changing the check boxes during a run has no effect on it.
        Dim linked As Boolean = False
        If chkHyperlinksLinkedPlaces.Checked = True Then linked = True
        Dim useformula As Boolean = False
        If chkUseFormula.Checked = True Then useformula = True

        ' Target range is the intersect of the used range
        Dim work As Microsoft.Office.Interop.Excel.Range = WorkRange(xl, UserInputRange)
        If work Is Nothing Then Exit Sub

        '1- get all non blank cells (constants/formulas)
        Dim cellsWithValue As Microsoft.Office.Interop.Excel.Range = NonBlankCells(xl, work)
        ' Exits silently when the work range has neither constants nor formulas, even though
        ' CountA on the wider input found values.
        If cellsWithValue Is Nothing Then Exit Sub

        Dim baseRow As Long = work.Row
        Dim baseCol As Long = work.Column

        ' Counts cells across all areas. It stays 0 on failure, and ShowProgress then shows
        ' nothing.
        Dim totalCells As Long = 0
        Try : totalCells = cellsWithValue.Cells.Count : Catch : End Try
        ' Track only the first failure per run to keep the final popup readable
        Dim headError As String = ""
        ' headError is set at most once, by the first failing Hyperlinks.Add or an outer
        ' exception. The message is shown after the settings are restored.
        Dim storedXl As ExcelState = HardenExcel(xl)

        get_out = False
        Try
            UpdateLabel(LocalizationService.T("Preparing..."))

            ' Formula mode writes one formula array per area; cells in hidden rows
            ' or columns keep their existing formulas
            Dim done As Long = 0, lastPct As Integer = 0
            Dim resultSheet As Microsoft.Office.Interop.Excel.Worksheet = Nothing
            Try : resultSheet = rRange.Worksheet : Catch : End Try

            For Each area As Microsoft.Office.Interop.Excel.Range In cellsWithValue.Areas
                ScanKeyboard("")
                If get_out Then Exit For

                ' When the result sheet cannot be read, the run falls back to the per-cell
                ' Hyperlinks.Add path even in formula mode.
                If useformula AndAlso resultSheet IsNot Nothing Then
                    Dim rw As Long = area.Rows.Count
                    Dim cl As Long = area.Columns.Count
                    Dim vals As Object = Nothing
                    Try : vals = area.Value : Catch : End Try
                    ' For example, with result cell F10, a work range starting at B3 and an area
                    ' starting at D5, destRow is 10 + 2 = 12 and destCol is 6 + 2 = 8. A 2-by-3
                    ' area is therefore written to H12:J13.
                    Dim destRow As Long = rRange.Row + (area.Row - baseRow)
                    Dim destCol As Long = rRange.Column + (area.Column - baseCol)
                    Dim dest As Microsoft.Office.Interop.Excel.Range = Nothing
                    ' The destination block has the same shape as the source area, so one Formula
                    ' write covers the whole area.
                    Try : dest = resultSheet.Range(resultSheet.Cells(destRow, destCol), resultSheet.Cells(destRow + rw - 1, destCol + cl - 1)) : Catch : End Try
                    If dest IsNot Nothing Then
                        'Read the formula array
                        Dim fArr As Object = Nothing
                        ' Excel returns a single value for a one-cell range and a 1-based
                        ' two-dimensional array otherwise, which is why [single] is checked below.
                        Try : fArr = dest.Formula : Catch : End Try

                        'detect hidden rows or columns
                        Dim rowHidden(rw - 1), colHidden(cl - 1) As Boolean
                        For rr As Long = 1 To rw
                            Try : rowHidden(rr - 1) = CBool(area.Rows(rr).Hidden) : Catch : End Try
                        Next
                        For cc As Long = 1 To cl
                            Try : colHidden(cc - 1) = CBool(area.Columns(cc).Hidden) : Catch : End Try
                        Next

                        'Initialise the new formula array
                        Dim frm(rw - 1, cl - 1) As Object
                        ' rw and cl are Long, so the product cannot overflow for any area that
                        ' TooHuge lets through.
                        Dim [single] As Boolean = (rw * cl = 1)
                        For rr As Long = 1 To rw
                            For cc As Long = 1 To cl
                                If rowHidden(rr - 1) OrElse colHidden(cc - 1) Then
                                    Try
                                        ' A hidden source cell copies the destination's current
                                        ' formula into frm, so writing the whole array leaves that
                                        ' cell unchanged.
                                        If [single] Then frm(0, 0) = fArr Else frm(rr - 1, cc - 1) = fArr(rr, cc)
                                    Catch
                                    End Try
                                Else
                                    Dim v As String = ""
                                    Try
                                        ' area.Value follows the same scalar-or-array rule as
                                        ' Formula. An unreadable value, such as an error cell,
                                        ' leaves v empty.
                                        If [single] Then v = CStr(vals) Else v = CStr(vals(rr, cc))
                                    Catch
                                    End Try
                                    ' frm is 0-based while vals and fArr are 1-based, which
                                    ' explains the rr - 1 and cc - 1 on this side only.
                                    frm(rr - 1, cc - 1) = HyperlinkFormula(v, linked)
                                End If
                            Next
                        Next

                        ' Delete the hyperlinks inside the destination, then write the formula array
                        Try
                            ' Existing hyperlink objects are deleted first so the cell carries
                            ' only the HYPERLINK formula. Both steps share one Try, so a failed
                            ' delete also skips the write.
                            dest.Hyperlinks.Delete()
                            dest.Formula = frm
                        Catch
                        End Try
                    End If
                    ' Advances by the full area size, including hidden cells, to keep pace with
                    ' totalCells.
                    done += rw * cl
                    ShowProgress(done, totalCells, lastPct)
                Else
                    ' Per-cell path: it checks for cancel on every cell and skips hidden source
                    ' cells entirely.
                    For Each k As Microsoft.Office.Interop.Excel.Range In area.Cells
                        ScanKeyboard("")
                        If get_out Then Exit For
                        If Not IsHiddenCell(k) Then
                            Dim dCell As Microsoft.Office.Interop.Excel.Range = Nothing
                            Dim kVal As String = ""
                            Try
                                ' Same offset rule as the other direction. Cells(i, j) on the
                                ' one-cell result range reaches below and to the right of it.
                                dCell = CType(rRange.Cells(k.Row - baseRow + 1, k.Column - baseCol + 1), Microsoft.Office.Interop.Excel.Range)
                                ' If the conversion fails, dCell is already set and kVal stays
                                ' empty, so the destination is still cleared and linked.
                                kVal = CStr(k.Value)
                            Catch
                            End Try
                            If dCell IsNot Nothing Then
                                ' Delete the destination cell's hyperlinks and clear its contents
                                Try : dCell.Hyperlinks.Delete() : Catch : End Try
                                Try : dCell.ClearContents() : Catch : End Try

                                ' Adding the hyperlink inside a try because 
                                ' specific cells (protected etc.) can randomly deliver unwanted COM error
                                Try
                                    If linked Then
                                        ' Address is empty and SubAddress names cell A1 of the
                                        ' sheet whose name is the cell text. The quotes allow
                                        ' names with spaces. The displayed text is the cell's own
                                        ' value.
                                        dCell.Hyperlinks.Add(dCell, "", "'" & kVal & "'!A1", , kVal)
                                    Else
                                        ' The cell text is used both as the link target and as the
                                        ' displayed text.
                                        dCell.Hyperlinks.Add(dCell, kVal, , , kVal)
                                    End If
                                Catch ex As Exception
                                    ' Only the first message is kept, and later failures are
                                    ' counted in progress but not reported.
                                    If headError = "" Then headError = ex.Message
                                End Try
                            End If
                        End If
                        done += 1
                        ShowProgress(done, totalCells, lastPct)
                    Next
                End If
                ' An inner Exit For leaves only the cell loop, so cancel is checked again here to
                ' stop the area loop as well.
                If get_out Then Exit For
            Next

        Catch ex As Exception
            ' An outer error ends the whole run. It is reported only if no earlier Add failure was
            ' recorded.
            If headError = "" Then headError = ex.Message
        Finally
            HideLabel()
            SoftenExcel(xl, storedXl)
        End Try

        ' The message box is shown after SoftenExcel, so Excel's alerts and cursor are already
        ' back to normal.
        If headError <> "" Then
            MsgBox(LocalizationService.T("Error:") & headError, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, LocalizationService.T("Convert Hyperlinks"))
        End If

    End Sub

    ''' <summary>
    ''' Sets up the pane when it first loads.
    ''' </summary>
    Private Sub UCconverthyperlinks_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' The shared field f points at the most recently loaded pane.
        f = Me
        LocalizationService.Instance.ApplyTo(Me)
        txtResultRange.Text = ""
        ' Runs after the text box is cleared, so a remembered result range replaces the empty
        ' value.
        LoadRememberedSettings()
        ' Sets the option enabling from whatever radio state the loading step left behind.
        RefreshUiState()
    End Sub

    ''' <summary>
    ''' Restores control states from the per-user registry key written by
    ''' RememberMySettingsToolStripMenuItem_Click. Values are named by the pane name followed by the
    ''' control name.
    ''' </summary>
    Private Sub LoadRememberedSettings()
        On Error Resume Next
        Dim rkSubKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        ' Nothing is restored until the key has been created by a save.
        If rkSubKey Is Nothing = False Then
            ' A missing or empty value for the direction radio button is treated as having no
            ' saved settings, and the defaults are applied.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "rCellContentstoHyperlinks", True) = "" Then
                'No saved settings: use the defaults
                rCellContentstoHyperlinks.Checked = True
                txtResultRange.Text = ""
                chkHyperlinksLinkedPlaces.Checked = False
            Else
                ' Covers controls inside group boxes and controls placed directly on the pane.
                ' Check boxes and radio buttons default to True when their value is missing, text
                ' boxes default to empty, and numeric boxes keep their current value.
                Dim ctl As System.Windows.Forms.Control
                For Each ctl In Controls
                    If TypeOf ctl Is System.Windows.Forms.GroupBox Then
                        Dim chb As System.Windows.Forms.CheckBox
                        For Each chb In ctl.Controls.OfType(Of System.Windows.Forms.CheckBox)()
                            chb.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chb.Name, True)
                        Next
                        Dim rb As System.Windows.Forms.RadioButton
                        For Each rb In ctl.Controls.OfType(Of System.Windows.Forms.RadioButton)()
                            rb.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rb.Name, True)
                        Next
                        Dim txb As System.Windows.Forms.TextBox
                        For Each txb In ctl.Controls.OfType(Of System.Windows.Forms.TextBox)()
                            txb.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txb.Name, "")
                        Next
                        Dim nupd As System.Windows.Forms.NumericUpDown
                        For Each nupd In ctl.Controls.OfType(Of System.Windows.Forms.NumericUpDown)()
                            nupd.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & nupd.Name, nupd.Value)
                        Next
                    End If
                    If TypeOf ctl Is System.Windows.Forms.CheckBox Then
                        Dim chb As System.Windows.Forms.CheckBox
                        For Each chb In Me.Controls.OfType(Of System.Windows.Forms.CheckBox)()
                            chb.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chb.Name, True)
                        Next
                    End If
                    If TypeOf ctl Is System.Windows.Forms.RadioButton Then
                        Dim rb As System.Windows.Forms.RadioButton
                        For Each rb In Me.Controls.OfType(Of System.Windows.Forms.RadioButton)()
                            rb.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rb.Name, True)
                        Next
                    End If
                    If TypeOf ctl Is System.Windows.Forms.TextBox Then
                        Dim txb As System.Windows.Forms.TextBox
                        For Each txb In Me.Controls.OfType(Of System.Windows.Forms.TextBox)()
                            txb.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txb.Name, "")
                        Next
                    End If
                    If TypeOf ctl Is System.Windows.Forms.NumericUpDown Then
                        Dim nupd As System.Windows.Forms.NumericUpDown
                        For Each nupd In Me.Controls.OfType(Of System.Windows.Forms.NumericUpDown)()
                            nupd.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & nupd.Name, nupd.Value)
                        Next
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub UCconverthyperlinks_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        On Error Resume Next
        ' PaneChrome.SuppressSave can block the save, in which case the width is not stored.
        If PaneChrome.SuppressSave(Me) Then Exit Sub
        ' The width is stored under a separate registry key and value name, apart from the control
        ' settings.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCconverthyperlinks", CLng(CTP_converthyperlinks.Width))
    End Sub

    'Persistence context menu
    Private Sub btnslide_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnslide.MouseDown
        On Error Resume Next
        ' Only a left click opens the settings menu, at the point that was clicked.
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            ContextMenuStrip1.Show(Me.btnslide, e.Location)
        End If
    End Sub

    Private Sub RememberMySettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next

        ' The key is created first so the later reads in LoadRememberedSettings find it.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF")
        ' Both group-box children and top-level controls are written, using the same names that
        ' LoadRememberedSettings reads.
        Dim rkSubKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)

        Dim ctl As System.Windows.Forms.Control
        ' Check boxes store Checked, radio buttons store Checked, text boxes store Text and
        ' numeric boxes store Value.
        For Each ctl In Me.Controls
            If TypeOf ctl Is System.Windows.Forms.GroupBox Then
                For Each chb In ctl.Controls.OfType(Of System.Windows.Forms.CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chb.Name, chb.Checked)
                Next
                For Each rb In ctl.Controls.OfType(Of System.Windows.Forms.RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rb.Name, rb.Checked)
                Next
                For Each txb In ctl.Controls.OfType(Of System.Windows.Forms.TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txb.Name, txb.Text)
                Next
                For Each nupd In ctl.Controls.OfType(Of System.Windows.Forms.NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & nupd.Name, nupd.Value)
                Next
            End If
            If TypeOf ctl Is System.Windows.Forms.CheckBox Then
                For Each chb In Me.Controls.OfType(Of System.Windows.Forms.CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chb.Name, chb.Checked)
                Next
            End If
            If TypeOf ctl Is System.Windows.Forms.RadioButton Then
                For Each rb In Me.Controls.OfType(Of System.Windows.Forms.RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rb.Name, rb.Checked)
                Next
            End If
            If TypeOf ctl Is System.Windows.Forms.TextBox Then
                For Each txb In Me.Controls.OfType(Of System.Windows.Forms.TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txb.Name, txb.Text)
                Next
            End If
            If TypeOf ctl Is System.Windows.Forms.NumericUpDown Then
                For Each nupd In Me.Controls.OfType(Of System.Windows.Forms.NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & nupd.Name, nupd.Value)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Puts the main options back to their defaults, then deletes the saved values so the next load
    ''' uses the defaults as well.
    ''' </summary>
    Private Sub ResetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next

        rCellContentstoHyperlinks.Checked = True
        txtResultRange.Text = ""
        chkHyperlinksLinkedPlaces.Checked = False

        Dim ctl As System.Windows.Forms.Control
        For Each ctl In Me.Controls
            If TypeOf ctl Is System.Windows.Forms.GroupBox Then
                ' DeleteValue throws when a control has no saved value. On Error Resume Next then
                ' moves on to the next control.
                For Each c In ctl.Controls.OfType(Of System.Windows.Forms.Control)()
                    Dim rkSubKey As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                    ' The key is opened and closed again for each value, so one failed delete does
                    ' not affect the next.
                    rkSubKey.DeleteValue(Me.Name & c.Name)
                    rkSubKey.Close()
                Next
            End If
            For Each c In Me.Controls.OfType(Of System.Windows.Forms.Control)()
                Dim rkSubKey As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                rkSubKey.DeleteValue(Me.Name & c.Name)
                rkSubKey.Close()
            Next
        Next
    End Sub

    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        On Error Resume Next
        ' Opens this tool's help page through Navigate1.
        Navigate1("https://symetra.com/excel-convert-hyperlinks/")
    End Sub

    ''' <summary>
    ''' Set to the loaded pane in UCconverthyperlinks_Load.
    ''' </summary>
    Public Shared f As UCconverthyperlinks

    Dim fnt As System.Drawing.Font
End Class
