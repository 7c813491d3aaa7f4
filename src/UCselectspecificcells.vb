Imports System
Imports Microsoft.Win32
Imports Microsoft.Office.Tools.Excel
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Text.RegularExpressions
Imports System.Linq
Imports System.Drawing
#Disable Warning IDE1006 ' Naming Styles
Public Class UCselectspecificcells
    Dim fnt As Font
    ''' <summary>
    ''' This points to the instance loaded most recently.
    ''' </summary>
    Public Shared f As UCselectspecificcells
#Enable Warning IDE1006 ' Naming Styles
    ' Dynamic criterion rows: each CriterionRow owns its own controls.
    Private Const MAX_CRITERIA As Integer = 20
    Private rows As List(Of CriterionRow) = New List(Of CriterionRow)
    Private Const ROW_HEIGHT As Integer = 28
    Private Const ROW_SPACING As Integer = 4
    ' Operator combo item keys. Index 0..11 are the operator modes that
    ' EvaluateCriterion switches on; the display text is localized.
    Private Shared ReadOnly OP_LABEL_KEYS() As String = {
        "equals", "not equals", "greater than", "greater or equal",
        "less than", "less or equal", "starts with", "not starts with",
        "ends with", "not ends with", "contains", "not contains"}
    ''' <summary>
    ''' This is one dynamic condition row. Its panel owns all its controls, so disposing the panel
    ''' removes the whole row.
    ''' </summary>
    Private Class CriterionRow
        Public rowPanel As Panel
        Public cboConnector As ComboBox
        Public cboOperator As ComboBox
        Public txtValue As TextBox
        Public btnRemove As Button
        Public isFirst As Boolean
    End Class
    ''' <summary>
    ''' These are the Excel application settings captured before the scan and written back after it.
    ''' </summary>
    Private Structure ExcelState
        Public EnableEvents As Boolean
        Public Calculation As Excel.XlCalculation
        Public ScreenUpdating As Boolean
        Public DisplayAlerts As Boolean
        Public Cursor As Excel.XlMousePointer
    End Structure
    Private Sub UCselectspecificcells_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        f = Me
        ' Localize the control texts, including the dynamic buttons.
        LocalizationService.Instance.ApplyTo(Me)
        Try
            btnAdd.Text = "+ " + LocalizationService.T("Add criterion")
            chkCaseSensitive.Text = LocalizationService.T("Match case")
            chkSelectEntireRow.Text = LocalizationService.T("Select entire row of matches")
        Catch
        End Try
        ' LoadRememberedSettings may replace the rows and the checkbox states, so it runs before the empty-row
        ' seeding.
        LoadRememberedSettings()
        ' LoadRememberedSettings() restores rows from registry. If nothing was saved (or the saved
        ' CriteriaCount resolved to 0), seed a single empty first row.
        If rows.Count = 0 Then
            AddCriterionRow(Nothing, 0, "")
        End If
        UpdateAddButtonState()
    End Sub
    ' + Add criterion — appends another condition row (capped at 20).
    Private Sub btnAdd_Click(sender As System.Object, e As System.EventArgs) Handles btnAdd.Click
        AddCriterionRow("AND", 0, "")
    End Sub
    ' Creates one dynamic criterion row and wires its remove handler via
    ' a lambda that captures the row instance.
    Private Sub AddCriterionRow(connector As String, opIndex As Integer, value As String)
        ' Beyond 20 rows this call does nothing, and the Add button is also disabled at that
        ' point.
        If rows.Count >= MAX_CRITERIA Then Exit Sub
        Dim r As New CriterionRow()
        ' Only the row created while the list is empty is first, and row 0 cannot be removed. So
        ' rows(0) is always the row without a connector or Remove button, and its cboConnector and
        ' btnRemove stay Nothing.
        r.isFirst = (rows.Count = 0)
        r.rowPanel = New Panel()
        ' A row panel is never narrower than 240 px.
        Dim panelW As Integer = Math.Max(240, criteriaHost.ClientSize.Width - 22)
        r.rowPanel.Size = New Size(panelW, ROW_HEIGHT)
        ' Each row sits 32 px below the previous one; for example, row index 2 is at y 64.
        r.rowPanel.Location = New Point(2, rows.Count * (ROW_HEIGHT + ROW_SPACING))
        Dim x As Integer = 2
        ' Connector ComboBox only for non-first rows (hidden for row 0).
        If Not r.isFirst Then
            r.cboConnector = New ComboBox()
            r.cboConnector.DropDownStyle = ComboBoxStyle.DropDownList
            r.cboConnector.Items.Add(LocalizationService.T("AND"))
            r.cboConnector.Items.Add(LocalizationService.T("OR"))
            r.cboConnector.Location = New Point(x, 3)
            r.cboConnector.Size = New Size(58, 22)
            ' Only the exact string "OR" selects OR. Nothing, "" or "AND" all give AND.
            r.cboConnector.SelectedIndex = If(connector = "OR", 1, 0)
            r.rowPanel.Controls.Add(r.cboConnector)
            x += 62
        End If
        ' Operator ComboBox.
        r.cboOperator = New ComboBox()
        r.cboOperator.DropDownStyle = ComboBoxStyle.DropDownList
        For Each k As String In OP_LABEL_KEYS
            r.cboOperator.Items.Add(LocalizationService.T(k))
        Next
        r.cboOperator.Location = New Point(x, 3)
        r.cboOperator.Size = New Size(140, 22)
        ' The index is clamped to 0..11, so a stored operator of 15 becomes 11 and -3 becomes 0.
        r.cboOperator.SelectedIndex = Math.Max(0, Math.Min(opIndex, OP_LABEL_KEYS.Length - 1))
        r.rowPanel.Controls.Add(r.cboOperator)
        x += r.cboOperator.Width + 4
        ' Value TextBox. The first row's value box is wider (it has no
        ' Connector), subsequent rows are narrower to leave room for the
        ' trailing Remove button.
        r.txtValue = New TextBox()
        ' On the first row, the operator sits at x 2 and the value at 146, ending at 406. On later
        ' rows, the connector sits at 2, the operator at 64, the value at 208 and the Remove
        ' button at 392.
        Dim valueWidth As Integer = If(r.isFirst, 260, 180)
        r.txtValue.Location = New Point(x, 3)
        r.txtValue.Size = New Size(valueWidth, 22)
        r.txtValue.Text = value
        r.rowPanel.Controls.Add(r.txtValue)
        x += valueWidth + 4
        ' Remove button (not on the first row).
        If Not r.isFirst Then
            ' The handler holds the row object rather than an index. It therefore still removes
            ' the right row after earlier rows have been removed and relaid out.
            Dim row As CriterionRow = r
            r.btnRemove = New Button()
            r.btnRemove.Text = "✕"
            r.btnRemove.Location = New Point(x, 3)
            r.btnRemove.Size = New Size(24, 22)
            AddHandler r.btnRemove.Click, Sub(s2, e2) RemoveCriterionRow(row)
            r.rowPanel.Controls.Add(r.btnRemove)
        End If
        rows.Add(r)
        criteriaHost.Controls.Add(r.rowPanel)
        UpdateRowCountLabel()
        UpdateAddButtonState()
    End Sub
    ' Removes a single criterion row. Row 0 cannot be removed.
    Private Sub RemoveCriterionRow(row As CriterionRow)
        If row Is Nothing OrElse row.isFirst Then Exit Sub
        Try
            rows.Remove(row)
            criteriaHost.Controls.Remove(row.rowPanel)
            ' Disposing the panel also disposes the combos, text box and button it contains.
            row.rowPanel.Dispose()
            RelayoutRows()
        Catch
        End Try
        UpdateRowCountLabel()
        UpdateAddButtonState()
    End Sub
    ' Repositions the row panels vertically in list order.
    Private Sub RelayoutRows()
        For ci As Integer = 0 To rows.Count - 1
            Try
                rows(ci).rowPanel.Location = New Point(2, ci * (ROW_HEIGHT + ROW_SPACING))
            Catch
            End Try
        Next
    End Sub
    Private Sub UpdateRowCountLabel()
        Try : lblRowCount.Text = rows.Count.ToString() + " / " + MAX_CRITERIA.ToString() : Catch : End Try
    End Sub
    Private Sub UpdateAddButtonState()
        Try : btnAdd.Enabled = (rows.Count < MAX_CRITERIA) : Catch : End Try
    End Sub

    ' Saves the host Excel settings and switches off events, calculation,
    ' screen updating and alerts for the long-running scan.
    Private Function HardenExcel(xl As Object) As ExcelState
        Dim st As ExcelState = Nothing
        Try
            ' All five settings are read before any is changed, so a failure while reading leaves
            ' Excel untouched.
            st.EnableEvents = CBool(xl.EnableEvents)
            st.Calculation = CType(xl.Calculation, Excel.XlCalculation)
            st.ScreenUpdating = CBool(xl.ScreenUpdating)
            st.DisplayAlerts = CBool(xl.DisplayAlerts)
            st.Cursor = CType(xl.Cursor, Excel.XlMousePointer)
            xl.EnableEvents = False
            xl.Calculation = Excel.XlCalculation.xlCalculationManual
            xl.ScreenUpdating = False
            xl.DisplayAlerts = False
            xl.Cursor = Excel.XlMousePointer.xlWait
        Catch
        End Try
        Return st
    End Function

    ' Restores the host Excel settings saved by HardenExcel.
    Private Sub SoftenExcel(xl As Object, prev As ExcelState)
        Try
            xl.EnableEvents = prev.EnableEvents
            xl.Calculation = prev.Calculation
            xl.ScreenUpdating = prev.ScreenUpdating
            xl.DisplayAlerts = prev.DisplayAlerts
            xl.Cursor = prev.Cursor
        Catch
        End Try
    End Sub

    Private Sub UpdateLabel(text As String)
        Try
            Label5.Visible = True
            Label5.Text = text
            ' Refresh repaints the label immediately rather than waiting for the next paint
            ' message.
            Label5.Refresh()
        Catch
        End Try
    End Sub

    ' Shows the progress in steps of at least 5 per cent.
    Private Sub ShowProgress(current As Long, total As Long, ByRef lastShownPct As Integer)
        If total > 0 Then
            ' This is integer division: 37 of 400 cells gives 3700 \ 400 = 9 per cent. With
            ' lastShownPct starting at 0, the first update appears at 5 per cent, and 100 is
            ' always shown.
            Dim pct As Integer = CInt(current * 100 \ total)
            If pct - lastShownPct >= 5 OrElse pct = 100 Then
                UpdateLabel(CStr(pct) & " % (Press 'ESC' to cancel)")
                lastShownPct = pct
            End If
        End If
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        ' --- (1) Read the rows: connector, operator index and value of each
        '          row, in the order of the rows list.
        Dim criteria As New List(Of Tuple(Of String, Integer, String))()
        ' Rows are read in list order, which is also the display order and the evaluation order.
        For Each r As CriterionRow In rows
            Dim s2 As String = ""
            Dim opIdx As Integer = 0
            Try : s2 = r.txtValue.Text : Catch : End Try
            Try : opIdx = r.cboOperator.SelectedIndex : Catch : End Try
            Dim connector As String = ""
            If Not r.isFirst Then
                Try : connector = If(r.cboConnector.SelectedIndex = 1, "OR", "AND") : Catch : End Try
            End If
            criteria.Add(Tuple.Create(connector, opIdx, s2))
        Next

        If criteria.Count = 0 Then
            MsgBox(LocalizationService.T("Fill in criteria"), MsgBoxStyle.Critical, LocalizationService.T("Select Specific Cells"))
            Exit Sub
        End If
        For Each c In criteria
            ' Every row needs a value, and one empty box stops the whole run. No operator can
            ' therefore test against an empty criterion.
            If String.IsNullOrEmpty(c.Item3) Then
                MsgBox(LocalizationService.T("Fill in criteria"), MsgBoxStyle.Critical, LocalizationService.T("Select Specific Cells"))
                Exit Sub
            End If
        Next

        ' --- (2) Capture the selected cells within the used range.
        Dim app0 As Excel.Application = Globals.ThisAddIn.Application
        Dim ws As Excel.Worksheet = CType(app0.ActiveSheet, Excel.Worksheet)
        Dim oSelectedRange As Excel.Range = Nothing
        ' If the selection is not a range, reading its address throws and the click ends without a
        ' message.
        Try : oSelectedRange = ws.Range(app0.ActiveWindow.Selection.address) : Catch : End Try
        If oSelectedRange Is Nothing Then
            Exit Sub
        End If
        Dim res1 As Excel.Range = Nothing
        ' Limiting the scan to the used range keeps a whole-column or whole-sheet selection from
        ' visiting every empty cell. A selection entirely outside the used range gets the "no
        ' match" message.
        Try : res1 = app0.Intersect(oSelectedRange, ws.UsedRange) : Catch : End Try
        If res1 Is Nothing Then
            MsgBox(LocalizationService.T("No cells matched your criteria"), MsgBoxStyle.Critical, LocalizationService.T("Select Specific Cells"))
            Exit Sub
        End If

        ' --- (3) Read the optional checkboxes now (before the Excel hardening).
        Dim caseSensitive As Boolean = chkCaseSensitive.Checked
        Dim selectEntireRow As Boolean = chkSelectEntireRow.Checked

        ' --- (4) Harden Excel for the long-running loops.
        Dim xlState As ExcelState = HardenExcel(app0)

        '     ESC cancel: ScanKeyboard sets get_out when a cancel is pending.
        mprocedures.get_out = False

        ' The Finally restores Excel after every exit from this block. That includes the early
        ' Exit Sub when nothing matched and any exception.
        Try
            ' --- (5) Single-pass scan building A1 addresses in chunks.
            UpdateLabel("Scanning cells...")

            ' Read each area's values once.
            Dim vals As Object = Nothing

            Dim nRows As Long = 0
            Dim nCols As Long = 0
            ' Block offsets are 1-based, so in a block starting at C5 the cell at rOff 3, cOff 2
            ' maps to worksheet row 7, column 4.
            Dim firstRow As Long = 0      ' worksheet row of the top-left cell
            Dim firstCol As Long = 0   ' worksheet column of the left cell
            Dim total As Long = 0
            For Each ar As Excel.Range In res1.Areas
                total += CLng(ar.Rows.Count) * ar.Columns.Count
            Next

            ' Chunking state: matched addresses are buffered and merged into
            ' the union range whenever the buffer exceeds about 4000 chars.
            Dim addrChunk As New System.Text.StringBuilder(6000)
            Dim unionAccum As Excel.Range = Nothing
            Dim matched As Long = 0
            Dim last_done As Integer = 0
            Dim cells_done As Long = 0
            ' Run accumulator: a run is a vertical span of matched cells in one
            ' column on consecutive worksheet rows (e.g. "E20:E59"). A run stays
            ' open as long as the next match is on the next row in the same
            ' column; any other match closes it and opens a new one.
            Dim runCol As Long = 0      ' worksheet column of the open run
            Dim runStart As Long = 0    ' first worksheet row of the open run
            Dim runEnd As Long = 0      ' last worksheet row of the open run

            ' Single pass over each selected block.
            For Each area As Excel.Range In res1.Areas
            vals = Nothing
            Try : vals = area.Value : Catch : End Try
            nRows = area.Rows.Count
            nCols = area.Columns.Count
            firstRow = area.Row
            firstCol = area.Column
            For rOff As Long = 1 To nRows
                ' ESC-cancel check.
                mprocedures.ScanKeyboard("")
                ' The Esc check runs once per block row. After a cancel the scan stops, but the
                ' runs found so far are still emitted, selected and counted.
                If mprocedures.get_out Then Exit For
                For cOff As Long = 1 To nCols
                    ' Grab the value safely (single-cell selections return a scalar).
                    Dim v As Object
                    ' A one-cell range returns its value as a scalar, not as a 1-based 2-D array.
                    ' If reading Value failed, vals is Nothing and every cell is treated as empty.
                    If nRows * nCols = 1 Then
                        v = vals
                    Else
                        Try
                            v = vals(rOff, cOff)
                        Catch
                            v = Nothing
                        End Try
                    End If

                    ' Criteria fold left to right with no precedence between AND and OR, so "A OR
                    ' B AND C" is evaluated as (A OR B) AND C. The first row's connector is
                    ' ignored.
                    Dim isMatch As Boolean = EvaluateCriterion(v, criteria(0).Item2, criteria(0).Item3, caseSensitive)
                    For j As Integer = 1 To criteria.Count - 1
                        Dim res As Boolean = EvaluateCriterion(v, criteria(j).Item2, criteria(j).Item3, caseSensitive)
                        If criteria(j).Item1 = "OR" Then
                            isMatch = isMatch OrElse res
                        Else
                            isMatch = isMatch AndAlso res
                        End If
                    Next
                    If isMatch Then
                        ' runCol starts at 0 and worksheet columns start at 1, so the first match
                        ' never extends a run. It always opens one, and the EmitRun call for the
                        ' empty run appends nothing.
                        Dim rowIdx As Long = firstRow + rOff - 1   ' worksheet row of this block cell
                        Dim colIdx As Long = firstCol + cOff - 1   ' worksheet col of this block cell
                        ' Fold the cell into the open run, or close + open one.
                        If runCol = colIdx AndAlso runEnd = rowIdx - 1 Then
                            ' Contiguous (same column, next row): extend the open run.
                            runEnd = rowIdx
                        Else
                            ' Gap or column change: close the open run and
                            ' start a fresh one at this cell.
                            EmitRun(addrChunk, runCol, runStart, runEnd)
                            runCol = colIdx
                            runStart = rowIdx
                            runEnd = rowIdx
                        End If
                        ' This counts cells, not runs. The final message reports this number even
                        ' when entire rows are selected.
                        matched += 1
                        ' The flush check runs only after a match, so the buffer can pass 4000
                        ' chars by one address. The still-open run is not in the buffer yet; it is
                        ' written when it closes.
                        If addrChunk.Length > 4000 Then
                            unionAccum = FlushChunk(ws, app0, unionAccum, addrChunk)
                        End If
                    End If
                    cells_done += 1
                Next
                ' Progress is updated once per block row, not once per cell.
                ShowProgress(cells_done, total, last_done)
            Next
            If mprocedures.get_out Then Exit For
            Next
            ' Close the open run and flush any remaining buffered addresses.
            EmitRun(addrChunk, runCol, runStart, runEnd)
            If addrChunk.Length > 0 Then
                unionAccum = FlushChunk(ws, app0, unionAccum, addrChunk)
            End If

            UpdateLabel("Finalizing...")
            If unionAccum Is Nothing Then
                MsgBox(LocalizationService.T("No cells matched your criteria"), MsgBoxStyle.Critical,
                   LocalizationService.T("Select Specific Cells"))
                Exit Sub
            End If

            ' --- (7) Optionally promote to entire rows, then select.
            Dim targetRange As Excel.Range = unionAccum
            If selectEntireRow Then
                ' EntireRow of a multi-area union covers every row that holds at least one match.
                Try : targetRange = unionAccum.EntireRow : Catch : End Try
            End If
            Try : targetRange.Select() : Catch : End Try

            MsgBox(matched.ToString() + " " + LocalizationService.T("matched cell(s)"), MsgBoxStyle.Information,
                   LocalizationService.T("Select Specific Cells"))
        Finally
            ' --- (8) Restore the host Excel and hide the progress label.
            SoftenExcel(app0, xlState)
            Try : Label5.Visible = False : Catch : End Try
        End Try
    End Sub

    ' Restores the saved options and criterion rows from the registry.
    Private Sub LoadRememberedSettings()
        Dim countVal As Object
        Dim count As Integer
        Dim bak As List(Of CriterionRow)
        Try
            Dim caseVal As Object = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "chkCaseSensitive", Nothing)
            If caseVal IsNot Nothing Then
                chkCaseSensitive.Checked = CBool(caseVal)
            End If
        Catch
        End Try
        Try
            Dim entireRowVal As Object = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "chkSelectEntireRow", Nothing)
            If entireRowVal IsNot Nothing Then
                chkSelectEntireRow.Checked = CBool(entireRowVal)
            End If
        Catch
        End Try
        ' With no stored count, the current rows stay. A count of 0, or one that is not a number,
        ' restores nothing, and Load then seeds the empty first row. A count above 20 is cut to
        ' 20.
        countVal = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "CriteriaCount", Nothing)
        If countVal IsNot Nothing Then
            count = 0
            Try : count = CInt(countVal) : Catch : End Try
            If count > 0 Then
                If count > MAX_CRITERIA Then
                    count = MAX_CRITERIA
                End If
                bak = New List(Of CriterionRow)(rows)
                For Each r As CriterionRow In bak
                    Try
                        criteriaHost.Controls.Remove(r.rowPanel)
                        r.rowPanel.Dispose()
                    Catch
                    End Try
                Next
                rows.Clear()
                ' rows is empty here, so row 0 is recreated as the first row and its connector is
                ' ignored. Missing values fall back to AND, operator 0 and an empty value.
                For i As Integer = 0 To count - 1
                    Dim conn As String = ""
                    If i > 0 Then
                        Try
                            conn = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "Criterion" & i & "Connector", "AND"))
                        Catch
                            conn = "AND"
                        End Try
                    End If
                    Dim opIdx As Integer = 0
                    Try
                        opIdx = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "Criterion" & i & "Operator", 0))
                    Catch
                    End Try
                    Dim val As String = ""
                    Try
                        val = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "Criterion" & i & "Value", ""))
                    Catch
                    End Try
                    AddCriterionRow(conn, opIdx, val)
                Next
            End If
        End If
    End Sub

    ' Saves the options and one set of values per criterion row:
    '   <Name>CriteriaCount = rows.Count
    '   <Name>Criterion<i>Connector / Operator / Value   (i = 0..Count-1;
    '                                                   Connector for i > 0 only)
    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        ' A failed write is skipped, and the remaining values are still written.
        On Error Resume Next
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF").Close()
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "chkCaseSensitive", chkCaseSensitive.Checked)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "chkSelectEntireRow", chkSelectEntireRow.Checked)
        ' Criterion values past the new count, left from an earlier and longer save, stay in the
        ' registry. LoadRememberedSettings reads only indexes 0 to CriteriaCount - 1.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "CriteriaCount", rows.Count)
        For i As Integer = 0 To rows.Count - 1
            Dim r As CriterionRow = rows(i)
            ' Row 0 has no connector.
            If Not r.isFirst Then
                ' The connector is saved as "OR" or "AND" from its index, not from its localized
                ' text. Saved settings therefore survive a change of display language.
                Dim conn As String = If(r.cboConnector.SelectedIndex = 1, "OR", "AND")
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "Criterion" & i & "Connector", conn)
            End If
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "Criterion" & i & "Operator", r.cboOperator.SelectedIndex)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "Criterion" & i & "Value", r.txtValue.Text)
        Next

    End Sub

    Private Sub ResetToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ResetToolStripMenuItem.Click
        ' Delete this tool's saved values from the registry, then revert the
        ' live UI to its defaults.
        Try
            Dim syncKey As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
            If syncKey IsNot Nothing Then
                Dim existing As New List(Of String)
                For Each existingVal As String In syncKey.GetValueNames()
                    ' Only names with this pane's prefix match, so other panes' values under the
                    ' same key are kept.
                    If existingVal.StartsWith(Me.Name & "Criterion") OrElse existingVal = Me.Name & "CriteriaCount" OrElse existingVal = Me.Name & "chkCaseSensitive" OrElse existingVal = Me.Name & "chkSelectEntireRow" Then
                        existing.Add(existingVal)
                    End If
                Next
                For Each existingVal As String In existing
                    Try : syncKey.DeleteValue(existingVal, False) : Catch : End Try
                Next
                syncKey.Close()
            End If
        Catch
        End Try

        ' 1. Checkboxes revert to their Designer defaults (both unchecked).
        chkCaseSensitive.Checked = False
        chkSelectEntireRow.Checked = False

        ' 2. Dispose dynamic rows and reseed a single empty first row.
        Dim bak As List(Of CriterionRow) = New List(Of CriterionRow)(rows)
        For Each r As CriterionRow In bak
            Try
                criteriaHost.Controls.Remove(r.rowPanel)
                r.rowPanel.Dispose()
            Catch
            End Try
        Next
        rows.Clear()
        AddCriterionRow(Nothing, 0, "")
    End Sub


    Private Sub UCselectspecificcells_Resize(sender As System.Object, e As System.EventArgs) Handles MyBase.Resize
        ' Remember the pane width as you slide it
        On Error Resume Next
        If PaneChrome.SuppressSave(Me) Then Exit Sub
        ' This stores the width of the task pane, not the width of this control.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCselectspecificcells", CLng(mprocedures.CTP_selectspecificcells.Width))
    End Sub

    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            Me.ContextMenuStrip1.Show(btnslide, e.Location)
        End If

    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        mprocedures.Navigate1("https://symetra.com/excel-select-specific-cells/")
    End Sub

    ' Evaluates one criterion against a cell value for all 12 operator modes
    ' (0-1 and 6-11 compare text, 2-5 compare numbers).
    Private Function EvaluateCriterion(cellValue As Object, opIndex As Integer, criterionText As String, caseSensitive As Boolean) As Boolean
        Dim sVal As String = ""
        Try
            If cellValue Is Nothing OrElse IsDBNull(cellValue) Then
                sVal = ""
            Else
                ' Numbers and dates become text in the current culture, so a text operator
                ' compares against that form, for example "1.5" or "1,5".
                sVal = CStr(cellValue)
            End If
        Catch
            sVal = ""
        End Try
        ' Case folding applies only to the text operators. The numeric operators (2-5) use the raw
        ' cell value and the raw criterion text.
        Dim sCell As String = If(caseSensitive, sVal, sVal.ToLowerInvariant())
        Dim sCrit As String = If(caseSensitive, criterionText, criterionText.ToLowerInvariant())

        Select Case opIndex
            Case 0 ' exact match
                ' An empty cell is compared as "", so "not equals", "not starts with", "not ends
                ' with" and "not contains" all match empty cells.
                Return (sCell = sCrit)
            Case 1 ' not equals
                Return (sCell <> sCrit)
            Case 2 ' greater than (numeric)
                Return CompareNumeric(cellValue, criterionText, 0)
            Case 3 ' greater or equal (numeric)
                Return CompareNumeric(cellValue, criterionText, 1)
            Case 4 ' less than (numeric)
                Return CompareNumeric(cellValue, criterionText, 2)
            Case 5 ' less or equal (numeric)
                Return CompareNumeric(cellValue, criterionText, 3)
            Case 6 ' starts with
                ' StartsWith and EndsWith with a single string argument compare by the current
                ' culture, while Contains compares ordinally.
                Return sCell.StartsWith(sCrit)
            Case 7 ' not starts with
                Return Not sCell.StartsWith(sCrit)
            Case 8 ' ends with
                Return sCell.EndsWith(sCrit)
            Case 9 ' not ends with
                Return Not sCell.EndsWith(sCrit)
            Case 10 ' contains
                Return sCell.Contains(sCrit)
            Case 11 ' not contains
                Return Not sCell.Contains(sCrit)
            ' An operator index outside 0..11, such as -1 from an unselected combo, never matches.
            Case Else
                Return False
        End Select
    End Function

    ' Decimal comparison for the >, >=, <, <= operator modes (2-5).
    ' Non-numeric values never match.
    Private Function CompareNumeric(cellValue As Object, criterionText As String, mode As Integer) As Boolean
        Try
            ' IsNumeric also accepts numeric text, so a cell holding the text "12" compares as 12.
            ' An error cell, whose value arrives as an Integer code, never matches.
            ' An unparsable criterion, or a value beyond the Decimal range, throws into the Catch
            ' and yields False.
            If Not IsNumeric(cellValue) OrElse TypeOf cellValue Is Integer Then Return False
            Dim a As Decimal = CType(cellValue, Decimal)
            Dim b As Decimal = CDec(criterionText)
            Select Case mode
                Case 0 : Return (a > b)
                Case 1 : Return (a >= b)
                Case 2 : Return (a < b)
                Case 3 : Return (a <= b)
            End Select
        Catch
        End Try
        Return False
    End Function

#Region "Select specific cells range scan"
    ' Supporting private routines for the single-pass address chunker.

    ' 1..26 -> A..Z, 27+ -> AA..ZZ... (for the A1-notation builder).
    Private Function ColumnLetter(ByVal col As Long) As String
        Dim s As String = ""
        Do While col > 0
            ' This is base 26 with no zero digit. 28 gives "AB" (remainder 1 gives B, then 1 gives
            ' A), and 703 gives "AAA".
            Dim remainder As Long = (col - 1) Mod 26
            s = ChrW(65 + remainder) & s
            col = (col - 1) \ 26
        Loop
        Return s
    End Function

    ' Appends the run for worksheet column `col` spanning rows [startR,endR]
    ' to the A1-address buffer as "E20:E59" (a single row gives "E20").
    ' col = 0 (no run pending) appends nothing.
    Private Sub EmitRun(ByVal addrChunk As System.Text.StringBuilder, ByVal col As Long, ByVal startR As Long, ByVal endR As Long)
        If col = 0 Then Return
        If addrChunk.Length > 0 Then addrChunk.Append(","c)
        Dim lc As String = ColumnLetter(col)
        addrChunk.Append(lc)
        addrChunk.Append(startR.ToString())
        If endR > startR Then
            addrChunk.Append(":"c)
            addrChunk.Append(lc)
            addrChunk.Append(endR.ToString())
        End If
    End Sub

    ' Merges the buffered A1-addresses into the union accumulator and clears
    ' the buffer.
    Private Function FlushChunk(ByVal ws As Excel.Worksheet, ByVal xl As Object, ByVal currentUnion As Excel.Range, ByVal addrChunk As System.Text.StringBuilder) As Excel.Range
        Dim list As String = addrChunk.ToString()
        addrChunk.Clear()
        ' An empty buffer returns the union unchanged.
        If String.IsNullOrEmpty(list) Then Return currentUnion
        Return UnionAddresses(ws, xl, currentUnion, list)
    End Function

    ' Unions the address list into currentUnion. If Excel rejects the list,
    ' bisect it by "," until each part succeeds.
    Private Function UnionAddresses(ByVal ws As Excel.Worksheet, ByVal xl As Object, ByVal currentUnion As Excel.Range, ByVal addrList As String) As Excel.Range
        Try
            ' A failed Range or Union call lands in the Catch, which halves the comma-separated
            ' list. For example, 9 addresses are retried as 4 and 5, then as 2 and 2 and as 2 and
            ' 3, and so on.
            Dim sub_rng As Excel.Range = ws.Range(addrList)
            If currentUnion Is Nothing Then Return sub_rng
            Return CType(xl.Union(currentUnion, sub_rng), Excel.Range)
        Catch
            ' bisect and recurse until success.
            Dim parts() As String = addrList.Split(","c)
            If parts.Length <= 1 Then
                ' A single item still failed; just drop/return what we have.
                Return currentUnion
            End If
            Dim half As Integer = parts.Length \ 2
            Dim left As String = String.Join(",", parts, 0, half)
            Dim right As String = String.Join(",", parts, half, parts.Length - half)
            Dim leftRes As Excel.Range = UnionAddresses(ws, xl, currentUnion, left)
            ' The left half's result becomes the base for the right half, so the union builds up
            ' in list order. A single address that still fails is left out, and the rest are kept.
            Return UnionAddresses(ws, xl, leftRes, right)
        End Try
    End Function

#End Region

End Class
