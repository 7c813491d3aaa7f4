' Provides a task pane that fills the empty cells of the selected worksheet range in one of three
' modes: copy the nearest value or formula met in a chosen direction, interpolate a linear series
' between numeric or date anchors, or write one fixed text. btninsert_Click checks the selection
' and saves Excel's events, calculation, screen-updating, alert and cursor settings through
' HardenExcel. It then optionally backs up the sheet, calls BasedonValues, LinearValues or
' FixedValue, and restores the saved settings through SoftenExcel in a Finally block. Each mode
' reads the range into an in-memory array once and works on it by 1-based relative row and column.
' Each mode writes to the sheet only after its scan, so when get_out is set during the scan the
' selected cells stay as they were. Control settings are saved to and restored from the current
' user's registry, under value names made of the pane name followed by the control name.
Imports Microsoft.Office.Interop
Imports Microsoft.Win32

Public Class UCfillblankcells
    Dim fnt As Font
    ''' <summary>
    ''' Set to the current instance in the Load handler, so other code can reach this pane through
    ''' the class.
    ''' </summary>
    Public Shared f As UCfillblankcells

    ''' <summary>
    ''' The three mode radio buttons each show one option group box and hide the other two, so only
    ''' the options of the chosen mode are visible.
    ''' </summary>
    Private Sub rBasedonValues_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rBasedonValues.CheckedChanged
        If rBasedonValues.Checked = True Then
            GroupBox1.Visible = True
            GroupBox2.Visible = False
            GroupBox3.Visible = False
        End If
    End Sub

    Private Sub rLinearValues_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rLinearValues.CheckedChanged
        If rLinearValues.Checked = True Then
            GroupBox1.Visible = False
            GroupBox2.Visible = True
            GroupBox3.Visible = False
        End If
    End Sub

    Private Sub rFixedValue_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rFixedValue.CheckedChanged
        If rFixedValue.Checked = True Then
            GroupBox1.Visible = False
            GroupBox2.Visible = False
            GroupBox3.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Order matters: the shared reference is set first, then the texts are localized, then the
    ''' saved control states are applied over the designer defaults.
    ''' </summary>
    Private Sub UCfillblankcells_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UCfillblankcells.f = Me
        LocalizationService.Instance.ApplyTo(Me)
        LoadRememberedSettings()
    End Sub
    ''' <summary>
    ''' Opening the settings subkey only tests that it exists. Without it nothing is loaded and the
    ''' designer defaults remain. If the stored rBasedonValues entry reads as empty, the default
    ''' mode and direction are set. Otherwise each control gets its stored value, with True as the
    ''' fallback for check boxes and radio buttons, "" for text boxes and the current value for
    ''' numeric boxes. On Error Resume Next skips any value that fails to convert or assign.
    ''' </summary>
    Private Sub LoadRememberedSettings()
        On Error Resume Next
        Dim key As RegistryKey
        key = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        If Not key Is Nothing Then
            key.Close()
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "rBasedonValues", True) = "" Then
                Me.rBasedonValues.Checked = True
                Me.rDown.Checked = True
            Else
                ' Controls directly in a group box are read by type. The pane's own top-level
                ' check boxes, radio buttons, text boxes and numeric boxes are reloaded when a
                ' control of that type is met in the loop.
                For Each c As Control In Me.Controls
                    If TypeOf c Is GroupBox Then
                        For Each c1 As CheckBox In c.Controls.OfType(Of CheckBox)
                            c1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c1.Name, True)
                        Next
                        For Each c2 As RadioButton In c.Controls.OfType(Of RadioButton)
                            c2.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c2.Name, True)
                        Next
                        For Each c3 As TextBox In c.Controls.OfType(Of TextBox)
                            c3.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c3.Name, "")
                        Next
                        For Each c4 As NumericUpDown In c.Controls.OfType(Of NumericUpDown)
                            c4.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c4.Name, c4.Value)
                        Next
                    End If

                    If TypeOf c Is CheckBox Then
                        For Each c1 As CheckBox In Me.Controls.OfType(Of CheckBox)
                            c1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c1.Name, True)
                        Next
                    End If

                    If TypeOf c Is RadioButton Then
                        For Each c1 As RadioButton In Me.Controls.OfType(Of RadioButton)
                            c1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c1.Name, True)
                        Next
                    End If

                    If TypeOf c Is TextBox Then
                        For Each c1 As TextBox In Me.Controls.OfType(Of TextBox)
                            c1.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c1.Name, "")
                        Next
                    End If

                    If TypeOf c Is NumericUpDown Then
                        For Each c1 As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)
                            c1.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c1.Name, c1.Value)
                        Next
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the pane width read from mprocedures.CTP_fillblankcells under a separate registry key
    ''' on each resize, unless PaneChrome.SuppressSave reports that saving is off for this pane.
    ''' Errors, for example a missing pane object, are skipped.
    ''' </summary>
    Private Sub UCfillblankcells_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        On Error Resume Next
        If Not PaneChrome.SuppressSave(Me) Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCfillblankcells", CLng(mprocedures.CTP_fillblankcells.Width))
        End If
    End Sub

    ''' <summary>
    ''' A left click on btnslide opens the settings menu at the click point inside the button.
    ''' </summary>
    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown
        If e.Button = MouseButtons.Left Then
            ContextMenuStrip1.Show(btnslide, e.Location)
        End If
    End Sub

    ''' <summary>
    ''' Saves controls on the pane itself and one level inside group boxes, using the same value
    ''' names that LoadRememberedSettings reads.
    ''' </summary>
    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next
        ' CreateSubKey makes sure the settings key exists before the SetValue calls below write
        ' into it.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF").Close()
        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        If Not key Is Nothing Then key.Close()

        For Each c As Control In Me.Controls
            If TypeOf c Is GroupBox Then
                For Each c1 As CheckBox In c.Controls.OfType(Of CheckBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c1.Name, c1.Checked)
                Next
                For Each c2 As RadioButton In c.Controls.OfType(Of RadioButton)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c2.Name, c2.Checked)
                Next
                For Each c3 As TextBox In c.Controls.OfType(Of TextBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c3.Name, c3.Text)
                Next
                For Each c4 As NumericUpDown In c.Controls.OfType(Of NumericUpDown)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c4.Name, c4.Value)
                Next
            End If

            If TypeOf c Is CheckBox Then
                For Each c1 As CheckBox In Me.Controls.OfType(Of CheckBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c1.Name, c1.Checked)
                Next
            End If

            If TypeOf c Is RadioButton Then
                For Each c1 As RadioButton In Me.Controls.OfType(Of RadioButton)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c1.Name, c1.Checked)
                Next
            End If

            If TypeOf c Is TextBox Then
                For Each c1 As TextBox In Me.Controls.OfType(Of TextBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c1.Name, c1.Text)
                Next
            End If

            If TypeOf c Is NumericUpDown Then
                For Each c1 As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c1.Name, c1.Value)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Puts the mode and direction back to their defaults, then deletes the stored value of every
    ''' group-box child and every top-level control. With On Error Resume Next, a value that was
    ''' never saved simply fails to delete and the loop moves on, so a later LoadRememberedSettings
    ''' falls back to defaults.
    ''' </summary>
    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next
        Me.rBasedonValues.Checked = True
        Me.rDown.Checked = True
        For Each c As Control In Me.Controls

            If TypeOf c Is GroupBox Then
                For Each c1 As Control In c.Controls.OfType(Of Control)
                    Dim key As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                    key.DeleteValue(Me.Name & c1.Name)
                    key.Close()
                Next
            End If

            For Each c1 As Control In Me.Controls.OfType(Of Control)
                Dim key As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                key.DeleteValue(Me.Name & c1.Name)
                key.Close()
            Next

        Next
    End Sub

    ''' <summary>
    ''' Entry point for a fill. It checks the selection, then runs the chosen mode with Excel
    ''' settings saved and restored around it.
    ''' </summary>
    Private Sub btninsert_Click(sender As Object, e As EventArgs) Handles btninsert.Click

        Dim xl As Excel.Application = Globals.ThisAddIn.Application
        Dim ws As Excel.Worksheet = Nothing
        Dim R As Excel.Range = Nothing

        Try
            ws = CType(xl.ActiveSheet, Excel.Worksheet)
            ' The address of the window's selection is re-resolved on the active sheet. Any
            ' failure, such as a selection that is not cells, leaves R as Nothing and ends the
            ' click quietly.
            R = ws.Range(xl.ActiveWindow.Selection.address)
        Catch
        End Try

        If R Is Nothing Then Exit Sub

        Dim Rn As Excel.Range = Nothing
        Try
            ' Only the part of the selection inside UsedRange is processed, so selecting whole
            ' columns does not scan cells below the data. A selection wholly outside the used area
            ' gives Nothing and is reported as all blank.
            Rn = xl.Intersect(R, ws.UsedRange)
        Catch
        End Try

        If (Rn Is Nothing) Then
            MsgBox(LocalizationService.T("-All cells cannot be blank."), MsgBoxStyle.Critical, LocalizationService.T("Fill Blank Cells"))
            Exit Sub
        End If
        ' CLng makes the product a Long before multiplying, so large selections do not overflow.
        ' For example, 1,000 rows by 3,000 columns gives 3,000,000, which exceeds MAX_CELLS and is
        ' refused.
        If Rn.Rows.Count * CLng(Rn.Columns.Count) > MAX_CELLS Then
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
            MsgBox(LocalizationService.T("Please select less than 500,000 cells."), MsgBoxStyle.Critical, LocalizationService.T("Fill Blank Cells"))
            Exit Sub
        End If

        Dim NotEmptyCells As Boolean = False
        Try
            ' COUNTA counts non-empty cells; if it is 0 or fails, there is nothing to copy from or
            ' anchor on, and the fill is refused.
            NotEmptyCells = (xl.WorksheetFunction.CountA(Rn) > 0)
        Catch
        End Try

        If NotEmptyCells = False Then
            MsgBox(LocalizationService.T("-All cells cannot be blank."), MsgBoxStyle.Critical, LocalizationService.T("Fill Blank Cells"))
            Exit Sub
        End If

        If rFixedValue.Checked = True Then
            If txtFixedValue.Text = "" Then
                MsgBox(LocalizationService.T("-Filled value is missing."), MsgBoxStyle.Critical, LocalizationService.T("Fill Blank Cells"))
                Exit Sub
            End If
        End If

        ' The settings are saved before anything changes. The Finally block restores them and
        ' hides the progress label even when a mode throws. get_out is cleared so a cancel from an
        ' earlier run does not stop this one.
        Dim ex As ExcelState = HardenExcel(xl)
        get_out = False
        Try
            ' The backup copy is made before any mode writes to the sheet.
            If chkbackupsheet.Checked = True Then CopySheet()
            If rBasedonValues.Checked = True Then
                BasedonValues(xl, ws, Rn)
            ElseIf rLinearValues.Checked = True Then
                LinearValues(xl, ws, Rn)
            ElseIf rFixedValue.Checked = True Then
                FixedValue(xl, ws, Rn)
            End If
        Catch ex_ As Exception
            MsgBox(LocalizationService.T("Error:") & ex_.Message, MsgBoxStyle.Critical, LocalizationService.T("Fill Blank Cells"))
        Finally
            HideLabel()
            SoftenExcel(xl, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills each blank with the closest preceding non-empty cell in the scan direction. A formula
    ''' is copied as a formula, a constant as a value. The whole Formula array is written back in
    ''' one assignment, then number formats are copied run by run.
    ''' </summary>
    Private Sub BasedonValues(xl As Object, ws As Excel.Worksheet, R As Excel.Range)

        UpdateLabel(LocalizationService.T("Scanning cells..."))

        Dim numRows As Long = CLng(R.Rows.Count)
        Dim numCols As Long = CLng(R.Columns.Count)
        Dim total As Long = numRows * numCols

        ' With a single cell Excel returns a scalar rather than an array, and a single cell has
        ' nothing to copy from.
        If total <= 1 Then Exit Sub

        Dim startRow As Long = CLng(R.Row)
        Dim startCol As Long = CLng(R.Column)

        Dim vals As Object = Nothing
        Dim fmls As Object = Nothing
        ' Both Value and Formula are read. Value is used to tell empty cells from filled ones.
        ' Formula is the array that is changed and written back, so existing formulas in untouched
        ' cells survive the write.
        Try : vals = R.Value : Catch : End Try
        Try : fmls = R.Formula : Catch : End Try

        If vals Is Nothing OrElse fmls Is Nothing Then Exit Sub

        Dim formatRuns As New List(Of Tuple(Of Long, Long, String))
        Dim processed As Long = 0
        Dim lastPct As Integer = 0

        ' rUp scans each column bottom to top, rRight and rLeft scan rows, and any other state,
        ' including rDown, scans columns top to bottom.
        If rUp.Checked Then
            VerticalFill(vals, fmls, numRows, numCols, startRow, startCol, total, False, formatRuns, processed, lastPct)
        ElseIf rRight.Checked Then
            HorizontalFill(vals, fmls, numRows, numCols, startRow, startCol, total, True, formatRuns, processed, lastPct)
        ElseIf rLeft.Checked Then
            HorizontalFill(vals, fmls, numRows, numCols, startRow, startCol, total, False, formatRuns, processed, lastPct)
        Else
            VerticalFill(vals, fmls, numRows, numCols, startRow, startCol, total, True, formatRuns, processed, lastPct)
        End If

        If get_out Then Exit Sub

        UpdateLabel(LocalizationService.T("Finalizing..."))

        ' Formula text is assigned as-is, so a copied A1-style formula keeps the same references
        ' as its source rather than shifting. Each cell's Formula holds its constant as text, so
        ' unchanged constants round-trip.
        Try : R.Formula = fmls : Catch ex_ As Exception : MsgBox(LocalizationService.T("Error:") & ex_.Message, MsgBoxStyle.Critical, LocalizationService.T("Fill Blank Cells")) : Exit Sub : End Try

        ' Each run holds the source cell's absolute row and column and the address of the cells
        ' filled from it. The source cell's NumberFormat is applied to that address, so dates and
        ' currencies keep their look.
        For Each run As Tuple(Of Long, Long, String) In formatRuns
            Try
                Dim fmt As String = CStr(ws.Cells(run.Item1, run.Item2).NumberFormat)
                ws.Range(run.Item3).NumberFormat = fmt
            Catch
            End Try
        Next
    End Sub


    ''' <summary>
    ''' Walks every column of the arrays in the chosen vertical direction. Blanks before the first
    ''' non-empty cell in that direction stay blank. Row and column indexes are relative and
    ''' 1-based, matching Excel's value arrays; the Abs variables add the range origin.
    ''' </summary>
    Private Sub VerticalFill(vals As Object, fmls As Object, numRows As Long, numCols As Long,
                             startRow As Long, startCol As Long, total As Long, topDown As Boolean,
                             fmtRuns As List(Of Tuple(Of Long, Long, String)),
                             ByRef processed As Long, ByRef lastPct As Integer)

        Dim wiS As Long, wiE As Long, wiStep As Long
        ' Top-down walks rows 1 to numRows, otherwise numRows down to 1, so "preceding" means
        ' above or below respectively.
        If topDown Then wiS = 1 : wiE = numRows : wiStep = 1 Else wiS = numRows : wiE = 1 : wiStep = -1

        For c = 1 To numCols
            ' ScanKeyboard is called once per column, and get_out is checked right after it, so a
            ' cancel takes effect between columns and leaves already changed array cells
            ' unwritten.
            ScanKeyboard("")
            If get_out Then Exit For
            Dim colAbs As Long = startCol + c - 1
            Dim colLtr As String = ColumnLetter(colAbs)
            Dim hasFmla As Boolean = False
            Dim fmlaPay As Object = Nothing
            Dim runStartAbs As Long = 0
            Dim runActive As Boolean = False
            Dim fmtStartAbs As Long = 0
            Dim fmtEndAbs As Long = 0

            For r = wiS To wiE Step wiStep
                Dim rowAbs As Long = startRow + r - 1
                ' A non-empty cell closes any open run of filled blanks and becomes the new
                ' source. For example, with rows 5 to 9 of column B holding 10, blank, blank, 20,
                ' blank, scanning down fills rows 6 and 7 with 10 and records (5, 2, "B6:B7"). It
                ' then fills row 9 with 20 and records (8, 2, "B9:B9") at the end.
                If CellObj(vals, r, c, total) IsNot Nothing Then
                    If runActive Then
                        fmtRuns.Add(Tuple.Create(runStartAbs, colAbs, colLtr & fmtStartAbs.ToString & ":" & colLtr & fmtEndAbs.ToString))
                        runActive = False
                    End If
                    fmlaPay = PayloadOf(vals, fmls, r, c, total)
                    runStartAbs = rowAbs
                    hasFmla = True
                ElseIf hasFmla Then
                    SetFml(fmls, r, c, total, fmlaPay)
                    If Not runActive Then
                        runActive = True : fmtStartAbs = rowAbs : fmtEndAbs = rowAbs
                    ElseIf rowAbs < fmtStartAbs Then
                        fmtStartAbs = rowAbs
                    ElseIf rowAbs > fmtEndAbs Then
                        fmtEndAbs = rowAbs
                    End If
                End If
                ' Counts every visited cell, blank or not, so progress reaches total after the
                ' last column.
                processed += 1
            Next

            If runActive Then
                fmtRuns.Add(Tuple.Create(runStartAbs, colAbs, colLtr & fmtStartAbs.ToString & ":" & colLtr & fmtEndAbs.ToString))
            End If

            ' Progress is reported once per column and throttled inside ShowProgress.
            ShowProgress(processed, total, lastPct)
        Next
    End Sub

    ''' <summary>
    ''' Horizontal twin of VerticalFill. Each row is walked left to right or right to left, and the
    ''' runs hold row-wise addresses such as "C4:F4" with the source cell's absolute row and column.
    ''' </summary>
    Private Sub HorizontalFill(vals As Object, fmls As Object, numRows As Long, numCols As Long,
                               startRow As Long, startCol As Long, total As Long, leftRight As Boolean,
                               fmtRuns As List(Of Tuple(Of Long, Long, String)),
                               ByRef processed As Long, ByRef lastPct As Integer)

        Dim wiS As Long, wiE As Long, wiStep As Long
        If leftRight Then wiS = 1 : wiE = numCols : wiStep = 1 Else wiS = numCols : wiE = 1 : wiStep = -1

        For r = 1 To numRows
            ScanKeyboard("")
            If get_out Then Exit For
            Dim rowAbs As Long = startRow + r - 1
            Dim hasFmla As Boolean = False
            Dim fmlaPay As Object = Nothing
            Dim runStartAbs As Long = 0
            Dim runActive As Boolean = False
            Dim fmtStartAbs As Long = 0
            Dim fmtEndAbs As Long = 0

            For c = wiS To wiE Step wiStep
                Dim colAbs As Long = startCol + c - 1
                If CellObj(vals, r, c, total) IsNot Nothing Then
                    If runActive Then
                        ' Run bounds here are absolute column numbers, turned into letters only
                        ' when the address is built.
                        fmtRuns.Add(Tuple.Create(rowAbs, runStartAbs, ColumnLetter(fmtStartAbs) & rowAbs.ToString & ":" & ColumnLetter(fmtEndAbs) & rowAbs.ToString))
                        runActive = False
                    End If
                    fmlaPay = PayloadOf(vals, fmls, r, c, total)
                    runStartAbs = colAbs
                    hasFmla = True
                ElseIf hasFmla Then
                    SetFml(fmls, r, c, total, fmlaPay)
                    If Not runActive Then
                        runActive = True : fmtStartAbs = colAbs : fmtEndAbs = colAbs
                    ElseIf colAbs < fmtStartAbs Then
                        fmtStartAbs = colAbs
                    ElseIf colAbs > fmtEndAbs Then
                        fmtEndAbs = colAbs
                    End If
                End If
                processed += 1
            Next

            If runActive Then
                fmtRuns.Add(Tuple.Create(rowAbs, runStartAbs, ColumnLetter(fmtStartAbs) & rowAbs.ToString & ":" & ColumnLetter(fmtEndAbs) & rowAbs.ToString))
            End If

            ShowProgress(processed, total, lastPct)
        Next
    End Sub

    ''' <summary>
    ''' Fills gaps between two numeric or two date anchors with evenly stepped values. Blanks after
    ''' the last anchor continue in steps of 1 or one day. Runs are recorded as {orientation, index,
    ''' first, last} in relative coordinates, and WriteRuns writes only those spans back. On Error
    ''' Resume Next makes a failing step move on instead of aborting the whole fill.
    ''' </summary>
    Private Sub LinearValues(xl As Object, ws As Excel.Worksheet, R As Excel.Range)
        On Error Resume Next

        UpdateLabel(LocalizationService.T("Scanning cells..."))

        Dim numRows As Long = R.Rows.Count
        Dim numCols As Long = R.Columns.Count
        Dim startRow As Long = R.Row
        Dim startCol As Long = R.Column

        Dim total As Long = numRows * numCols
        If total <= 1 Then Exit Sub

        Dim vals As Object = Nothing
        vals = R.Value
        If vals Is Nothing Then Exit Sub

        Dim formatRuns As New List(Of Long())
        Dim processed As Long = 0
        Dim lastPct As Integer = 0

        Dim n1 As Object, n2 As Object
        Dim positive As Long = 0
        Dim n1R As Long, n2R As Long
        Dim incre As Decimal = 0

        ' Top-to-bottom and left-to-right are tested separately. The bookkeeping resets at the
        ' start of every column or row, so a series never carries over into the next one.
        If rToptoBottom.Checked = True Then

            For C = 1 To numCols
                ScanKeyboard("")
                If get_out Then Exit For
                n1 = Nothing : n2 = Nothing
                ' n1 and n1R hold the opening anchor and its row, and n2 and n2R the closing
                ' value. positive marks that an opening anchor is set, and incre is the step per
                ' row.
                positive = 0 : n1R = 0 : n2R = 0 : incre = 0

                For Rw = 1 To numRows
                    Dim v As Object = CellObj(vals, Rw, C, total)
                    ' An error cell comes as an Integer code; it is no number, so like text it ends the series.
                    If TypeOf v Is Integer Then v = "#ERR"

                    ' A number or date becomes the opening anchor only when the cell right after
                    ' it is empty, so adjacent filled cells never form a gap. A cell in the last
                    ' row cannot open one.
                    If (IsNumeric(v) Or IsDate(v)) AndAlso n2 Is Nothing AndAlso positive = 0 Then
                        If Rw + 1 <= numRows Then
                            Dim nx As Object = CellObj(vals, Rw + 1, C, total)
                            If nx Is Nothing Then n1 = v : n1R = Rw : positive = 1
                        End If
                    End If

                    ' Only an empty cell (Nothing) is a blank here, so a 0 is a value: it closes
                    ' and anchors a gap and is never overwritten.
                    If v IsNot Nothing And Not (Rw = n1R) And n1 IsNot Nothing Then
                        n2 = v : n2R = Rw

                        ' Only gaps of at least one blank cell are filled; a closing value right
                        ' after the anchor just resets the state.
                        If n2R - n1R > 1 Then
                            ' The pair resets without filling unless both anchors are numbers or
                            ' both are dates, so text or a number mixed with a date ends the
                            ' series.
                            If ((IsNumeric(n1)) And IsDate(n2)) Or (IsDate(n1) And IsNumeric(n2)) _
                            Or (Not IsDate(n1) And Not IsNumeric(n2)) Or (Not IsNumeric(n1) And Not IsDate(n2)) Then
                                n1 = Nothing : n2 = Nothing : positive = 0 : n1R = 0 : n2R = 0 : incre = 0
                                GoTo continue15
                            End If

                            If IIf(IsDate(n2), CInt(n2), CDec(n2)) > IIf(IsDate(n1), CInt(n1), CDec(n1)) Then
                                If IsNumeric(n1) And IsNumeric(n2) Then
                                    ' The step is the difference divided by the row distance. For
                                    ' example, 10 in row 1 and 30 in row 5 give (30 - 10) / 4 = 5,
                                    ' so rows 2 to 4 become 15, 20 and 25, each blank being the
                                    ' previous cell plus the step.
                                    incre = (IIf(IsDate(n2), CInt(n2), CDec(n2)) - IIf(IsDate(n1), CInt(n1), CDec(n1))) / (n2R - n1R)
                                End If
                                If IsDate(n1) And IsDate(n2) Then
                                    incre = DateDiff(DateInterval.Day, n1, n2) / (n2R - n1R)
                                End If
                                For c1 = n1R + 1 To n2R - 1
                                    If CellObj(vals, c1, C, total) Is Nothing Then
                                        If IsNumeric(n1) And IsNumeric(n2) Then SetVal(vals, c1, C, total, CellObj(vals, c1 - 1, C, total) + incre)
                                        If IsDate(n1) And IsDate(n2) Then SetVal(vals, c1, C, total, InterpDate(n1, n2, c1 - n1R, n2R - n1R))
                                    End If
                                Next
                                ' Orientation 0 marks a column run: index C, rows n1R + 1 to n2R -
                                ' 1.
                                formatRuns.Add(New Long() {0, C, n1R + 1, n2R - 1})
                            End If

                            ' A falling series uses the same step size and subtracts it. For
                            ' example, 30 in row 1 and 10 in row 5 give rows 2 to 4 as 25, 20 and
                            ' 15. Equal anchors match neither test, so their gap stays blank.
                            If IIf(IsDate(n2), CInt(n2), CDec(n2)) < IIf(IsDate(n1), CInt(n1), CDec(n1)) Then
                                If IsNumeric(n1) And IsNumeric(n2) Then
                                    incre = (IIf(IsDate(n1), CInt(n1), CDec(n1)) - IIf(IsDate(n2), CInt(n2), CDec(n2))) / (n2R - n1R)
                                End If
                                If IsDate(n1) And IsDate(n2) Then
                                    incre = DateDiff(DateInterval.Day, n2, n1) / (n2R - n1R)
                                End If
                                For c1 = n1R + 1 To n2R - 1
                                    If CellObj(vals, c1, C, total) Is Nothing Then
                                        If IsNumeric(n1) And IsNumeric(n2) Then SetVal(vals, c1, C, total, CellObj(vals, c1 - 1, C, total) - incre)
                                        If IsDate(n1) And IsDate(n2) Then SetVal(vals, c1, C, total, InterpDate(n1, n2, c1 - n1R, n2R - n1R))
                                    End If
                                Next
                                formatRuns.Add(New Long() {0, C, n1R + 1, n2R - 1})
                            End If

                            n1 = Nothing : n2 = Nothing : positive = 0 : n1R = 0 : n2R = 0 : incre = 0
                            If Rw + 1 <= numRows AndAlso CellObj(vals, Rw + 1, C, total) Is Nothing Then n1 = v : n1R = Rw : positive = 1 ' the closing value anchors the next gap
                        End If
                    End If

                    ' Reaching the last row with an anchor but no closing value fills the trailing
                    ' blanks counting on. For example, 7 followed by three blanks gives 8, 9 and
                    ' 10, and a date advances one day per cell.
                    If n2 Is Nothing And n1 IsNot Nothing And Rw = numRows Then
                        If IsNumeric(n1) Or IsDate(n1) Then
                            For r1 = n1R + 1 To numRows
                                If CellObj(vals, r1, C, total) Is Nothing Then
                                    If IsNumeric(n1) Then SetVal(vals, r1, C, total, CellObj(vals, r1 - 1, C, total) + 1)
                                    If IsDate(n1) Then SetVal(vals, r1, C, total, DateAdd(DateInterval.Day, 1, CellObj(vals, r1 - 1, C, total)))
                                End If
                            Next
                            formatRuns.Add(New Long() {0, C, n1R + 1, numRows})
                            n1 = Nothing : n2 = Nothing : positive = 0 : n1R = 0 : n2R = 0 : incre = 0
                        End If
                    End If
' Target of the reset jump above. It still counts the cell for progress.
continue15:
                    processed += 1
                Next

                ShowProgress(processed, total, lastPct)
            Next
        End If

        If rLefttoRight.Checked = True Then

            For Rw = 1 To numRows
                ScanKeyboard("")
                If get_out Then Exit For
                n1 = Nothing : n2 = Nothing
                positive = 0 : n1R = 0 : n2R = 0 : incre = 0

                For C = 1 To numCols
                    Dim v As Object = CellObj(vals, Rw, C, total)
                    ' An error cell comes as an Integer code; it is no number, so like text it ends the series.
                    If TypeOf v Is Integer Then v = "#ERR"

                    If (IsNumeric(v) Or IsDate(v)) AndAlso n2 Is Nothing AndAlso positive = 0 Then
                        If C + 1 <= numCols Then
                            Dim nx As Object = CellObj(vals, Rw, C + 1, total)
                            If nx Is Nothing Then n1 = v : n1R = C : positive = 1
                        End If
                    End If

                    If v IsNot Nothing And Not (C = n1R) And n1 IsNot Nothing Then
                        n2 = v : n2R = C

                        If n2R - n1R > 1 Then
                            If ((IsNumeric(n1)) And IsDate(n2)) Or (IsDate(n1) And IsNumeric(n2)) _
                            Or (Not IsDate(n1) And Not IsNumeric(n2)) Or (Not IsNumeric(n1) And Not IsDate(n2)) Then
                                n1 = Nothing : n2 = Nothing : positive = 0 : n1R = 0 : n2R = 0 : incre = 0
                                GoTo continue25
                            End If

                            If IIf(IsDate(n2), CInt(n2), CDec(n2)) > IIf(IsDate(n1), CInt(n1), CDec(n1)) Then
                                If IsNumeric(n1) And IsNumeric(n2) Then
                                    incre = (IIf(IsDate(n2), CInt(n2), CDec(n2)) - IIf(IsDate(n1), CInt(n1), CDec(n1))) / (n2R - n1R)
                                End If
                                If IsDate(n1) And IsDate(n2) Then
                                    incre = DateDiff(DateInterval.Day, n1, n2) / (n2R - n1R)
                                End If
                                For c1 = n1R + 1 To n2R - 1
                                    If CellObj(vals, Rw, c1, total) Is Nothing Then
                                        If IsNumeric(n1) And IsNumeric(n2) Then SetVal(vals, Rw, c1, total, CellObj(vals, Rw, c1 - 1, total) + incre)
                                        If IsDate(n1) And IsDate(n2) Then SetVal(vals, Rw, c1, total, InterpDate(n1, n2, c1 - n1R, n2R - n1R))
                                    End If
                                Next
                                ' Orientation 1 marks a row run: index Rw, columns n1R + 1 to n2R
                                ' - 1.
                                formatRuns.Add(New Long() {1, Rw, n1R + 1, n2R - 1})
                            End If

                            If IIf(IsDate(n2), CInt(n2), CDec(n2)) < IIf(IsDate(n1), CInt(n1), CDec(n1)) Then
                                If IsNumeric(n1) And IsNumeric(n2) Then
                                    incre = (IIf(IsDate(n1), CInt(n1), CDec(n1)) - IIf(IsDate(n2), CInt(n2), CDec(n2))) / (n2R - n1R)
                                End If
                                If IsDate(n1) And IsDate(n2) Then
                                    incre = DateDiff(DateInterval.Day, n2, n1) / (n2R - n1R)
                                End If
                                For c1 = n1R + 1 To n2R - 1
                                    If CellObj(vals, Rw, c1, total) Is Nothing Then
                                        If IsNumeric(n1) And IsNumeric(n2) Then SetVal(vals, Rw, c1, total, CellObj(vals, Rw, c1 - 1, total) - incre)
                                        If IsDate(n1) And IsDate(n2) Then SetVal(vals, Rw, c1, total, InterpDate(n1, n2, c1 - n1R, n2R - n1R))
                                    End If
                                Next
                                formatRuns.Add(New Long() {1, Rw, n1R + 1, n2R - 1})
                            End If

                            n1 = Nothing : n2 = Nothing : positive = 0 : n1R = 0 : n2R = 0 : incre = 0
                            If C + 1 <= numCols AndAlso CellObj(vals, Rw, C + 1, total) Is Nothing Then n1 = v : n1R = C : positive = 1 ' the closing value anchors the next gap
                        End If
                    End If

                    If n2 Is Nothing And n1 IsNot Nothing And C = numCols Then
                        If IsNumeric(n1) Or IsDate(n1) Then
                            For c1 = n1R + 1 To numCols
                                If CellObj(vals, Rw, c1, total) Is Nothing Then
                                    If IsNumeric(n1) Then SetVal(vals, Rw, c1, total, CellObj(vals, Rw, c1 - 1, total) + 1)
                                    If IsDate(n1) Then SetVal(vals, Rw, c1, total, DateAdd(DateInterval.Day, 1, CellObj(vals, Rw, c1 - 1, total)))
                                End If
                            Next
                            formatRuns.Add(New Long() {1, Rw, n1R + 1, numCols})
                            n1 = Nothing : n2 = Nothing : positive = 0 : n1R = 0 : n2R = 0 : incre = 0
                        End If
                    End If
continue25:
                    processed += 1
                Next

                ShowProgress(processed, total, lastPct)
            Next
        End If

        If get_out Then Exit Sub

        UpdateLabel(LocalizationService.T("Finalizing..."))

        ' Only the recorded spans are written, so cells the series never touched keep their
        ' existing formulas.
        WriteRuns(ws, vals, formatRuns, startRow, startCol, total)
    End Sub

    ''' <summary>
    ''' Collects the addresses of all empty cells and sets them to the text in one assignment to a
    ''' union range. The address list is built in chunks, because one range address string can only
    ''' be so long.
    ''' </summary>
    Private Sub FixedValue(xl As Object, ws As Excel.Worksheet, R As Excel.Range)
        UpdateLabel(LocalizationService.T("Scanning cells..."))
        Dim StrTxtFixedValue As String = txtFixedValue.Text
        Dim numRows As Long = R.Rows.Count
        Dim numCols As Long = R.Columns.Count
        Dim total As Long = numRows * numCols

        Dim startRow As Long = R.Row
        Dim startCol As Long = R.Column
        Dim vals As Object = Nothing
        ' For a single-cell range, Value is a scalar; CellObj returns it for total = 1, so an
        ' empty single cell still counts as blank.
        Try : vals = R.Value : Catch : End Try

        Dim chunk As New Text.StringBuilder(6000)
        Dim unionR As Excel.Range = Nothing
        Dim lastPct As Integer = 0
        Dim processed As Long = 0

        ' The pending run is one column from runStartRowAbs to runEndRowAbs. runColAbs 0 means no
        ' run is pending yet, which EmitRun ignores.
        Dim runColAbs As Long = 0, runStartRowAbs As Long = 0, runEndRowAbs As Long = 0

        For rw = 1 To numRows
            ScanKeyboard("")
            If get_out Then Exit For

            For c = 1 To numCols
                If CellObj(vals, rw, c, total) Is Nothing Then
                    Dim rowAbs As Long = startRow + rw - 1
                    Dim colAbs As Long = startCol + c - 1
                    ' The scan is row by row, so a run grows only when the previous blank found
                    ' was the same column one row up. That is always so in a one-column selection,
                    ' but otherwise only when the rest of each row in between has no blanks.
                    If runColAbs = colAbs AndAlso runEndRowAbs = rowAbs - 1 Then
                        runEndRowAbs = rowAbs
                    Else
                        EmitRun(chunk, runColAbs, runStartRowAbs, runEndRowAbs)
                        runColAbs = colAbs : runStartRowAbs = rowAbs : runEndRowAbs = rowAbs
                    End If
                    ' A chunk over 4,000 characters is turned into ranges and merged into the
                    ' union, keeping each address string handed to Excel bounded.
                    If chunk.Length > 4000 Then
                        unionR = FlushChunk(ws, xl, unionR, chunk)
                    End If
                End If
                processed += 1
            Next

            ShowProgress(processed, total, lastPct)
        Next

        ' Emits the last pending run and flushes what remains, since the loop only emits a run
        ' when a different one starts.
        EmitRun(chunk, runColAbs, runStartRowAbs, runEndRowAbs)
        If chunk.Length > 0 Then unionR = FlushChunk(ws, xl, unionR, chunk)

        If get_out Then Exit Sub

        UpdateLabel(LocalizationService.T("Finalizing..."))

        If Not unionR Is Nothing Then
            ' One Value assignment writes the text into every area of the union; a failure is
            ' shown, and the Finally in btninsert_Click still restores Excel.
            Try : unionR.Value = StrTxtFixedValue : Catch ex_ As Exception : MsgBox(LocalizationService.T("Error:") & ex_.Message, MsgBoxStyle.Critical, LocalizationService.T("Fill Blank Cells")) : End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens the help page for this pane through Navigate1.
    ''' </summary>
    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        Navigate1("https://symetra.com/excel-fill-blank-cells/")
    End Sub

    ''' <summary>
    ''' Upper limit on rows times columns of the used part of the selection, checked before any work
    ''' starts.
    ''' </summary>
    Private Const MAX_CELLS As Long = 2000000

    ''' <summary>
    ''' Saves the five application settings, then turns off events, automatic calculation, screen
    ''' updating and alerts and shows the wait cursor. If a read fails partway, later fields keep
    ''' the structure's default values and the switching-off is skipped.
    ''' </summary>
    Private Function HardenExcel(xl As Object) As ExcelState
        Dim s As ExcelState = Nothing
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
    ''' Restores what HardenExcel saved; each caller passes the state it got, so nested changes are
    ''' undone in one step.
    ''' </summary>
    Private Sub SoftenExcel(xl As Object, prev As ExcelState)
        Try
            xl.Cursor = prev.Cursor
            xl.Calculation = prev.Calculation
            xl.EnableEvents = prev.EnableEvents
            xl.ScreenUpdating = prev.ScreenUpdating
            xl.DisplayAlerts = prev.DisplayAlerts
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Refresh repaints the label at once, because the fill runs on the UI thread and the pane
    ''' would otherwise not redraw until it ends.
    ''' </summary>
    Private Sub UpdateLabel(text As String)
        Try
            Label5.Visible = True
            Label5.Text = text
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

    ''' <summary>
    ''' Integer division gives whole percents, and the label changes only after a rise of 5 points
    ''' or at 100. For example, with total 2,000, processed 130 gives 6; if 0 was shown last, 6 is
    ''' shown and the next update comes at 11 or more.
    ''' </summary>
    Private Sub ShowProgress(current As Long, total As Long, ByRef lastShownPct As Integer)
        If total <= 0 Then Exit Sub
        Dim pct As Integer = CInt(current * 100 \ total)
        If pct - lastShownPct >= 5 OrElse pct = 100 Then
            UpdateLabel(pct & " % (Press 'ESC' to cancel)")
            lastShownPct = pct
        End If
    End Sub

    ''' <summary>
    ''' Reads one element of a 2-D value array by 1-based row and column. When total is 1 the array
    ''' is the scalar itself, and any index or type failure yields Nothing, which callers treat as
    ''' an empty cell.
    ''' </summary>
    Private Function CellObj(arr As Object, r As Long, c As Long, total As Long) As Object
        If total = 1 Then Return arr
        Dim cell As Object = Nothing
        Try : cell = arr(r, c) : Catch : cell = Nothing : End Try
        Return cell
    End Function

    Private Function PayloadOf(vals As Object, fmls As Object,
                               r As Long, c As Long, total As Long) As Object
        Dim fml As Object = CellObj(fmls, r, c, total)
        ' A formula string starting with "=" is preferred so the formula itself is copied;
        ' otherwise the cell's value is used.
        If TypeOf fml Is String AndAlso CStr(fml).Length > 0 AndAlso CStr(fml)(0) = "="c Then
            Return fml
        End If
        Return CellObj(vals, r, c, total)
    End Function

    Private Sub SetFml(fmls As Object, r As Long, c As Long, total As Long, payload As Object)
        ' A single-cell range has no array to write into, and a Nothing payload would blank the
        ' cell, so both cases are skipped.
        If total = 1 OrElse payload Is Nothing Then Return
        Try : fmls(r, c) = payload : Catch : End Try
    End Sub

    Private Sub SetVal(vals As Object, r As Long, c As Long, total As Long, v As Object)
        If total = 1 Then Return
        Try : vals(r, c) = v : Catch : End Try
    End Sub

    ''' <summary>
    ''' Spreads the whole-day distance between two dates over steps and rounds each offset away from
    ''' zero. For example, anchors 10 days apart over 4 steps give offsets of 2.5, 5 and 7.5 days,
    ''' rounded to 3, 5 and 8. steps of 0 or less returns the first anchor.
    ''' </summary>
    Private Function InterpDate(anchor1 As Object, anchor2 As Object, offset As Long, steps As Long) As Object
        Dim d1 As Date = CDate(anchor1)
        If steps <= 0 Then Return d1
        Dim totalDays As Double = DateDiff(DateInterval.Day, d1, CDate(anchor2))
        Dim delta As Long = CLng(Math.Round(offset * totalDays / steps, MidpointRounding.AwayFromZero))
        Return d1.AddDays(delta)
    End Function

    Private Sub WriteRuns(ws As Excel.Worksheet, vals As Object,
                          runs As List(Of Long()), startRow As Long, startCol As Long, total As Long)
        ' Each run is copied out of the value array into a small 2-D array (span by 1 for a
        ' column, 1 by span for a row) and assigned to its address in one write. A run that fails
        ' is skipped without stopping the others.
        For Each rEntry As Long() In runs
            Try
                Dim span As Integer = CInt(rEntry(3) - rEntry(2) + 1)
                If span <= 0 Then Continue For
                If rEntry(0) = 0 Then
                    Dim arr(0 To span - 1, 0 To 0) As Object
                    For i = 0 To span - 1
                        arr(i, 0) = CellObj(vals, rEntry(2) + i, rEntry(1), total)
                    Next
                    ' Relative indexes from the run are shifted by the range origin before the
                    ' address is built.
                    Dim L As String = ColumnLetter(startCol + rEntry(1) - 1)
                    Dim rS As Long = startRow + rEntry(2) - 1
                    Dim rE As Long = startRow + rEntry(3) - 1
                    ws.Range(L & rS.ToString & ":" & L & rE.ToString).Value = arr
                Else
                    Dim arr(0 To 0, 0 To span - 1) As Object
                    For i = 0 To span - 1
                        arr(0, i) = CellObj(vals, rEntry(1), rEntry(2) + i, total)
                    Next
                    Dim rAbs As Long = startRow + rEntry(1) - 1
                    Dim cS As String = ColumnLetter(startCol + rEntry(2) - 1)
                    Dim cE As String = ColumnLetter(startCol + rEntry(3) - 1)
                    ws.Range(cS & rAbs.ToString & ":" & cE & rAbs.ToString).Value = arr
                End If
            Catch
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Converts a 1-based column number to letters in base 26 with no zero digit. For example, 28
    ''' gives remainder 1, "B", then 27 \ 26 = 1 gives "A", so "AB". 0 or below returns "".
    ''' </summary>
    Private Function ColumnLetter(col As Long) As String
        Dim result As String = ""
        Do While col > 0
            Dim [rem] As Long = (col - 1) Mod 26
            result = ChrW(65 + [rem]) & result
            col = (col - 1) \ 26
        Loop
        Return result
    End Function

    ''' <summary>
    ''' Appends one run to the comma-separated address list, as "B5" for a single cell or "B5:B7"
    ''' for several. Column 0 means no run and appends nothing.
    ''' </summary>
    Private Sub EmitRun(addrChunk As Text.StringBuilder, col As Long, startR As Long, endR As Long)
        If col = 0 Then Exit Sub
        If addrChunk.Length > 0 Then addrChunk.Append(","c)
        Dim L As String = ColumnLetter(col)
        addrChunk.Append(L) : addrChunk.Append(startR.ToString)
        If endR > startR Then addrChunk.Append(":"c).Append(L).Append(endR.ToString)
    End Sub

    ''' <summary>
    ''' The builder is cleared before the union is formed, so the same addresses are never added
    ''' twice even if the union step fails.
    ''' </summary>
    Private Function FlushChunk(ws As Excel.Worksheet, xl As Object, currentUnion As Excel.Range, addrChunk As Text.StringBuilder) As Excel.Range
        Dim addrList As String = addrChunk.ToString()
        addrChunk.Clear()
        If String.IsNullOrEmpty(addrList) Then Return currentUnion
        Return UnionAddresses(ws, xl, currentUnion, addrList)
    End Function

    ''' <summary>
    ''' Turns a comma-separated address list into a range and merges it with the current union. If
    ''' Excel rejects the list, it is split in half and each half is tried recursively. A single
    ''' address that still fails is left out and the union so far is returned.
    ''' </summary>
    Private Function UnionAddresses(ws As Excel.Worksheet, xl As Object,
                                    currentUnion As Excel.Range, addrList As String) As Excel.Range
        Try
            Dim r2 As Excel.Range = ws.Range(addrList)
            If currentUnion Is Nothing Then Return r2
            Return CType(xl.Union(currentUnion, r2), Excel.Range)
        Catch
            Dim addrs As String() = addrList.Split(","c)
            If addrs.Length <= 1 Then Return currentUnion
            Dim mid As Integer = addrs.Length \ 2
            Dim leftStr As String = String.Join(",", addrs, 0, mid)
            Dim rightStr As String = String.Join(",", addrs, mid, addrs.Length - mid)
            Dim leafU As Excel.Range = UnionAddresses(ws, xl, currentUnion, leftStr)
            Return UnionAddresses(ws, xl, leafU, rightStr)

        End Try
    End Function
    ''' <summary>
    ''' Holds the application settings that HardenExcel changes, so SoftenExcel can put them back.
    ''' </summary>
    Private Structure ExcelState
        Public EnableEvents As Boolean
        Public Calculation As Excel.XlCalculation
        Public ScreenUpdating As Boolean
        Public DisplayAlerts As Boolean
        Public Cursor As Excel.XlMousePointer
    End Structure


End Class
