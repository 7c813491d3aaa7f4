' Fills the active Excel selection with the date picked on the month calendar, formatted with the
' pattern typed in txtformat. The DateSelected handler refuses oversized selections, asks
' FormatIncludesTime whether to write a plain date or the date plus the current clock time, then
' writes area by area between HardenExcel and SoftenExcel, which save and restore Excel's
' application settings around the loop. ShowProgress and UpdateLabel report progress on Label5,
' and HideLabel clears it at the end. Load, the remember menu item and Reset keep control values
' in a per-user registry key, each value named by the pane's Name followed by the control's Name,
' while Resize stores the pane width under a separate key.
Imports Microsoft.Office.Interop
Imports System.Text.RegularExpressions
Imports Microsoft.Win32
Public Class UCcalendar
    Dim c As Excel.Range
    ''' <summary>
    ''' Shared reference set in the Load handler, so it points at the most recently loaded instance
    ''' of this pane.
    ''' </summary>
    Public Shared f As UCcalendar
    ''' <summary>
    ''' These three fields are assigned on every date selection: the picked day, the clock reading,
    ''' and the two merged.
    ''' </summary>
    Dim selectedDate As Date
    Dim currentTime As Date
    Dim dateTimeCombined As DateTime
    Dim dateFormat As String
    Dim hasTime As Boolean
    ''' <summary>
    ''' Runs when a day is picked. Nothing is written unless the active sheet is a worksheet and the
    ''' visible part of the current selection has at least one cell.
    ''' </summary>
    Private Sub MonthCalendar1_DateSelected(sender As Object, e As DateRangeEventArgs) Handles MonthCalendar1.DateSelected
        Dim xl As Excel.Application = Globals.ThisAddIn.Application
        Dim wsRw As Excel.Worksheet = Nothing
        ' ActiveSheet can be a chart sheet, and then the cast fails. wsRw stays Nothing and the
        ' whole handler does nothing.
        Try : wsRw = CType(xl.ActiveSheet, Excel.Worksheet) : Catch : End Try
        If wsRw IsNot Nothing Then

            ' If the size lookup throws, checkcount keeps its default of 0 and the size guard
            ' below lets the selection through.
            Dim checkcount As Int64
            Try
                Dim checkrange = wsRw(xl.ActiveWindow.Selection.address)
                ' Both counts are widened to Long before multiplying, so very large selections
                ' cannot overflow Integer arithmetic. For example, 10000 rows by 600 columns gives
                ' 6,000,000 and is refused.
                checkcount = CLng(checkrange.Rows.Count) * CLng(checkrange.Columns.Count)
            Catch : End Try
            If checkcount > 5000000 Then
                MsgBox(LocalizationService.T("-You selected a huge range, Please select a smaller range."),
       vbCritical, LocalizationService.T("Calendar")) : Exit Sub
            End If

            ' These locals shadow the class fields of the same names, so this handler leaves those
            ' two fields unchanged.
            Dim dateFormat As String = txtformat.Text.Trim()
            Dim hasTime As Boolean = FormatIncludesTime(dateFormat)

            selectedDate = e.Start
            currentTime = DateTime.Now
            ' Keeps the calendar's year, month and day and takes hour, minute and second from the
            ' clock. Milliseconds are dropped.
            dateTimeCombined = New DateTime(selectedDate.Year, selectedDate.Month, selectedDate.Day, currentTime.Hour, currentTime.Minute, currentTime.Second)

            ' Decide which value to use
            Dim valueToInsert As Object = If(hasTime, dateTimeCombined, selectedDate.Date)

            Dim rngSelection As Excel.Range = Nothing
            Try
                ' If this lookup throws, rngSelection stays Nothing and no cells are written.
                rngSelection = VisibleCellsOf(wsRw(xl.ActiveWindow.Selection.Address))
            Catch : End Try

            If rngSelection IsNot Nothing AndAlso rngSelection.Cells.Count <> 0 Then
                Dim totalCellCount As Long = 0
                Try : totalCellCount = rngSelection.Cells.Count : Catch : End Try

                ' The settings saved here must be handed back to SoftenExcel in the Finally block,
                ' so Excel is restored even when the loop throws.
                Dim savedState = HardenExcel(xl)
                out = False ' reset soft cancel flag
                Try
                    UpdateLabel(LocalizationService.T("Preparing..."))

                    Dim cellsWritten As Long = 0
                    Dim lastPct As Integer = 0

                    ' Writes one block per area instead of one per cell, so a multi-area selection
                    ' costs one value write and one format write per area. The cancel check runs
                    ' only between areas.
                    For Each area As Excel.Range In rngSelection.Areas
                        ScanKeyboard("") ' checks for ESC
                        If out Then Exit For

                        ' Write value first (prevents Excel auto-interpretation)
                        Try
                            ' One assignment fills every cell in the area. Any error on this area
                            ' is swallowed, and its cells still count toward progress.
                            area.Value(Type.Missing) = valueToInsert
                            ' Now apply local format
                            area.NumberFormat = dateFormat
                        Catch : End Try

                        ' The running total counts cells handled, not cells that were written
                        ' successfully. This keeps the percentage moving toward 100.
                        cellsWritten += CType(area.Cells.Count, Long)
                        ShowProgress(cellsWritten, totalCellCount, lastPct)
                    Next
                Catch ex As Exception
                    ' Reports only failures that escape the per-area Try, for example an error
                    ' while enumerating Areas.
                    MsgBox(LocalizationService.T("Error:") & ex.Message, vbCritical, LocalizationService.T("Calendar"))
                Finally
                    HideLabel()
                    SoftenExcel(xl, savedState)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks if a date format pattern includes time styles (H, m, s, t).
    ''' </summary>
    ''' <param name="format">Format pattern like "yyyy-MMM-dd H:mm tt"</param>
    ''' <returns>True if format includes time, False otherwise.</returns>
    Private Function FormatIncludesTime(format As String) As Boolean
        ' A single-character class, so one H, h, m, s or t anywhere in the pattern is enough.
        ' "yyyy-MMM-dd" has none of these and returns False, while "yyyy-MMM-dd H:mm tt" returns
        ' True.
        Dim timeTokensPattern As String = "[Hhmsstt]"
        Dim timeTokensRegex As New Regex(timeTokensPattern)
        Return timeTokensRegex.IsMatch(format)
    End Function

    ''' <summary>
    ''' Snapshot of the application settings that HardenExcel changes, so SoftenExcel can put back
    ''' exactly what the user had.
    ''' </summary>
    Private Structure ExcelState
        Public EnableEvents As Boolean
        Public Calculation As Excel.XlCalculation
        Public ScreenUpdating As Boolean
        Public DisplayAlerts As Boolean
        Public Cursor As Excel.XlMousePointer
    End Structure
    ''' <summary>
    ''' xl is typed As Object, so these property reads and writes are late-bound. One Try covers the
    ''' whole block, so a failure part way through skips the remaining reads and changes, and
    ''' whatever was filled in is returned.
    ''' </summary>
    Private Function HardenExcel(xl As Object) As ExcelState
        Dim prev As New ExcelState
        Try
            prev.EnableEvents = CBool(xl.EnableEvents)
            prev.Calculation = CType(xl.Calculation, Excel.XlCalculation)
            prev.ScreenUpdating = CBool(xl.ScreenUpdating)
            prev.DisplayAlerts = CBool(xl.DisplayAlerts)
            prev.Cursor = CType(xl.Cursor, Excel.XlMousePointer)

            xl.EnableEvents = False
            xl.Calculation = Excel.XlCalculation.xlCalculationManual
            xl.ScreenUpdating = False
            xl.DisplayAlerts = False
            xl.Cursor = Excel.XlMousePointer.xlWait
        Catch : End Try
        Return prev
    End Function

    ''' <summary>
    ''' Restores every saved setting from the snapshot. A failure on one assignment skips the ones
    ''' after it in this order.
    ''' </summary>
    Private Sub SoftenExcel(xl As Object, prev As ExcelState)
        Try
            xl.Cursor = prev.Cursor
            xl.Calculation = prev.Calculation
            xl.EnableEvents = prev.EnableEvents
            xl.ScreenUpdating = prev.ScreenUpdating
            xl.DisplayAlerts = prev.DisplayAlerts
        Catch : End Try
    End Sub

    Private Sub UpdateLabel(text As String)
        Try
            Me.Label5.Visible = True
            Me.Label5.Text = text
            ' Forces the label to repaint immediately, because the write loop runs on the UI
            ' thread and would otherwise block repainting until it finishes.
            Me.Label5.Refresh()
        Catch : End Try
    End Sub

    Private Sub HideLabel()
        Try
            Me.Label5.Visible = False
            Me.Label5.Text = ""
        Catch : End Try
    End Sub
    ''' <summary>
    ''' lastPct is ByRef so the caller's copy remembers the last shown value between areas.
    ''' </summary>
    Private Sub ShowProgress(current As Long, total As Long, ByRef lastPct As Integer)
        ' An unknown or zero total would divide by zero, so progress is simply not shown.
        If total <= 0 Then Exit Sub
        ' Integer division truncates. Worked example: 260 of 1000 cells gives 26, which is 6 above
        ' a lastPct of 20, so the label updates. 100 is always shown.
        Dim pct As Integer = CInt(current * 100 \ total)
        If pct - lastPct >= 5 OrElse pct = 100 Then
            UpdateLabel(pct & LocalizationService.T(" % (Press 'ESC' to cancel)"))
            lastPct = pct
        End If
    End Sub
    Private Sub UCcalendar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        f = Me
        LocalizationService.Instance.ApplyTo(Me)
        ' The key is opened only to test whether it exists. The values themselves are read through
        ' full-path GetValue calls.
        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)

        If Not key Is Nothing Then
            ' A present and non-empty stored format wins. Otherwise the default pattern is used.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "txtformat", Nothing) <> Nothing Then
                v_dateformat = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "txtformat", "yyyy-MMM-dd")
            Else

                v_dateformat = "yyyy-MMM-dd"
            End If
        Else
            ' First run: writes the default format so the value exists for later loads.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "txtformat", "yyyy-MMM-dd")
            v_dateformat = "yyyy-MMM-dd"

        End If

        If key IsNot Nothing Then key.Close()
        txtformat.Text = v_dateformat
        ' LoadRememberedSettings reads txtformat again through the TextBox branch, after the default above.
        LoadRememberedSettings()


    End Sub
    ''' <summary>
    ''' Returns early with the default format when the stored txtformat value is missing or empty,
    ''' and then no other control is restored. Missing checkbox and radio values default to True,
    ''' text to empty, and numbers to the control's current Value.
    ''' </summary>
    Private Sub LoadRememberedSettings()
        On Error Resume Next
        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        If Not key Is Nothing Then
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "txtformat", "") = "" Then
                Me.txtformat.Text = "yyyy-MMM-dd"
            Else

                ' GroupBox children are restored one level deep. Nested containers inside a
                ' GroupBox are not visited.
                For Each ctl As Control In Me.Controls
                    If TypeOf (ctl) Is GroupBox Then

                        For Each inner As CheckBox In ctl.Controls.OfType(Of CheckBox)()
                            ' SetValue stored the Boolean as text, so the string read back here is
                            ' converted implicitly when assigned to Checked.
                            inner.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & inner.Name, True)
                        Next


                        For Each inner As RadioButton In ctl.Controls.OfType(Of RadioButton)()
                            inner.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & inner.Name, True)
                        Next


                        For Each inner As TextBox In ctl.Controls.OfType(Of TextBox)()
                            inner.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & inner.Name, "")
                        Next

                        For Each inner As NumericUpDown In ctl.Controls.OfType(Of NumericUpDown)()
                            ' A stored number outside the control's Minimum to Maximum range
                            ' raises an error that On Error Resume Next skips, leaving the current
                            ' Value in place.
                            inner.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & inner.Name, inner.Value)
                        Next
                    End If

                    If TypeOf (ctl) Is CheckBox Then
                        ' Restores every top-level checkbox, and does so once for each top-level
                        ' checkbox met in the outer loop. Repeating the assignment gives the same
                        ' result.
                        For Each inner As CheckBox In Me.Controls.OfType(Of CheckBox)()
                            inner.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & inner.Name, True)

                        Next
                    End If

                    If TypeOf (ctl) Is RadioButton Then
                        For Each inner As RadioButton In Me.Controls.OfType(Of RadioButton)()

                            inner.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & inner.Name, True)


                        Next
                    End If

                    If TypeOf (ctl) Is TextBox Then
                        For Each inner As TextBox In Me.Controls.OfType(Of TextBox)()

                            inner.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & inner.Name, "")


                        Next
                    End If

                    If TypeOf (ctl) Is NumericUpDown Then

                        For Each inner As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)()

                            inner.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & inner.Name, inner.Value)


                        Next

                    End If

                Next

            End If
        End If
        If key IsNot Nothing Then key.Close()
    End Sub

    Private Sub UCcalendar_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        On Error Resume Next
        If PaneChrome.SuppressSave(Me) Then Exit Sub
        ' The width goes to a different key from the control settings. The write is skipped
        ' whenever PaneChrome.SuppressSave returns True for this pane.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCcalendar", CLng(myCustomTaskPane.Width))

    End Sub
    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown
        On Error Resume Next
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            ' e.Location is relative to the button, so the menu opens at the click point on the
            ' button.
            ContextMenuStrip1.Show(btnslide, e.Location)
        End If



    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        ' Passes a fixed help address to Navigate1.
        Navigate1("https://symetra.com/excel-date-picker/")
    End Sub

    ''' <summary>
    ''' Writes every child control value under the same names that LoadRememberedSettings reads.
    ''' </summary>
    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next
        ' Creates the key if it is missing, so the writable open on the next line finds it.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF").Close()
        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)

        For Each ctl As Control In Me.Controls

            If TypeOf (ctl) Is GroupBox Then

                For Each inner As CheckBox In ctl.Controls.OfType(Of CheckBox)()
                    ' Registry.SetValue without a value kind stores Booleans and Decimals as their
                    ' string text, which the load routine converts back on assignment.
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & inner.Name, inner.Checked)

                Next


                For Each inner As RadioButton In ctl.Controls.OfType(Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & inner.Name, inner.Checked)

                Next


                For Each inner As TextBox In ctl.Controls.OfType(Of TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & inner.Name, inner.Text)

                Next

                For Each inner As NumericUpDown In ctl.Controls.OfType(Of NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & inner.Name, inner.Value)

                Next
            End If

            If TypeOf (ctl) Is CheckBox Then
                ' Writes all top-level checkboxes once for each top-level checkbox found by the
                ' outer loop, which mirrors the load routine's traversal.
                For Each inner As CheckBox In Me.Controls.OfType(Of CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & inner.Name, inner.Checked)


                Next
            End If

            If TypeOf (ctl) Is RadioButton Then
                For Each inner As RadioButton In Me.Controls.OfType(Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & inner.Name, inner.Checked)

                Next
            End If

            If TypeOf (ctl) Is TextBox Then
                For Each inner As TextBox In Me.Controls.OfType(Of TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & inner.Name, inner.Text)

                Next
            End If

            If TypeOf (ctl) Is NumericUpDown Then

                For Each inner As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & inner.Name, inner.Value)

                Next

            End If

        Next

        If key IsNot Nothing Then key.Close()

    End Sub

    ''' <summary>
    ''' Resets only the date format, in the text box, in v_dateformat and in the stored value. Other
    ''' saved control values stay as they are.
    ''' </summary>
    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next

        Me.txtformat.Text = "yyyy-MMM-dd"
        v_dateformat = "yyyy-MMM-dd"
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "txtformat", "yyyy-MMM-dd")

    End Sub
End Class
