' Merges the values of the selected Excel range from a task pane. In one mode it joins cell text
' with a separator into a single cell, one cell per row, or one cell per column, writing the
' result into a newly inserted column or row. In the other mode it merges runs of identical values
' in the first column into merged cells. The merge button can back up the sheet first, switches
' Excel into a quiet manual-calculation state, dispatches to the chosen routine and restores the
' prior state in a Finally block. Each routine reads the range once through Value, builds its
' strings in memory, polls ScanKeyboard so the shared get_out flag can cancel, and reports
' progress in 5 percent steps. Control settings are saved to and restored from a per-user registry
' key, with each value named by the pane's Name followed by the child control's Name.
Imports System.Drawing
Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Core
Imports Microsoft.Win32
Imports System.Linq


Public Class UCmerge
    Dim fnt As Font
    ''' <summary>
    ''' Set to the running instance in UCmerge_Load, giving shared code a handle to this pane.
    ''' </summary>
    Public Shared f As UCmerge

#Region "Merge Values"

    ''' <summary>
    ''' Resets get_out before dispatching so a cancel from an earlier run does not stop this one at
    ''' its first ScanKeyboard poll; the Finally block restores Excel's settings even when a merge
    ''' routine throws.
    ''' </summary>
    Private Sub btnmerge_Click(sender As Object, e As EventArgs) Handles btnmerge.Click
        ' The backup copy is made before HardenExcel, so it runs with Excel's events and alerts
        ' still in their normal state.
        If chkbackupsheet.Checked = True Then CopySheet()
        Dim xl As Excel.Application = Globals.ThisAddIn.Application
        Dim prevXl As ExcelState = HardenExcel(xl)
        get_out = False
        Try
            If rbmergevalues.Checked = True Then
                merge_values()
            ElseIf rbmergesamevalues.Checked = True Then
                merge_same_values()
            End If
        Finally
            SoftenExcel(xl, prevXl)
            ' Hiding the label has its own Try so a failure there cannot raise a new exception out
            ' of the Finally block.
            Try
                Label5.Visible = False
            Catch
            End Try
        End Try
    End Sub

#Region "Excel Interop Performance Helpers"

    ''' <summary>
    ''' Snapshot of the five application settings that HardenExcel changes and SoftenExcel writes
    ''' back.
    ''' </summary>
    Private Structure ExcelState
        Public EnableEvents As Boolean
        Public Calculation As Excel.XlCalculation
        Public ScreenUpdating As Boolean
        Public DisplayAlerts As Boolean
        Public Cursor As Excel.XlMousePointer
    End Structure

    ''' <summary>
    ''' Late-bound on Object; all five values are read before any is changed. If a read throws, the
    ''' Catch returns the snapshot with the unread fields at their defaults (False or zero), and
    ''' SoftenExcel later writes those back.
    ''' </summary>
    Private Function HardenExcel(xl As Object) As ExcelState
        Dim s As ExcelState
        Try
            s.EnableEvents = xl.EnableEvents
            s.Calculation = xl.Calculation
            s.ScreenUpdating = xl.ScreenUpdating
            s.DisplayAlerts = xl.DisplayAlerts
            s.Cursor = xl.Cursor
            xl.EnableEvents = False
            xl.Calculation = Excel.XlCalculation.xlCalculationManual
            xl.ScreenUpdating = False
            xl.DisplayAlerts = False
            xl.Cursor = Excel.XlMousePointer.xlWait
        Catch
        End Try
        Return s
    End Function

    ''' <summary>
    ''' Restores in the same order the values were captured; an exception stops the remaining
    ''' assignments and is swallowed.
    ''' </summary>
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

    ' Status label update that does NOT touch DoEvents
    Private Sub UpdateLabel(text As String)
        ' Refresh paints the label right away, because the merge loops keep the UI thread busy and
        ' would otherwise delay the repaint until they finish.
        Try
            Label5.Visible = True
            Label5.Text = text
            Label5.Refresh()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' lastShownPct is carried between calls by the caller, so the label changes only after a gain
    ''' of at least 5 points or at exactly 100. Example: total 200, current 37 gives 3700 \ 200 =
    ''' 18, shown only if the last shown value was 13 or lower.
    ''' </summary>
    Private Sub ShowProgress(current As Long, total As Long, ByRef lastShownPct As Integer)
        If total <= 0 Then Exit Sub
        ' Integer division truncates toward zero; with current no larger than total the result
        ' stays in 0..100.
        Dim pct As Integer = CInt(current * 100L \ total)
        If pct - lastShownPct >= 5 OrElse pct = 100 Then
            UpdateLabel(CStr(pct) & " % (Press 'ESC' to cancel)")
            lastShownPct = pct
        End If
    End Sub

    ' Resolves the selection, validates it and returns the intersected
    ' Range (or Nothing when the selection is empty/invalid).
    Private Function GetWorkingRange() As Excel.Range
        Dim app As Excel.Application = Globals.ThisAddIn.Application
        Dim ws As Excel.Worksheet = CType(app.ActiveSheet, Excel.Worksheet)
        ' The selection's address is resolved again on the active sheet so the rest of the code
        ' works with a Range object from that worksheet.
        Dim sel As Excel.Range = ws.Range(app.ActiveWindow.Selection.address)

        ' CountA counts non-empty cells, so a selection with only blank cells is rejected before
        ' any work starts.
        If app.WorksheetFunction.CountA(sel) = 0 Then
            MsgBox(LocalizationService.T("-Please select NON-Blank cells."), vbCritical, LocalizationService.T("Merge values"))
            Return Nothing
        End If

        ' Intersecting with UsedRange trims whole-row or whole-column selections to the used area,
        ' which keeps the array read through Value small. Intersect returns Nothing when the two
        ' ranges do not overlap, and callers check for that.
        Return app.Intersect(sel, ws.UsedRange)
    End Function

    ''' <summary>
    ''' Empty cells come back from the Value array as Nothing; numbers, dates and booleans are
    ''' converted to text by CStr.
    ''' </summary>
    Private Function CellStr(v As Object) As String
        If v Is Nothing Then Return String.Empty
        If IsDBNull(v) Then Return String.Empty
        Return CStr(v)
    End Function
#End Region

    ' Dispatcher - validates the selection and delegates to the helper
    ' that matches the chosen merge direction.
    Sub merge_values()
        Dim rng As Excel.Range = GetWorkingRange()
        If rng Is Nothing Then Exit Sub

        Dim ws As Excel.Worksheet = rng.Worksheet
        Dim sep As String = txtseparate.Text

        ' Index 2 joins everything into one cell (also the default set in UCmerge_Load), 0 joins
        ' each row and 1 joins each column; any other index does nothing.
        Select Case cmergetype.SelectedIndex
            Case 2 : Merge_CellsIntoOne(ws, rng, sep)
            Case 0 : Merge_RowsIntoColumn(ws, rng, sep)
            Case 1 : Merge_ColumnsIntoRow(ws, rng, sep)
        End Select
    End Sub

    ''' <summary>
    ''' Reads row by row and puts the separator between every pair of cells, across row ends too,
    ''' but not after the last. Example: a 2x2 block A,B / blank,D with sep "," gives "A,B,,D". The
    ''' text goes into a new column inserted right of the block, on the block's top row.
    ''' </summary>
    Private Sub Merge_CellsIntoOne(ws As Excel.Worksheet, rngSrc As Excel.Range, sep As String)
        Dim Rows As Long = rngSrc.Rows.Count
        Dim Cols As Long = rngSrc.Columns.Count
        Dim total As Long = Rows * Cols
        Dim target As Long = rngSrc.Column + Cols - 1  ' last source column
        Dim trow As Long = rngSrc.Row                   ' target row
        Dim val As String = ""                          ' combined string

        UpdateLabel("Reading data...")
        Dim sb As New System.Text.StringBuilder
        Dim lastPct As Integer = 0

        ' For a single cell, Value returns a scalar rather than a 2-D array, so it cannot be
        ' indexed.
        If total = 1 Then
            val = CellStr(rngSrc.Value)
        Else
            Dim arr As Object = rngSrc.Value
            Dim n As Long = 0
            For r As Long = 1 To Rows
                ScanKeyboard("")
                ' When cancelled, the cells read so far are still joined, and that partial text is
                ' written below.
                If get_out Then Exit For
                For c As Long = 1 To Cols
                    n += 1
                    If Cols = 1 Then
                        sb.Append(CellStr(arr(r, 1)))
                    Else
                        sb.Append(CellStr(arr(r, c)))
                    End If
                    ' n counts cells across all rows, so only the very last cell gets no separator
                    ' after it.
                    If n < total Then sb.Append(sep)
                Next
                ShowProgress(r, Rows, lastPct)
            Next
            val = sb.ToString()
        End If

        UpdateLabel("Finalizing...")
        ' Clear removes values and formats before the write; the joined text is already held in
        ' val, so nothing is lost.
        If chkclearcontents.Checked = True Then
            rngSrc.Clear()
        End If

        ' With two or more cells and a non-empty separator, val is never empty even when every
        ' cell is blank (three blanks with "," give ",,"), so the message appears only when the
        ' joined text is truly empty.
        If val <> "" Then
            ' Inserting at target + 1 shifts only the columns right of the source block, so the
            ' source cells stay in place.
            ws.Columns(target + 1).Insert
            ws.Cells(trow, target + 1).Value = val
        Else
            MsgBox(LocalizationService.T("Nothing to merge"), vbCritical, LocalizationService.T("Merge values"))
        End If
    End Sub

    ''' <summary>
    ''' Joins each row's cells with the separator into one string and stores it in a Rows x 1 array,
    ''' so a single Value assignment fills the whole new column. Example: a row of A, 1, blank with
    ''' sep "-" becomes "A-1-".
    ''' </summary>
    Private Sub Merge_RowsIntoColumn(ws As Excel.Worksheet, rngSrc As Excel.Range, sep As String)
        Dim Rows As Long = rngSrc.Rows.Count
        Dim Cols As Long = rngSrc.Columns.Count
        Dim tcol As Long = rngSrc.Column + Cols - 1   ' last source column
        Dim trow As Long = rngSrc.Row                 ' first target row
        ' Zero-based 2-D array shaped as one column; Excel accepts it for a multi-cell Value
        ' write.
        Dim mergedRows(0 To Rows - 1, 0 To 0) As Object

        UpdateLabel("Reading data...")
        Dim wrote As Boolean = False
        Dim lastPct As Integer = 0

        If Rows = 1 AndAlso Cols = 1 Then
            mergedRows(0, 0) = CellStr(rngSrc.Value)
            If mergedRows(0, 0).ToString <> "" Then wrote = True
        Else
            Dim arr As Object = rngSrc.Value
            Dim sb As New System.Text.StringBuilder
            For r As Long = 1 To Rows
                ScanKeyboard("")
                ' Rows not reached before a cancel leave their slots Nothing, and these are
                ' written as blank cells.
                If get_out Then Exit For
                sb.Length = 0
                If Cols = 1 Then
                    sb.Append(CellStr(arr(r, 1)))
                Else
                    For c As Long = 1 To Cols
                        sb.Append(CellStr(arr(r, c)))
                        If c < Cols Then sb.Append(sep)
                    Next
                End If
                Dim s As String = sb.ToString()
                mergedRows(r - 1, 0) = s
                ' wrote records whether any row produced non-empty text; if none did, no column is
                ' inserted.
                If s <> "" Then wrote = True
                ShowProgress(r, Rows, lastPct)
            Next
        End If

        UpdateLabel("Finalizing...")
        If chkclearcontents.Checked = True Then
            rngSrc.Clear()
        End If

        If wrote Then
            ws.Columns(tcol + 1).Insert
            ' The destination is exactly Rows tall and starts on the source's first row, matching
            ' the array's shape.
            ws.Range(ws.Cells(trow, tcol + 1), ws.Cells(trow + Rows - 1, tcol + 1)).Value = mergedRows
        Else
            MsgBox(LocalizationService.T("Nothing to merge"), vbCritical, LocalizationService.T("Merge values"))
        End If
    End Sub

    ''' <summary>
    ''' Counterpart of Merge_RowsIntoColumn for columns. Each column is joined from top to bottom
    ''' into a 1 x Cols array, which is written into a new row inserted under the last source row.
    ''' Example: a column x, y with sep ";" becomes "x;y".
    ''' </summary>
    Private Sub Merge_ColumnsIntoRow(ws As Excel.Worksheet, rngSrc As Excel.Range, sep As String)
        Dim Rows As Long = rngSrc.Rows.Count
        Dim Cols As Long = rngSrc.Columns.Count
        Dim trow As Long = rngSrc.Row + Rows - 1  ' last source row
        Dim tcol As Long = rngSrc.Column          ' first target column
        Dim mergedColumns(0 To 0, 0 To Cols - 1) As Object

        UpdateLabel("Reading data...")
        Dim wrote As Boolean = False
        Dim lastPct As Integer = 0

        If Rows = 1 AndAlso Cols = 1 Then
            mergedColumns(0, 0) = CellStr(rngSrc.Value)
            If mergedColumns(0, 0).ToString <> "" Then wrote = True
        Else
            Dim arr As Object = rngSrc.Value
            Dim sb As New System.Text.StringBuilder
            For c As Long = 1 To Cols
                ScanKeyboard("")
                ' On cancel, the remaining columns stay Nothing and are written as blank cells.
                If get_out Then Exit For
                sb.Length = 0
                If Rows = 1 Then
                    sb.Append(CellStr(arr(1, c)))
                Else
                    For r As Long = 1 To Rows
                        sb.Append(CellStr(arr(r, c)))
                        If r < Rows Then sb.Append(sep)
                    Next
                End If
                Dim s As String = sb.ToString()
                mergedColumns(0, c - 1) = s
                If s <> "" Then wrote = True
                ShowProgress(c, Cols, lastPct)
            Next
        End If

        UpdateLabel("Finalizing...")
        If chkclearcontents.Checked = True Then
            rngSrc.Clear()
        End If

        If wrote Then
            ' Inserting at trow + 1 shifts only the rows below the source block, so the source
            ' cells stay in place.
            ws.Rows(trow + 1).Insert
            ws.Range(ws.Cells(trow + 1, tcol), ws.Cells(trow + 1, tcol + Cols - 1)).Value = mergedColumns
        Else
            MsgBox(LocalizationService.T("Nothing to merge"), vbCritical, LocalizationService.T("Merge values"))
        End If
    End Sub

    ''' <summary>
    ''' Looks only at the first column of the working range and merges each run of consecutive cells
    ''' whose text is equal. Example: A, A, B, B, B, C merges rows 1-2 and 3-5, and leaves C alone.
    ''' Blank cells never start a run.
    ''' </summary>
    Sub merge_same_values()
        Dim rng As Excel.Range = GetWorkingRange()
        If rng Is Nothing Then Exit Sub

        Dim ws As Excel.Worksheet = rng.Worksheet
        Dim Rows As Long = rng.Rows.Count
        ' A single row has nothing to pair with, and its Value would be a scalar rather than an
        ' array.
        If Rows < 2 Then Exit Sub

        Dim col As Excel.Range = ws.Range(rng.Cells(1, 1), rng.Cells(Rows, 1))
        UpdateLabel("Reading data...")
        Dim arr As Object = col.Value
        Dim lastPct As Integer = 0

        Dim i As Long = 1
        ' The last row cannot start a run, but the inner loop below can still reach it as part of
        ' a run that began earlier.
        While i < Rows
            ScanKeyboard("")
            If get_out Then Exit While

            Dim cur As String = CellStr(arr(i, 1))
            If cur = "" Then
                i += 1
                ShowProgress(i, Rows, lastPct)
                Continue While
            End If

            Dim k As Long = i
            ' Values are compared as text through CellStr, so the number 1 and the text "1" count
            ' as equal.
            While k + 1 <= Rows AndAlso CellStr(arr(k + 1, 1)) = cur
                k += 1
            End While

            If k > i Then
                ' Excel normally asks before merging cells that hold several values; DisplayAlerts
                ' is off here, and any exception from Merge is swallowed, so that run is skipped.
                Try
                    ws.Range(col.Cells(i, 1), col.Cells(k, 1)).Merge()
                Catch
                End Try
            End If
            ' Jumps past the whole run, so every cell is examined only once.
            i = k + 1
            ShowProgress(i, Rows, lastPct)
        End While

        UpdateLabel("Finalizing...")
    End Sub

#End Region

#Region "UI Events"

    Private Sub rbmergevalues_CheckedChanged(sender As Object, e As EventArgs) Handles rbmergevalues.CheckedChanged
        ' The options group is shown only in merge-values mode, where the separator and direction
        ' apply.
        If rbmergevalues.Checked = True Then
            goptions.Visible = True
        Else
            goptions.Visible = False
        End If
    End Sub

    Private Sub UCmerge_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' f is assigned before settings are loaded.
        f = Me
        LocalizationService.Instance.ApplyTo(Me)
        ' Default mode, applied before LoadRememberedSettings so saved settings can replace it.
        cmergetype.SelectedIndex = 2
        LoadRememberedSettings()
    End Sub

    ''' <summary>
    ''' On Error Resume Next skips any read or assignment that fails. The key is opened only to see
    ''' whether it exists. The value stored under the rbmergevalues name is compared with an empty
    ''' string to choose between the built-in defaults and the stored values.
    ''' </summary>
    Private Sub LoadRememberedSettings()
        On Error Resume Next
        Dim settingsKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        If settingsKey IsNot Nothing Then
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "rbmergevalues", True) = "" Then
                Me.rbmergevalues.Checked = True
                txtseparate.Text = ""
                Me.chkclearcontents.Checked = True
                Me.chkbackupsheet.Checked = False
                cmergetype.SelectedIndex = 2
            Else
                ' Controls inside a group box are read by type; top-level controls are read per
                ' type whenever a control of that type is met, and each value is looked up by
                ' Me.Name plus the control's Name.
                For Each ctl As Control In Me.Controls
                    If TypeOf ctl Is GroupBox Then
                        For Each combo As ComboBox In ctl.Controls.OfType(Of ComboBox)()
                            ' A missing combo entry falls back to index 0.
                            combo.SelectedIndex = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & combo.Name, 0)
                        Next
                        For Each chk As CheckBox In ctl.Controls.OfType(Of CheckBox)()
                            chk.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, True)
                        Next
                        For Each optionsbtn As RadioButton In ctl.Controls.OfType(Of RadioButton)()
                            optionsbtn.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & optionsbtn.Name, True)
                        Next
                        For Each textbox As TextBox In ctl.Controls.OfType(Of TextBox)()
                            textbox.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & textbox.Name, "")
                        Next
                        For Each heading As NumericUpDown In ctl.Controls.OfType(Of NumericUpDown)()
                            ' The fallback is the control's current value, so a missing entry
                            ' leaves it unchanged.
                            heading.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & heading.Name, heading.Value)
                        Next
                    End If
                    If TypeOf ctl Is ComboBox Then
                        For Each combo As ComboBox In Me.Controls.OfType(Of ComboBox)()
                            combo.SelectedIndex = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & combo.Name, 0)
                        Next
                    End If
                    If TypeOf ctl Is CheckBox Then
                        For Each chk As CheckBox In Me.Controls.OfType(Of CheckBox)()
                            chk.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, True)
                        Next
                    End If
                    If TypeOf ctl Is RadioButton Then
                        For Each optionsbtn As RadioButton In Me.Controls.OfType(Of RadioButton)()
                            optionsbtn.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & optionsbtn.Name, True)
                        Next
                    End If
                    If TypeOf ctl Is TextBox Then
                        For Each textbox As TextBox In Me.Controls.OfType(Of TextBox)()
                            textbox.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & textbox.Name, "")
                        Next
                    End If
                    If TypeOf ctl Is NumericUpDown Then
                        For Each heading As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)()
                            heading.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & heading.Name, heading.Value)
                        Next
                    End If
                Next
            End If
            settingsKey.Close()
        End If
    End Sub

    ''' <summary>
    ''' Enter in this control runs the merge just as the button does; the two handlers below behave
    ''' the same way.
    ''' </summary>
    Private Sub rbmergevalues_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then btnmerge_Click(Nothing, EventArgs.Empty)
    End Sub

    Private Sub rbmergesamevalues_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then btnmerge_Click(Nothing, EventArgs.Empty)
    End Sub

    Private Sub txtseparate_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then btnmerge_Click(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Saves the pane width under a separate key each time the pane is resized, unless
    ''' PaneChrome.SuppressSave returns True.
    ''' </summary>
    Private Sub UCmerge_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        On Error Resume Next
        If PaneChrome.SuppressSave(Me) Then Exit Sub
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCmerge", CLng(CTP_merge.Width))
    End Sub

#End Region

    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown
        ' Only a left click opens the settings menu, placed at the click point relative to the
        ' button.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.ContextMenuStrip1.Show(btnslide, e.Location)
        End If
    End Sub

    ''' <summary>
    ''' Value names must match the ones LoadRememberedSettings reads, or saved settings are not restored.
    ''' </summary>
    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        ' SetValue stores Int32 values such as SelectedIndex as DWORD and other types as strings,
        ' so Checked is saved as "True" or "False" and the NumericUpDown Decimal as text;
        ' LoadRememberedSettings converts them back when it assigns them.
        On Error Resume Next
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF").Close()
        Dim settingsKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        If settingsKey IsNot Nothing Then settingsKey.Close()
        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is GroupBox Then
                For Each combo As ComboBox In ctl.Controls.OfType(Of ComboBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & combo.Name, combo.SelectedIndex)
                Next
                For Each chk As CheckBox In ctl.Controls.OfType(Of CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, chk.Checked)
                Next
                For Each optionsbtn As RadioButton In ctl.Controls.OfType(Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & optionsbtn.Name, optionsbtn.Checked)
                Next
                For Each textbox As TextBox In ctl.Controls.OfType(Of TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & textbox.Name, textbox.Text)
                Next
                For Each heading As NumericUpDown In ctl.Controls.OfType(Of NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & heading.Name, heading.Value)
                Next
            End If
            ' Top-level combo boxes are saved whenever a top-level check box is met in the loop.
            If TypeOf ctl Is CheckBox Then
                For Each combo As ComboBox In Me.Controls.OfType(Of ComboBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & combo.Name, combo.SelectedIndex)
                Next
            End If
            If TypeOf ctl Is CheckBox Then
                For Each chk As CheckBox In Me.Controls.OfType(Of CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, chk.Checked)
                Next
            End If
            If TypeOf ctl Is RadioButton Then
                For Each optionsbtn As RadioButton In Me.Controls.OfType(Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & optionsbtn.Name, optionsbtn.Checked)
                Next
            End If
            If TypeOf ctl Is TextBox Then
                For Each textbox As TextBox In Me.Controls.OfType(Of TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & textbox.Name, textbox.Text)
                Next
            End If
            If TypeOf ctl Is NumericUpDown Then
                For Each heading As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & heading.Name, heading.Value)
                Next
            End If
        Next
    End Sub

    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        ' Applies the same defaults as the first-run branch of LoadRememberedSettings, then
        ' deletes the stored values. DeleteValue throws when a value is missing, and On Error
        ' Resume Next skips it.
        On Error Resume Next
        Me.rbmergevalues.Checked = True
        txtseparate.Text = ""
        Me.chkclearcontents.Checked = True
        Me.chkbackupsheet.Checked = False
        cmergetype.SelectedIndex = 2

        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is GroupBox Then
                For Each ctlGRP As Control In ctl.Controls.OfType(Of Control)()
                    Dim settingsKey As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                    settingsKey.DeleteValue(Me.Name & ctlGRP.Name)
                    settingsKey.Close()
                Next
            End If
            ' This inner loop runs once for each top-level control, so later passes find the
            ' values already deleted, and those errors are skipped too.
            For Each ct As Control In Me.Controls.OfType(Of Control)()
                Dim settingsKey As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                settingsKey.DeleteValue(Me.Name & ct.Name)
                settingsKey.Close()
            Next
        Next


    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        ' Opens the help page for this feature through Navigate1.
        Navigate1("https://symetra.com/excel-merge/")
    End Sub
End Class
