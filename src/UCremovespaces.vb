' Strips spaces from the text cells of the active Excel worksheet and keeps the pane's option
' controls in the current user's registry. btnOK_Click works out the target range from the current
' selection or the used range, narrows it to used and visible cells, and stops on blank or
' protected input. It can copy the sheet as a backup, copies the chosen mode into four fields and
' silences Excel. It then hands each area to SafeCellWriter.CleanArea with SpacesRule as the
' per-cell rule and restores Excel's settings in Finally. Saving, loading and resetting settings
' all name registry values as the control's Name followed by the child control's name.
Imports System.Runtime.InteropServices
Imports System.CodeDom.Compiler
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.Win32
Imports System.Text.RegularExpressions
Public Class UCremovespaces
    Dim fnt As Drawing.Font
    ''' <summary>
    ''' Assigned in the Load handler, so it stays Nothing until the pane has loaded once and then
    ''' refers to the most recently loaded instance.
    ''' </summary>
    Public Shared f As UCremovespaces 'Same as the class name (there should not be any other objects in the application with same name).

    ' Captured once in btnOK_Click, read by SpacesRule for every cell.
    Private trim_leading As Boolean
    Private trim_trailing As Boolean
    Private remove_excess_spaces As Boolean
    Private trim_all As Boolean

#Region "Context Menu Strip"
    ''' <summary>
    ''' Opens the settings menu on a left click, anchored at the click point inside btnslide.
    ''' </summary>
    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown
        If e.Button = MouseButtons.Left Then
            ContextMenuStrip1.Show(btnslide, e.Location)
        End If
    End Sub
    ''' <summary>
    ''' On Error Resume Next makes each failed write skip to the next statement, so one bad value
    ''' does not stop the rest from being saved.
    ''' </summary>
    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next
        ' Creates the settings key if it is missing, so the writable open on the next line finds
        ' it.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\" & "DDF").Close()
        Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\" & "DDF", True).Close()
        ' Children of group boxes are saved one level deep, so a control nested inside a further
        ' container inside a group box is not saved.
        For Each c As Control In Me.Controls
            If TypeOf c Is GroupBox Then
                For Each ch As CheckBox In c.Controls.OfType(Of CheckBox)()
                    ' Each value is named Me.Name & control name, for example
                    ' "UCremovespacesrbleading". LoadRememberedSettings and Reset use the same names.
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\" & "DDF", Me.Name & ch.Name, ch.Checked)
                Next
                For Each RB As RadioButton In c.Controls.OfType(Of RadioButton)()
                    ' A Boolean passed to Registry.SetValue is stored as a string value, "True" or
                    ' "False"; LoadRememberedSettings converts it back through an implicit
                    ' conversion.
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\" & "DDF", Me.Name & RB.Name, RB.Checked)
                Next
                For Each tb As TextBox In c.Controls.OfType(Of TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\" & "DDF", Me.Name & tb.Name, tb.Text)
                Next
                For Each NU As NumericUpDown In c.Controls.OfType(Of NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\" & "DDF", Me.Name & NU.Name, NU.Value)
                Next
            End If
            If TypeOf c Is CheckBox Then
                ' Each top-level checkbox found by the outer loop rewrites every top-level
                ' checkbox, so the stored values are the same however many times this runs.
                For Each ch As CheckBox In Me.Controls.OfType(Of CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\" & "DDF", Me.Name & ch.Name, ch.Checked)
                Next
            End If

            If TypeOf c Is RadioButton Then
                For Each RB As RadioButton In Me.Controls.OfType(Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\" & "DDF", Me.Name & RB.Name, RB.Checked)
                Next
            End If

            If TypeOf c Is TextBox Then
                For Each tb As TextBox In Me.Controls.OfType(Of TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\" & "DDF", Me.Name & tb.Name, tb.Text)
                Next
            End If

            If TypeOf c Is NumericUpDown Then
                For Each NU As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\" & "DDF", Me.Name & NU.Name, NU.Value)
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Puts the three main options back to their defaults, then deletes the stored values so
    ''' LoadRememberedSettings finds no saved state next time.
    ''' </summary>
    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next
        rbleading.Checked = True
        rbselection.Checked = True
        chkbackupsheet.Checked = False
        For Each c As Control In Me.Controls
            If TypeOf c Is GroupBox Then
                For Each Controll As Control In c.Controls.OfType(Of Control)()
                    Dim settingsKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\" & "DDF", True)
                    ' DeleteValue raises an error when the value was never saved, and Resume Next
                    ' carries on with the next control.
                    settingsKey.DeleteValue(Me.Name & Controll.Name)
                    settingsKey.Close()
                Next
            End If
            ' Runs once for every top-level control, and it also deletes values named after the
            ' group boxes themselves and other top-level controls that were never saved; those
            ' failures are skipped.
            For Each Controll As Control In Me.Controls.OfType(Of Control)()
                Dim settingsKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\" & "DDF", True)
                settingsKey.DeleteValue(Me.Name & Controll.Name)
                settingsKey.Close()
            Next
        Next
    End Sub
    ''' <summary>
    ''' The help page opens through mprocedures.Navigate1 rather than directly from this control.
    ''' </summary>
    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        mprocedures.Navigate1("https://symetra.com/excel-remove-spaces/")
    End Sub
#End Region

#Region "Remove Spaces"
    '-------------------------------------------------------------------------------
    '------------------------------STARTS Remove Spaces-----------------------------
    '-------------------------------------------------------------------------------
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim xl As Excel.Application = Globals.ThisAddIn.Application
        Dim xs As Excel.Worksheet = Nothing
        Try
            ' ActiveSheet can be a chart sheet, which fails this cast; the empty Catch leaves xs
            ' as Nothing and the next line ends the run.
            xs = CType(xl.ActiveSheet, Excel.Worksheet)
        Catch ex As Exception
        End Try
        If xs Is Nothing Then Return
        ' ----- Build target range from radio/checkbox state -----
        ' Intersect against UsedRange so we never iterate / write to cells
        ' that don't actually exist in the workbook.
        Dim allCells As Excel.Range = Nothing
        Try
            If rbcurrentsheet.Checked Then
                allCells = xs.UsedRange
            Else
                ' Selection is read through its address, so a non-range selection such as a shape
                ' raises here; allCells then stays Nothing and the run ends.
                Dim selRange As Excel.Range = xs.Range(xl.ActiveWindow.Selection.address)
                ' A range from A1 to the last cell of the sheet. When the whole sheet is selected,
                ' the code uses UsedRange instead of iterating over every cell, which in an .xlsx
                ' sheet is 1,048,576 × 16,384 cells.
                Dim sheetFull As Excel.Range = xs.Range(xs.Cells(1), xs.Cells(xs.Rows.Count, xs.Columns.Count))
                If selRange.Address = sheetFull.Address Then
                    allCells = xs.UsedRange
                Else
                    allCells = selRange
                End If
            End If
        Catch ex As Exception
        End Try
        If allCells Is Nothing Then Return
        Dim intersect As Excel.Range = Nothing
        Try
            ' Intersect returns Nothing when the selection lies entirely outside the used range.
            ' The fallback below then keeps the selection, and the CountA check rejects it as
            ' blank.
            intersect = xl.Intersect(allCells, xs.UsedRange)
        Catch ex As Exception
        End Try
        If intersect Is Nothing Then intersect = allCells
        Dim vis As Excel.Range = Nothing
        Try
            ' Only visible cells are processed, so rows hidden by a filter keep their text.
            ' SpecialCells throws when no cell qualifies, and the range is then left as it was. A
            ' single cell is left as it is, since SpecialCells on one cell searches the whole used range.
            vis = VisibleCellsOf(intersect)
        Catch ex As Exception
        End Try
        If vis IsNot Nothing Then intersect = vis
        Dim hasNonBlank As Boolean = False
        Try
            ' CountA counts every non-empty cell, including numbers and formulas, so a range
            ' holding only numbers passes this check even though SpacesRule changes none of them.
            hasNonBlank = xl.WorksheetFunction.CountA(intersect) > 0
        Catch ex As Exception
        End Try
        If hasNonBlank = False Then MsgBox(LocalizationService.T("-Please select NON-Blank cells."), MsgBoxStyle.Critical, LocalizationService.T("Remove Spaces")) : Return

        ' ----- Protected-sheet guard -----
        ' Bail out with a clear message BEFORE we start writing. We leave the
        ' sheet untouched so the user can unprotect and retry.
        If SafeCellWriter.IsBlockedByProtection(xs, intersect) Then
            mprocedures.DoseMsgBox(LocalizationService.T("This sheet is protected. Please unprotect it, then try again."), MsgBoxStyle.Critical, LocalizationService.T("Remove Spaces"))
            Return
        End If

        ' The copy is made before any cell is written, so it holds the original text.
        If chkbackupsheet.Checked Then mprocedures.CopySheet()

        ' Capture options once.
        trim_leading = rbleading.Checked
        ' These fields must be set before the loop, because SpacesRule reads them for every cell
        ' instead of reading the radio buttons.
        trim_trailing = rbtrailing.Checked
        remove_excess_spaces = rbextra.Checked
        trim_all = rball.Checked

        Dim total_cells As Long = 0
        Try
            ' Counts cells across all areas and serves as the progress denominator. If it fails it
            ' stays 0, and ShowProgress then shows nothing.
            total_cells = intersect.Cells.Count
        Catch ex As Exception
        End Try

        ' The prior settings are captured before anything is switched off, and the Finally block
        ' hands them back on success, error or cancellation.
        Dim prevState = HardenExcel(xl)
        ' Cleared before the loop so that a flag left set by an earlier run does not stop this one
        ' at the first area.
        get_out = False
        Try
            ' One pass over the whole selection. CleanArea iterates per area so
            ' every multi-area union (Ctrl-click multi-selection, intersected
            ' filter results, etc.) is covered, not just the first area.
            ' SpacesRule returns True only when the value actually needs to change.
            UpdateLabel(LocalizationService.T("Preparing..."))
            Dim writeCount As Long = 0
            Dim lastPct As Integer = 0
            For Each a As Excel.Range In intersect.Areas
                'SEP18
                mprocedures.ScanKeyboard("")
                If get_out = True Then Exit For
                'SEP18
                SafeCellWriter.CleanArea(a, AddressOf SpacesRule, False, False, False, writeCount, Sub(done) ShowProgress(done, total_cells, lastPct))
                'SEP18
                If get_out = True Then Exit For
                'SEP18
            Next
        Catch ex As Exception
            ' Cells written before the error keep their new text. The Finally block still hides
            ' the label and restores Excel.
            MsgBox(LocalizationService.T("Error:") & ex.Message, MsgBoxStyle.Critical, LocalizationService.T("Remove Spaces"))
        Finally
            HideLabel()
            SoftenExcel(xl, prevState)
        End Try
    End Sub

    ' Capture Excel state, then silence it (events, recalculation, screen
    ' updating, alerts) while the cells are processed.
    Private Structure ExcelState
        Public EnableEvents As Boolean
        Public Calculation As Excel.XlCalculation
        Public ScreenUpdating As Boolean
        Public DisplayAlerts As Boolean
        Public Cursor As Excel.XlMousePointer
    End Structure
    ''' <summary>
    ''' xl is typed Object, so these property reads and writes are late bound. A single Try covers
    ''' every step, so an exception stops at that step and the later settings are neither read nor
    ''' changed.
    ''' </summary>
    Private Function HardenExcel(xl As Object) As ExcelState
        Dim s As New ExcelState()
        Try
            s.EnableEvents = xl.EnableEvents
            s.Calculation = xl.Calculation
            s.ScreenUpdating = xl.ScreenUpdating
            s.DisplayAlerts = xl.DisplayAlerts
            s.Cursor = xl.Cursor
            xl.EnableEvents = False
            ' With manual calculation, each cell write does not recalculate dependent formulas
            ' during the loop.
            xl.Calculation = Excel.XlCalculation.xlCalculationManual
            xl.ScreenUpdating = False
            xl.DisplayAlerts = False
            xl.Cursor = Excel.XlMousePointer.xlWait
        Catch ex As Exception
        End Try
        Return s
    End Function
    ''' <summary>
    ''' Every assignment shares one Try, so if one assignment fails, the assignments after it are
    ''' skipped.
    ''' </summary>
    Private Sub SoftenExcel(xl As Object, prev As ExcelState)
        Try
            xl.Cursor = prev.Cursor
            xl.Calculation = prev.Calculation
            xl.EnableEvents = prev.EnableEvents
            xl.ScreenUpdating = prev.ScreenUpdating
            xl.DisplayAlerts = prev.DisplayAlerts
        Catch ex As Exception
        End Try
    End Sub

    Private Sub UpdateLabel(text As String)
        Try
            Label5.Visible = True
            Label5.Text = text
            ' Refresh repaints the label at once. The cleaning loop runs on the UI thread, so a
            ' label that was only invalidated would not be redrawn until the run finished.
            Label5.Refresh()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub HideLabel()
        Try
            Label5.Visible = False
            Label5.Text = ""
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Integer percentage with a 5-point throttle. For example, with total 200, current 37 gives
    ''' 3700 \ 200 = 18. If lastPct is 15, nothing is shown; at current 40 the value reaches 20, the
    ''' label updates and lastPct becomes 20. The 100L multiplier keeps the product in Long.
    ''' </summary>
    Private Sub ShowProgress(current As Long, total As Long, ByRef lastPct As Integer)
        If total <= 0 Then Return
        Dim pct As Integer = CInt((current * 100L) \ total)
        If pct - lastPct >= 5 OrElse pct = 100 Then
            UpdateLabel(pct & LocalizationService.T(" % (Press 'ESC' to cancel)"))
            lastPct = pct
        End If
    End Sub

    ' Read-write rule: cells that need cleaning are updated, cells that don't
    ' are not touched.
    ' Normalises non-breaking spaces (&#160;) to regular spaces before processing.
    Private Function SpacesRule(ctx As CellContext, ByRef result As Object) As Boolean
        ' Numbers, dates, booleans, errors and empty cells are not strings, so they are never
        ' changed.
        If Not TypeOf ctx.Value Is String Then Return False
        Dim s As String = CType(ctx.Value, String)
        If s.Length = 0 Then Return False
        ' Non-breaking spaces, ChrW(160), become ordinary spaces first, so every mode below also
        ' treats them as spaces.
        Dim cleaned As String = s.Replace(ChrW(160), " "c)
        ' LTrim, RTrim and Trim remove only the space character, so tabs and line breaks at either
        ' end are kept.
        If trim_leading Then cleaned = LTrim(cleaned)
        If trim_trailing Then cleaned = RTrim(cleaned)
        ' Collapses runs of spaces and also trims both ends. For example, ChrW(160) & " a   b "
        ' becomes "  a   b ", then " a b ", then "a b", and the method returns True.
        If remove_excess_spaces Then cleaned = Trim(Regex.Replace(cleaned, " {2,}", " "))
        ' Removes every space, including single spaces between words, so "a b c" becomes "abc".
        If trim_all Then cleaned = cleaned.Replace(" ", "")
        result = cleaned
        ' Ordinal comparison means only a real character change reports True. result is assigned
        ' even when the method returns False, so callers must go by the return value.
        Return Not String.Equals(cleaned, s, StringComparison.Ordinal)
    End Function

    '-------------------------------------------------------------------------------
    '------------------------------ENDS Remove Spaces-------------------------------
    '-------------------------------------------------------------------------------
#End Region

    Private Sub rbselection_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbselection.CheckedChanged

        ' The backup option is shown while this button is checked and hidden as soon as it is
        ' unchecked.
        If rbselection.Checked = True Then
            chkbackupsheet.Visible = True
        Else
            chkbackupsheet.Visible = False
        End If
    End Sub

    Private Sub rbcurrentsheet_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbcurrentsheet.CheckedChanged

        ' Same rule as for rbselection, so when the two buttons switch state the handler that runs
        ' last decides whether the backup option is visible.
        If rbcurrentsheet.Checked = True Then
            chkbackupsheet.Visible = True
        Else
            chkbackupsheet.Visible = False
        End If
    End Sub
    'Key Down
    Private Sub rbleading_KeyDown(sender As Object, e As KeyEventArgs) Handles rbleading.KeyDown
        ' Pressing Enter on an option runs the same routine as the OK button. btnOK_Click ignores
        ' its arguments, so passing Nothing and Empty is enough.
        If e.KeyCode = Keys.Enter Then
            btnOK_Click(Nothing, System.EventArgs.Empty)
        End If
    End Sub

    Private Sub rbtrailing_KeyDown(sender As Object, e As KeyEventArgs) Handles rbtrailing.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnOK_Click(Nothing, System.EventArgs.Empty)
        End If
    End Sub

    Private Sub rbextra_KeyDown(sender As Object, e As KeyEventArgs) Handles rbextra.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnOK_Click(Nothing, System.EventArgs.Empty)
        End If
    End Sub
    Private Sub rball_KeyDown(sender As Object, e As KeyEventArgs) Handles rball.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnOK_Click(Nothing, System.EventArgs.Empty)
        End If
    End Sub
    Private Sub rbselection_KeyDown(sender As Object, e As KeyEventArgs) Handles rbselection.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnOK_Click(Nothing, System.EventArgs.Empty)
        End If
    End Sub
    Private Sub rbcurrentsheet_KeyDown(sender As Object, e As KeyEventArgs) Handles rbcurrentsheet.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnOK_Click(Nothing, System.EventArgs.Empty)
        End If
    End Sub
    'Key Down End
    Private Sub UCremovespaces_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' Saved settings load after localization, so the restored checked states and text box
        ' values are the last thing applied.
        f = Me 'global class object for external reuse (same as the class name).
        LocalizationService.Instance.ApplyTo(Me)
        LoadRememberedSettings()
    End Sub
    Private Sub LoadRememberedSettings()
        On Error Resume Next
        ' When the key is missing, nothing is loaded and the controls keep the states they had
        ' when the form was built.
        Dim settingsKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\" & "DDF", True)
        If Not settingsKey Is Nothing Then
            ' The stored leading-option value is the test for whether anything was saved. When it
            ' reads back as empty, the defaults from Reset are applied instead.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\" & "DDF", Me.Name & "rbleading", True) = "" Then
                rbleading.Checked = True
                rbselection.Checked = True
                chkbackupsheet.Checked = False
            Else
                For Each c As Control In Me.Controls
                    If TypeOf c Is GroupBox Then
                        For Each ch As CheckBox In c.Controls.OfType(Of CheckBox)()
                            ' A missing value defaults to True for checkboxes and radio buttons,
                            ' an empty string for text boxes and the current value for
                            ' NumericUpDown controls.
                            ch.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\" & "DDF", Me.Name & ch.Name, True)
                        Next
                        For Each RB As RadioButton In c.Controls.OfType(Of RadioButton)()
                            RB.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\" & "DDF", Me.Name & RB.Name, True)
                        Next
                        For Each tb As TextBox In c.Controls.OfType(Of TextBox)()
                            tb.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\" & "DDF", Me.Name & tb.Name, "")
                        Next
                        For Each NU As NumericUpDown In c.Controls.OfType(Of NumericUpDown)()
                            ' The stored number comes back as a string and is converted
                            ' implicitly. Under On Error Resume Next, a value outside the
                            ' control's range is skipped and the current value stays.
                            NU.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\" & "DDF", Me.Name & NU.Name, NU.Value)
                        Next
                    End If
                    If TypeOf c Is CheckBox Then
                        For Each ch As CheckBox In Me.Controls.OfType(Of CheckBox)()
                            ch.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\" & "DDF", Me.Name & ch.Name, True)
                        Next
                    End If

                    If TypeOf c Is RadioButton Then
                        For Each RB As RadioButton In Me.Controls.OfType(Of RadioButton)()
                            RB.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\" & "DDF", Me.Name & RB.Name, True)
                        Next
                    End If

                    If TypeOf c Is TextBox Then
                        For Each tb As TextBox In Me.Controls.OfType(Of TextBox)()
                            tb.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\" & "DDF", Me.Name & tb.Name, "")
                        Next
                    End If

                    If TypeOf c Is NumericUpDown Then
                        For Each NU As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)()
                            NU.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\" & "DDF", Me.Name & NU.Name, NU.Value)
                        Next
                    End If
                Next
            End If
        End If
        If Not settingsKey Is Nothing Then settingsKey.Close()
    End Sub
    Private Sub UCremovespaces_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        'July 21
        On Error Resume Next
        ' PaneChrome.SuppressSave decides when a resize must not be saved. Otherwise every resize
        ' writes the current pane width under a separate key from the option settings.
        If PaneChrome.SuppressSave(Me) Then Return
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCremovespaces", CLng(CTP_remove_spaces.Width))
    End Sub
    'July 21
End Class
