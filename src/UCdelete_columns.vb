' Deletes columns of the active Excel worksheet by one of five rules picked with radio buttons:
' columns with no non-blank cells, columns with at least one blank cell, columns holding a given
' text, columns that repeat an earlier column, and hidden columns. Each mode first resolves a
' scope from the used range or the selection, trims rows below the last content and can copy the
' sheet as a backup. It then scans with events, recalculation, screen updates and alerts switched
' off, and restores them in a Finally. The matching column numbers go to DeleteColumns, which
' merges them into contiguous runs before deleting. The scans poll ScanKeyboard and stop when the
' shared get_out flag becomes set, and the panel's options are saved to and restored from
' current-user registry values named by the panel name plus the control name.
Imports System.Collections.Generic
Imports Microsoft.Win32
Imports Excel = Microsoft.Office.Interop.Excel

Public Class UCdelete_columns

    ' ---- Local helpers ----------------------------------------------
    Private Structure ExcelState
        ''' <summary>
        ''' Snapshot of the five application settings that HardenExcel changes, so SoftenExcel can
        ''' put each one back.
        ''' </summary>
        Dim EnableEvents As Boolean, Calculation As Excel.XlCalculation
        Dim ScreenUpdating As Boolean, DisplayAlerts As Boolean
        Dim Cursor As Excel.XlMousePointer
    End Structure
    ''' <summary>
    ''' Reads all five settings first, then switches Excel into a quiet batch mode. If any read
    ''' fails, the fields not yet read keep their default values and nothing is changed.
    ''' </summary>
    Private Function HardenExcel(xl As Object) As ExcelState
        Dim s As ExcelState
        Try
            s.EnableEvents = xl.EnableEvents : s.Calculation = xl.Calculation
            s.ScreenUpdating = xl.ScreenUpdating : s.DisplayAlerts = xl.DisplayAlerts
            s.Cursor = xl.Cursor
            ' These writes share the Try with the reads above, so they only happen once every read
            ' has succeeded.
            xl.EnableEvents = False : xl.Calculation = Excel.XlCalculation.xlCalculationManual
            xl.ScreenUpdating = False : xl.DisplayAlerts = False : xl.Cursor = Excel.XlMousePointer.xlWait
        Catch
        End Try
        Return s
    End Function
    ''' <summary>
    ''' Writes the snapshot back. The assignments share one Try, so a failure stops the ones after
    ''' it. Every caller pairs this with HardenExcel inside a Finally, so settings come back after
    ''' errors and cancels too.
    ''' </summary>
    Private Sub SoftenExcel(xl As Object, prev As ExcelState)
        Try
            xl.Cursor = prev.Cursor : xl.Calculation = prev.Calculation
            xl.EnableEvents = prev.EnableEvents : xl.ScreenUpdating = prev.ScreenUpdating
            xl.DisplayAlerts = prev.DisplayAlerts
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Refresh repaints the label at once, because the scan loops keep the UI thread busy and an
    ''' ordinary invalidate would not paint until they end.
    ''' </summary>
    Private Sub UpdateLabel(text As String)
        Try
            Label5.Visible = True : Label5.Text = text : Label5.Refresh()
        Catch
        End Try
    End Sub
    Private Sub HideLabel()
        Try
            Label5.Visible = False : Label5.Text = ""
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' lastPct belongs to the caller and carries the last shown value between calls. Example:
    ''' current 2048 and total 10000 give 20, which is shown if lastPct was 15 or less. A total of
    ''' zero or below returns before the division.
    ''' </summary>
    Private Sub ShowProgress(current As Long, total As Long, ByRef lastPct As Integer)
        If total <= 0 Then Return
        ' current * 100 is computed in Long and \ is integer division, so the result is truncated:
        ' 999 of 1000 gives 99, not 100.
        Dim pct As Integer = CInt(current * 100 \ total)
        If pct - lastPct >= 5 OrElse pct = 100 Then
            UpdateLabel(pct & LocalizationService.T(" % (Press 'ESC' to cancel)")) : lastPct = pct
        End If
    End Sub
    ''' <summary>
    ''' Callers use this to skip SpecialCells on one cell, because Excel's SpecialCells on a single
    ''' cell searches the whole sheet's used range instead. If Count fails, the answer is False.
    ''' </summary>
    Private Function IsSingleCell(r As Excel.Range) As Boolean
        Dim nc As Long = 0
        Try
            nc = r.Cells.Count
        Catch
        End Try
        Return (nc = 1)
    End Function
    ''' <summary>
    ''' Nothing and DBNull both become "", and anything else goes through CStr, so numbers and dates
    ''' take their current-culture text form.
    ''' </summary>
    Private Function CellStr(o As Object) As String
        If o Is Nothing OrElse IsDBNull(o) Then Return "" Else Return CStr(o)
    End Function

    ' ---- Range scope: used range of the sheet or the selection ------
    Private Function ResolveScope(xl As Object, ws As Excel.Worksheet) As Excel.Range
        ' With the current-sheet option, returns the active sheet's used range. Otherwise returns
        ' the selection, except that a selection covering the whole sheet is narrowed to the used
        ' range. Any COM failure leaves Nothing, which callers treat as nothing to do.
        Dim la As Excel.Range = Nothing
        If rbcurrentsheet.Checked Then
            Try
                ' Rebuilding the range from its address on ws ties the result to the worksheet
                ' object the caller passed in.
                la = ws.Range(xl.ActiveSheet.UsedRange.address)
            Catch
            End Try
            Return la
        End If
        Try
            ' A select-all selection has the same address as the range from the first cell to the
            ' last, so it is swapped for the used range instead of scanning every cell of the
            ' sheet.
            If ws.Range(ws.Cells(1), ws.Cells(ws.Rows.Count, ws.Columns.Count)).Address =
               xl.ActiveWindow.Selection.address Then
                la = ws.Range(xl.ActiveSheet.UsedRange.address)
            Else
                la = ws.Range(xl.ActiveWindow.Selection.address)
            End If
        Catch
        End Try
        Return la
    End Function

    ' ---- Clamp to content: drop empty-beyond phantom region ---------
    Private Function ClampToUsed(xl As Object, z As Excel.Range) As Excel.Range
        ' Intersect returns Nothing when the two ranges do not overlap, and in that case, or on
        ' failure, the range given is returned unchanged.
        Dim r As Excel.Range = Nothing
        Try
            With xl
                r = .Intersect(z, .ActiveSheet.UsedRange)
            End With
        Catch
        End Try
        If r Is Nothing Then Return z
        Return r
    End Function
    ''' <summary>
    ''' Cuts off rows below the last row holding a constant or a formula, and keeps the columns and
    ''' the first row. Example: a scope of rows 1 to 1000 whose last content sits in row 40 becomes
    ''' rows 1 to 40.
    ''' </summary>
    Private Function ClampRowsToContent(xl As Object, ws As Excel.Worksheet, z As Excel.Range) As Excel.Range
        Dim ca As Excel.Range = ClampToUsed(xl, z)
        If ca Is Nothing Then Return Nothing
        If IsSingleCell(ca) Then Return ca
        Dim firstRow As Long = 1
        Try
            firstRow = ca.Row
        Catch
        End Try
        Dim lastContentRow As Long = 0
        Dim sc As Excel.Range = Nothing, sf As Excel.Range = Nothing
        Try
            ' SpecialCells raises when no cell of the kind exists, which leaves sc or sf as
            ' Nothing and is skipped in the loop below.
            sc = ca.SpecialCells(Excel.XlCellType.xlCellTypeConstants)
        Catch
        End Try
        Try
            sf = ca.SpecialCells(Excel.XlCellType.xlCellTypeFormulas)
        Catch
        End Try
        ' Constants and formulas can each come back as several areas, and the highest bottom row
        ' of all of them wins. An area starting at row 5 with 3 rows ends at row 7.
        For Each s In New Excel.Range() {sc, sf}
            If s Is Nothing Then Continue For
            For Each ar As Excel.Range In s.Areas
                Dim areaLastRow As Long
                Try
                    areaLastRow = ar.Row + ar.Rows.Count - 1
                Catch
                    Continue For
                End Try
                If areaLastRow > lastContentRow Then lastContentRow = areaLastRow
            Next
        Next
        ' No constants or formulas means lastContentRow stays 0, and the clamped range is kept as
        ' it is.
        If lastContentRow < firstRow Then Return ca
        Dim scoped As Excel.Range = Nothing
        Try
            ' Intersecting with whole rows keeps the original columns and any gaps between areas
            ' while dropping the empty rows below.
            scoped = xl.Intersect(ca, ws.Range(ws.Rows(firstRow), ws.Rows(lastContentRow)))
        Catch
        End Try
        If scoped Is Nothing Then Return ca
        Return scoped
    End Function
    ' ---- Visible-only (respects autofiltered rows) -----------------
    Private Function VisibleOf(plain As Excel.Range) As Excel.Range
        ' Keeps only visible cells, so rows hidden by a filter or by hand are not scanned. A
        ' single cell is returned as is, and a failure, as when no cell is visible, also returns
        ' the plain range.
        If plain Is Nothing Then Return Nothing
        If IsSingleCell(plain) Then Return plain
        Dim v As Excel.Range = Nothing
        Try
            v = plain.SpecialCells(Excel.XlCellType.xlCellTypeVisible)
        Catch
        End Try
        If v Is Nothing Then Return plain Else Return v
    End Function
    ' ---- Delete columns -------------------------------------------
    Private Sub DeleteColumns(xl As Object, ws As Excel.Worksheet, cols As List(Of Integer))
        ' Example: {7, 3, 4, 5, 9, 10} sorts to 3, 4, 5, 7, 9, 10 and gives the runs [3,5], [7,7]
        ' and [9,10].
        If cols Is Nothing OrElse cols.Count = 0 Then Return
        ' The sort works in place, so the caller's list is reordered.
        cols.Sort()

        Dim runs As New List(Of Integer())
        Dim i As Integer = 0
        While i < cols.Count
            Dim startCol As Integer = cols(i), endCol As Integer = startCol, j As Integer = i + 1
            While j < cols.Count AndAlso cols(j) = endCol + 1
                endCol = cols(j) : j += 1
            End While
            runs.Add({startCol, endCol}) : i = j
        End While
        ' Joining all runs and deleting them in one call works on the column numbers as they are
        ' before any delete, so no run shifts another.
        Dim uni As Excel.Range = Nothing
        Try
            For Each rc As Integer() In runs
                Dim piece As Excel.Range = ws.Range(ws.Columns(rc(0)), ws.Columns(rc(1)))
                If uni Is Nothing Then uni = piece Else uni = xl.Union(uni, piece)
            Next
            If uni IsNot Nothing Then
                uni.EntireColumn.Delete() : Return
            End If
        Catch
        End Try

        ' Fallback: one run at a time, from the right.
        For j As Integer = runs.Count - 1 To 0 Step -1
            ' Going from the rightmost run to the left means a delete only shifts columns to its
            ' right, which have already been handled, so the numbers of the runs still pending
            ' stay valid. A run that fails is skipped.
            Try
                ws.Range(ws.Columns(runs(j)(0)), ws.Columns(runs(j)(1))).EntireColumn.Delete()
            Catch
            End Try
        Next
    End Sub


    ' ================================================================
    '  APPLY
    ' ================================================================
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' The header flag applies only to the empty-columns mode. The other predicate modes always
        ' pass 0.
        If rbemptycols.Checked Then
            DeleteColumnsByPredicate(ColPredicate.Empty, Nothing, If(chkWithHeader.Checked, 1, 0))
        ElseIf rbleastoneemptycell.Checked Then
            DeleteColumnsByPredicate(ColPredicate.AtLeastOneEmpty, Nothing, 0)
        ElseIf rbspecifiedvalue.Checked Then
            ' An empty box becomes Nothing here and is turned back into "" by
            ' DeleteColumnsByPredicate, so an empty specified value matches blank cells.
            Dim val As String = txtspecifiedvalue.Text : If val = "" Then val = Nothing
            DeleteColumnsByPredicate(ColPredicate.SpecifiedValue, val, 0)
        ElseIf rbidenticalcols.Checked Then
            DeleteIdenticalColumns()
        ElseIf rbhiddencolumns.Checked Then
            DeleteHiddenColumns()
        End If
    End Sub
    ' ---- Shared delete mode for the three predicate-based radios ----
    Private Enum ColPredicate
        ''' <summary>
        ''' Chooses which ColAgg field decides whether a column is deleted.
        ''' </summary>
        Empty
        AtLeastOneEmpty
        SpecifiedValue
    End Enum

    ''' <summary>
    ''' Per-column tallies filled during the scan: NonBlank counts non-blank cells, HasEmpty marks
    ''' any blank cell, and HasMatch marks any cell whose text equals the specified value.
    ''' </summary>
    Private Class ColAgg
        Public NonBlank As Long, HasEmpty As Boolean, HasMatch As Boolean
    End Class

    ''' <summary>
    ''' Scans every visible cell of the clamped scope once, building a ColAgg per sheet column, then
    ''' picks columns by mode and deletes them in a second, separately hardened step. flagHeader
    ''' above 0 leaves the scope's top row out of NonBlank.
    ''' </summary>
    Private Sub DeleteColumnsByPredicate(mode As ColPredicate, specificValue As String, flagHeader As Integer)
        Dim xl As Excel.Application = Globals.ThisAddIn.Application
        Dim ws As Excel.Worksheet = Nothing
        Try
            ws = CType(xl.ActiveSheet, Excel.Worksheet)
        Catch
        End Try
        If ws Is Nothing Then Return
        Dim scope As Excel.Range = ResolveScope(xl, ws)
        If scope Is Nothing Then Return
        ' The backup runs before the scan and before any deletion, so it is made even when no
        ' column ends up matching.
        If chkbackupsheet.Checked Then CopySheet()
        ' Rows are clamped first and hidden rows dropped second, so rows hidden by a filter do not
        ' count as blank or as content.
        Dim at As Excel.Range = VisibleOf(ClampRowsToContent(xl, ws, scope))

        If at Is Nothing Then Return

        Dim sv As String = If(specificValue, "")
        ' Keys are absolute sheet column numbers, so areas that share a column add to the same
        ' tallies.
        Dim accA As New Dictionary(Of Integer, ColAgg)() : Dim tc As Long = 0 : Dim hdrRow As Long = 0
        Try
            ' hdrRow is the top row of the first area, and any scanned cell on that sheet row is
            ' treated as the header, whichever area it belongs to.
            hdrRow = at.Row
            tc = at.Cells.Count
        Catch
        End Try
        ' get_out is reset only after hardening, so a cancel left over from an earlier run does
        ' not stop this one.
        Dim st As ExcelState = HardenExcel(xl) : get_out = False
        Dim hit As List(Of Integer)
        Try
            UpdateLabel(LocalizationService.T("Preparing..."))
            Dim ln As Long = 0, lp As Integer = 0
            For Each area As Excel.Range In at.Areas
                ScanKeyboard("") : If get_out Then Exit For
                Dim rc As Long = area.Rows.Count, cc As Long = area.Columns.Count
                Dim co0 As Long = area.Column
                Dim ro0 As Long = area.Row
                Dim v As Object = Nothing
                Try
                    ' Value is a single object for one cell and a 1-based two-dimensional array
                    ' otherwise, which is why oneCell decides how it is indexed below.
                    v = area.Value
                Catch ex As Exception
                    MsgBox(LocalizationService.T("Error:") & ex.Message, MsgBoxStyle.Critical, LocalizationService.T("Delete columns"))
                    get_out = True : Exit For
                End Try
                Dim oneCell As Boolean = (rc * cc = 1)
                For dc As Long = 1 To cc
                    Dim c As Integer = CInt(co0 + dc - 1) : Dim g As ColAgg = Nothing
                    If Not accA.TryGetValue(c, g) Then g = New ColAgg() : accA(c) = g
                    For dr As Long = 1 To rc
                        ' ln And 1023 is zero every 1024 cells (at 0, 1024, 2048 and so on), which
                        ' limits keyboard polling and progress updates to those steps.
                        If (ln And 1023) = 0 Then
                            ' Exit For here only leaves the row loop, so the get_out checks after
                            ' the column and area loops carry the cancel outward.
                            ScanKeyboard("") : If get_out Then Exit For
                            ShowProgress(ln, tc, lp)
                        End If
                        Dim vr As Object = Nothing
                        If v IsNot Nothing Then
                            Try
                                vr = If(oneCell, v, v(dr, dc))
                            Catch
                            End Try
                        End If
                        ' Nothing and DBNull read as "", so a blank cell sets HasEmpty and any
                        ' other cell, except the header row with the header option, adds to
                        ' NonBlank. The match compares text forms, so a number 5 matches the text "5".
                        Dim sv2 As String = CellStr(vr)
                        If sv2 = "" Then
                            g.HasEmpty = True
                        ElseIf Not (flagHeader > 0 AndAlso ro0 + dr - 1 = hdrRow) Then
                            g.NonBlank += 1
                        End If
                        ' In the modes other than SpecifiedValue, sv is "", so HasMatch is set but
                        ' never read.
                        If sv2 = sv Then g.HasMatch = True
                        ln += 1
                    Next
                    If get_out Then Exit For
                Next
                If get_out Then Exit For
            Next
        Catch ex As Exception
            MsgBox(LocalizationService.T("Error:") & ex.Message, MsgBoxStyle.Critical, LocalizationService.T("Delete columns"))
        Finally
            HideLabel() : SoftenExcel(xl, st)
        End Try
        ' On a cancel or a failed area read, nothing is deleted.
        If get_out Then Return
        hit = New List(Of Integer)()
        ' Only columns that held at least one scanned cell appear here, so columns outside the
        ' visible clamped scope are never candidates.
        For Each kvp As KeyValuePair(Of Integer, ColAgg) In accA
            Dim match As Boolean = False
            Select Case mode
                ' With the header option, the header row is not counted in NonBlank, so a column
                ' whose only non-blank cell is its header still counts as empty.
                Case ColPredicate.Empty : match = (kvp.Value.NonBlank = 0)
                ' No header flag is passed in this mode, so a blank header cell also makes the
                ' column match.
                Case ColPredicate.AtLeastOneEmpty : match = kvp.Value.HasEmpty
                Case ColPredicate.SpecifiedValue : match = kvp.Value.HasMatch
            End Select
            If match Then hit.Add(kvp.Key)
        Next
        If hit.Count > 0 Then
            ' The first hardening was already undone in the Finally above, so the deletion needs
            ' its own hardening and restore.
            Dim s2 As ExcelState = HardenExcel(xl)
            Try
                UpdateLabel(LocalizationService.T("Finalizing..."))
                DeleteColumns(xl, ws, hit)
            Catch ex As Exception
                MsgBox(LocalizationService.T("Error:") & ex.Message, MsgBoxStyle.Critical, LocalizationService.T("Delete columns"))
            Finally
                HideLabel() : SoftenExcel(xl, s2)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Decides by each whole column's Hidden flag, not by cell values. VisibleOf is not applied,
    ''' because dropping hidden cells would also drop the very columns this mode looks for.
    ''' </summary>
    Private Sub DeleteHiddenColumns()
        Dim xl As Excel.Application = Globals.ThisAddIn.Application
        Dim ws As Excel.Worksheet = Nothing
        Try
            ws = CType(xl.ActiveSheet, Excel.Worksheet)
        Catch
        End Try
        If ws Is Nothing Then Return
        Dim scope As Excel.Range = ResolveScope(xl, ws) : If scope Is Nothing Then Return
        If chkbackupsheet.Checked Then CopySheet()
        Dim at As Excel.Range = ClampRowsToContent(xl, ws, scope)
        If at Is Nothing Then Return
        Dim hit As New List(Of Integer)()
        ' seen stops a column from being checked or added twice when several areas cover it.
        Dim seen As New HashSet(Of Integer)()
        Dim tc As Long = 0
        Try
            ' tc is the progress total and counts the columns of each area, including columns
            ' shared between areas.
            For Each ar As Excel.Range In at.Areas : tc += ar.Columns.Count : Next
        Catch
        End Try
        Dim st As ExcelState = HardenExcel(xl) : get_out = False
        Try
            UpdateLabel(LocalizationService.T("Preparing..."))
            Dim ln As Long = 0, lp As Integer = 0
            For Each area As Excel.Range In at.Areas
                ScanKeyboard("") : If get_out Then Exit For
                Dim nc As Long = area.Columns.Count, co0 As Long = area.Column
                For dc As Long = 1 To nc
                    Dim c As Integer = CInt(co0 + dc - 1)
                    If Not seen.Contains(c) Then
                        seen.Add(c)
                        Dim isHidden As Boolean = False
                        Try
                            isHidden = CBool(ws.Columns(c).Hidden)
                        Catch
                        End Try
                        If isHidden Then hit.Add(c)
                    End If
                    ' Progress moves once per column position, while the keyboard is polled only
                    ' once per area.
                    ln += 1 : ShowProgress(ln, tc, lp)
                Next
                If get_out Then Exit For
            Next
        Catch ex As Exception
            MsgBox(LocalizationService.T("Error:") & ex.Message, MsgBoxStyle.Critical, LocalizationService.T("Delete columns"))
        Finally
            HideLabel() : SoftenExcel(xl, st)
        End Try
        If get_out OrElse hit.Count = 0 Then Return
        Dim s2 As ExcelState = HardenExcel(xl)
        Try
            DeleteColumns(xl, ws, hit)
        Catch ex As Exception
            MsgBox(LocalizationService.T("Error:") & ex.Message, MsgBoxStyle.Critical, LocalizationService.T("Delete columns"))
        Finally
            SoftenExcel(xl, s2)
        End Try
    End Sub

    ' ---- Identical-column mode with ignored headers ------------------
    Private Sub DeleteIdenticalColumns()
        ' Compares visible columns of the clamped scope by the text of their visible rows and
        ' deletes every column that repeats an earlier one, keeping the leftmost. at.Value of a
        ' multi-area range returns only the first area, so only that block is compared.
        Dim xl As Excel.Application = Globals.ThisAddIn.Application
        Dim ws As Excel.Worksheet = Nothing
        Try
            ws = CType(xl.ActiveSheet, Excel.Worksheet)
        Catch
        End Try
        If ws Is Nothing Then Return

        Dim scope As Excel.Range = ResolveScope(xl, ws)
        If scope Is Nothing Then Return
        If chkbackupsheet.Checked Then CopySheet()
        Dim at As Excel.Range = ClampRowsToContent(xl, ws, scope)
        If at Is Nothing Then Return

        ' 1 leaves the block's top row out of every column key, so columns that differ only in
        ' their header still count as identical.
        Dim flagRow As Integer = If(chkIdentiaclIgnoreHeaders.Checked, 1, 0)

        Dim firstRow As Long = 1 : Dim firstCol As Long = 1
        Try
            firstRow = at.Row : firstCol = at.Column
        Catch
        End Try
        Dim v As Object = Nothing
        Try
            v = at.Value
        Catch
        End Try
        ' A single cell gives a scalar, not an array, and there is nothing to compare.
        If v Is Nothing OrElse Not IsArray(v) Then Return

        Dim nr As Integer = 0, nc As Integer = 0
        Try
            ' The array from Value is 1-based, so the upper bounds are the row count and the
            ' column count of the block.
            nr = UBound(CType(v, Array), 1) : nc = UBound(CType(v, Array), 2)
        Catch
            Return
        End Try
        ' At least two columns are needed for one to repeat another.
        If nc < 2 Then Return

        Dim st As ExcelState = HardenExcel(xl) : get_out = False
        Dim hit As New List(Of Integer)()

        Try
            UpdateLabel(LocalizationService.T("Preparing..."))
            ' vis actually holds the Hidden flag, so a row is added when it is not hidden. The
            ' stored indexes are relative to the block, not sheet rows.
            Dim visRows As New List(Of Integer)()
            For dr As Integer = 1 + flagRow To nr
                Dim vis As Boolean = False
                Try
                    vis = CBool(ws.Rows(firstRow + dr - 1).Hidden)
                Catch
                End Try
                If Not vis Then visRows.Add(dr)
            Next
            If visRows.Count > 0 Then
                ' Holds the key of each column already kept, and a later visible column with an
                ' equal key is marked for deletion.
                Dim headers As New HashSet(Of String)()
                Dim ln As Long = 0, lp As Integer = 0
                For dc As Integer = 1 To nc
                    ScanKeyboard("") : If get_out Then Exit For
                    Dim c As Integer = CInt(firstCol + dc - 1)
                    Dim vis As Boolean = False
                    Try
                        ' Hidden columns are neither kept as a reference nor deleted.
                        vis = CBool(ws.Columns(c).Hidden)
                    Catch
                    End Try
                    If Not vis Then
                        ' Each value is followed by Chr(1), so the cell lists ("ab", "c") and
                        ' ("a", "bc") give different keys.
                        Dim sb As New System.Text.StringBuilder()
                        For Each dr As Integer In visRows
                            sb.Append(CellStr(v(dr, dc))) : sb.Append(Chr(1))
                        Next
                        Dim key As String = sb.ToString()
                        If headers.Contains(key) Then hit.Add(c) Else headers.Add(key)
                    End If
                    ' Progress runs over nc positions, hidden columns included.
                    ln += 1 : ShowProgress(ln, nc, lp)
                Next
            End If
        Catch ex As Exception
            MsgBox(LocalizationService.T("Error:") & ex.Message, MsgBoxStyle.Critical, LocalizationService.T("Delete columns"))
        Finally
            HideLabel() : SoftenExcel(xl, st)
        End Try
        If get_out OrElse hit.Count = 0 Then Return
        ' The scan's settings were already restored, so the delete step hardens Excel again for
        ' itself.
        Dim finishState As ExcelState = HardenExcel(xl)
        Try
            UpdateLabel(LocalizationService.T("Finalizing..."))
            DeleteColumns(xl, ws, hit)
        Catch ex As Exception
            MsgBox(LocalizationService.T("Error:") & ex.Message, MsgBoxStyle.Critical, LocalizationService.T("Delete columns"))
        Finally
            HideLabel() : SoftenExcel(xl, finishState)
        End Try
    End Sub


    ''' <summary>
    ''' The value box is shown only in specified-value mode, and gets focus so the value can be
    ''' typed at once.
    ''' </summary>
    Private Sub rbspecifiedvalue_CheckedChanged(sender As Object, e As EventArgs) Handles rbspecifiedvalue.CheckedChanged
        On Error Resume Next
        If rbspecifiedvalue.Checked = True Then
            txtspecifiedvalue.Visible = True
            txtspecifiedvalue.Focus()
        Else
            txtspecifiedvalue.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The ignore-headers option is enabled only while the identical-columns mode is selected.
    ''' </summary>
    Private Sub rbidenticalrows_CheckedChanged(sender As Object, e As EventArgs) Handles rbidenticalcols.CheckedChanged
        On Error Resume Next
        If rbidenticalcols.Checked = True Then
            chkIdentiaclIgnoreHeaders.Enabled = True
        Else
            chkIdentiaclIgnoreHeaders.Enabled = False
        End If
    End Sub

    Private Sub UCdeleterows_Load(sender As Object, e As EventArgs) _
      Handles MyBase.Load
        On Error Resume Next
        ' f keeps the most recently loaded panel. LoadRememberedSettings runs after the defaults so saved values
        ' override them.
        f = Me : LocalizationService.Instance.ApplyTo(Me)
        ' The selection scope is the default, and LoadRememberedSettings below may replace it.
        rbselection.Checked = True
        If rbidenticalcols.Checked = False Then chkIdentiaclIgnoreHeaders.Enabled = False

        LoadRememberedSettings()
    End Sub
    Dim fnt As Font
    Public Shared f As UCdelete_columns
    ''' <summary>
    ''' Opens the key only to check that it exists, while the values are read through full paths. It
    ''' either resets four controls to defaults or restores each control's saved value, using the
    ''' panel name followed by the control name as the value name.
    ''' </summary>
    Private Sub LoadRememberedSettings()
        On Error Resume Next
        Dim startKey = Registry.CurrentUser.OpenSubKey(
 "Software\Symetra\Dose for Excel\Settings\DDF", True)
        If startKey IsNot Nothing Then

            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "rbemptycols", True) = "" Then
                rbemptycols.Checked = True
                txtspecifiedvalue.Text = ""
                rbselection.Checked = True
                chkbackupsheet.Checked = False
            Else

                ' Covers controls inside group boxes and controls placed directly on the panel.
                ' Each direct-control block reloads every direct control of its type, once for
                ' each such child found.
                For Each child As Control In Me.Controls
                    ' Iterate through GroupBoxes
                    If TypeOf child Is GroupBox Then
                        For Each chk As CheckBox In child.Controls.OfType(Of CheckBox)
                            ' A missing value falls back to True for check boxes and radio
                            ' buttons, "" for text boxes and the current value for numeric boxes.
                            ' Checking one radio button unchecks its siblings, so when several
                            ' stored values are True, the last one visited stays checked.
                            chk.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, True))
                        Next

                        For Each rdb As RadioButton In child.Controls.OfType(Of RadioButton)
                            rdb.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rdb.Name, True))
                        Next

                        For Each txt As TextBox In child.Controls.OfType(Of TextBox)
                            txt.Text = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, ""))
                        Next
                        For Each nmu As NumericUpDown In child.Controls.OfType(Of NumericUpDown)
                            nmu.Value = CDec(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & nmu.Name, nmu.Value))
                        Next
                    End If

                    ' Iterate through CheckBoxes directly on the form
                    If TypeOf child Is CheckBox Then
                        For Each chk As CheckBox In Me.Controls.OfType(Of CheckBox)
                            chk.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, True))
                        Next
                    End If

                    ' Iterate through RadioButtons directly on the form
                    If TypeOf child Is RadioButton Then
                        For Each rdb As RadioButton In Me.Controls.OfType(Of RadioButton)
                            rdb.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rdb.Name, True))
                        Next
                    End If

                    ' Iterate through TextBoxes directly on the form
                    If TypeOf child Is TextBox Then
                        For Each txt As TextBox In Me.Controls.OfType(Of TextBox)
                            txt.Text = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, ""))
                        Next
                    End If
                    ' Iterate through Numeric Up Down directly on the form
                    If TypeOf child Is NumericUpDown Then
                        For Each nmu As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)
                            nmu.Value = CDec(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & nmu.Name, nmu.Value))
                        Next
                    End If
                Next
            End If
            ' The key opened only for the existence check is closed here.
            startKey.Close()
        End If


    End Sub

    ''' <summary>
    ''' The backup option is visible while a scope radio is checked, and the current-sheet handler
    ''' below does the same for its own radio.
    ''' </summary>
    Private Sub rbselection_CheckedChanged(sender As Object, e As EventArgs) Handles rbselection.CheckedChanged
        On Error Resume Next
        If rbselection.Checked = True Then
            chkbackupsheet.Visible = True
        Else
            chkbackupsheet.Visible = False
        End If
    End Sub

    Private Sub rbcurrentsheet_CheckedChanged(sender As Object, e As EventArgs) Handles rbcurrentsheet.CheckedChanged
        On Error Resume Next
        If rbcurrentsheet.Checked = True Then
            chkbackupsheet.Visible = True
        Else
            chkbackupsheet.Visible = False
        End If
    End Sub

    Private Sub rbemptycols_KeyDown(sender As Object, e As KeyEventArgs) Handles rbemptycols.KeyDown
        On Error Resume Next
        ' Enter runs Apply as if the button were clicked.
        If e.KeyCode = Keys.Enter Then btnOK_Click(Nothing, EventArgs.Empty)
    End Sub

    Private Sub rbleastoneemptycell_KeyDown(sender As Object, e As KeyEventArgs) Handles rbleastoneemptycell.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then btnOK_Click(Nothing, EventArgs.Empty)
    End Sub

    Private Sub txtspecifiedvalue_KeyDown(sender As Object, e As KeyEventArgs) Handles txtspecifiedvalue.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then btnOK_Click(Nothing, EventArgs.Empty)
    End Sub

    Private Sub rbidenticalcols_KeyDown(sender As Object, e As KeyEventArgs) Handles rbidenticalcols.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then btnOK_Click(Nothing, EventArgs.Empty)

    End Sub

    Private Sub rbhiddencolumns_KeyDown(sender As Object, e As KeyEventArgs) Handles rbhiddencolumns.KeyDown
        On Error Resume Next

        If e.KeyCode = Keys.Enter Then btnOK_Click(Nothing, EventArgs.Empty)
    End Sub

    Private Sub rbselection_KeyDown(sender As Object, e As KeyEventArgs) Handles rbselection.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then btnOK_Click(Nothing, EventArgs.Empty)
    End Sub

    Private Sub rbcurrentsheet_KeyDown(sender As Object, e As KeyEventArgs) Handles rbcurrentsheet.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then btnOK_Click(Nothing, EventArgs.Empty)
    End Sub


    ''' <summary>
    ''' Stores the pane width under a separate key every time the panel resizes, unless
    ''' PaneChrome.SuppressSave says not to.
    ''' </summary>
    Private Sub UCdelete_columns_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        On Error Resume Next
        If PaneChrome.SuppressSave(Me) Then Return
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCdelete_columns", CLng(CTP_delete_columns.Width))
    End Sub
    ''' <summary>
    ''' A left click opens the settings menu at the point of the click on the slide button.
    ''' </summary>
    Private Sub btnslide_MouseDown(ByVal sender As Object,
                                   ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnslide.MouseDown
        On Error Resume Next
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.ContextMenuStrip1.Show(Me.btnslide, e.Location)
        End If

    End Sub

    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next
        ' Creates the key if needed, then writes the same value names LoadRememberedSettings reads.
        Dim result = My.Computer.Registry.CurrentUser.CreateSubKey(
   "Software\Symetra\Dose for Excel\Settings\DDF")
        Dim startKey = Registry.CurrentUser.OpenSubKey(
            "Software\Symetra\Dose for Excel\Settings\DDF", True)

        For Each child As Control In Me.Controls
            ' Iterate through GroupBoxes
            If TypeOf child Is GroupBox Then
                For Each chk As CheckBox In child.Controls.OfType(Of CheckBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, chk.Checked)
                Next

                For Each rdb As RadioButton In child.Controls.OfType(Of RadioButton)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rdb.Name, rdb.Checked)
                Next

                For Each txt As TextBox In child.Controls.OfType(Of TextBox)
                    ' The text box named txtview stores its back color name instead of its text.
                    If txt.Name <> "txtview" Then
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, txt.Text)
                    Else
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, txt.BackColor.Name)
                    End If

                Next
                For Each nmu As NumericUpDown In child.Controls.OfType(Of NumericUpDown)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & nmu.Name, nmu.Value)
                Next
            End If

            ' Iterate through CheckBoxes directly on the form
            If TypeOf child Is CheckBox Then
                For Each chk As CheckBox In Me.Controls.OfType(Of CheckBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, chk.Checked)
                Next
            End If

            ' Iterate through RadioButtons directly on the form
            If TypeOf child Is RadioButton Then
                For Each rdb As RadioButton In Me.Controls.OfType(Of RadioButton)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rdb.Name, rdb.Checked)
                Next
            End If

            ' Iterate through TextBoxes directly on the form
            If TypeOf child Is TextBox Then
                For Each txt As TextBox In Me.Controls.OfType(Of TextBox)
                    If txt.Name <> "txtview" Then
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, txt.Text)
                    Else
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, txt.BackColor.Name)
                    End If

                Next
            End If
            ' Iterate through Numeric Up Down directly on the form
            If TypeOf child Is NumericUpDown Then
                For Each nmu As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & nmu.Name, nmu.Value)
                Next
            End If
        Next
        ' Both the created key and the opened key are closed once all values are written.
        result.Close()
        startKey.Close()
    End Sub

    ''' <summary>
    ''' UI defaults are set first, then stored values are removed, so LoadRememberedSettings later finds no
    ''' rbemptycols value and applies defaults.
    ''' </summary>
    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        ' On Error Resume Next lets the deletes below continue past values that were never stored,
        ' since DeleteValue raises for a missing name.
        On Error Resume Next
        rbemptycols.Checked = True
        txtspecifiedvalue.Text = ""
        rbselection.Checked = True
        chkbackupsheet.Checked = False


        ' Group-box children have their values deleted here. The loop below deletes the value of
        ' every direct control and runs again for each top-level child, reopening the key for each
        ' control.
        For Each child As Control In Me.Controls
            ' Iterate through Group box
            If TypeOf child Is GroupBox Then
                For Each Item As Control In child.Controls.OfType(Of Control)
                    With My.Computer.Registry.CurrentUser.OpenSubKey(
           "Software\Symetra\Dose for Excel\Settings\DDF", True)
                        .DeleteValue(Me.Name & Item.Name)
                        .Close()
                    End With
                Next
            End If

            For Each Item As Control In Me.Controls.OfType(Of Control)
                With My.Computer.Registry.CurrentUser.OpenSubKey(
       "Software\Symetra\Dose for Excel\Settings\DDF", True)
                    .DeleteValue(Me.Name & Item.Name)
                    .Close()
                End With
            Next
        Next
    End Sub

    ''' <summary>
    ''' Opens the panel's help page through Navigate1.
    ''' </summary>
    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        On Error Resume Next
        Navigate1("https://symetra.com/excel-delete-columns/")

    End Sub

    ''' <summary>
    ''' The header option is enabled only while the empty-columns mode is selected, the only mode
    ''' that passes it on.
    ''' </summary>
    Private Sub rbemptycols_CheckedChanged(sender As Object, e As EventArgs) Handles rbemptycols.CheckedChanged
        On Error Resume Next
        If rbemptycols.Checked = True Then
            chkWithHeader.Enabled = True
        Else
            chkWithHeader.Enabled = False
        End If
    End Sub


End Class
