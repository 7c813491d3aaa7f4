' Changes the letter case of text in the selected cells of the active Excel worksheet from a task
' pane. The OK handler picks the target range, checks that it holds non-blank cells and is not
' blocked by protection, narrows it to visible cells, optionally copies the sheet, and then passes
' each area to SafeCellWriter.CleanArea with CaseRule as the per-cell transform. HardenExcel saves
' and suspends application settings before the walk, and SoftenExcel restores them in a Finally
' block, so the two must stay paired. The case flags are fields that the OK handler sets and
' CaseRule reads, so they must be set before CleanArea runs. Control states are saved to and
' loaded from the current user's registry, under value names made of this control's name plus each
' child control's name.
Imports System.Reflection

Public Class UCchangecase
    Dim fnt As System.Drawing.Font
    ''' <summary>
    ''' Set to the instance in the Load handler, so other code can reach the most recently loaded
    ''' pane through this shared field.
    ''' </summary>
    Public Shared f As UCchangecase
    ''' <summary>
    ''' The four case flags are copied from the checkboxes on each OK click. More than one can be
    ''' true, and CaseRule then applies them in sequence: upper, lower, proper, sentence.
    ''' </summary>
    Dim upperCase As Boolean = False
    Dim lowerCase As Boolean = False
    Dim properCase As Boolean = False
    Dim capitalizeCase As Boolean = False

    ''' <summary>
    ''' Any failed lookup (no worksheet, no range, a failed CountA) ends the run without a message.
    ''' Only an all-blank target and a protected sheet show one.
    ''' </summary>
    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Dim xl As Microsoft.Office.Interop.Excel.Application = Globals.ThisAddIn.Application
        Dim sh As Microsoft.Office.Interop.Excel.Worksheet = Nothing
        Try
            ' ActiveSheet can be a chart sheet, and then the cast throws, sh stays Nothing and
            ' nothing happens.
            sh = CType(xl.ActiveSheet, Microsoft.Office.Interop.Excel.Worksheet)
        Catch
        End Try
        If Not sh Is Nothing Then
            Dim used As Microsoft.Office.Interop.Excel.Range = Nothing
            Try
                ' When the selection's address equals the address of the whole grid, as after
                ' selecting the entire sheet, only UsedRange is processed instead of every cell of
                ' the sheet.
                If sh.Range(sh.Cells(1), sh.Cells(sh.Rows.Count, sh.Columns.Count)).Address = xl.ActiveWindow.Selection.address Then
                    used = sh.Range(xl.ActiveSheet.UsedRange.address)
                Else
                    used = sh.Range(xl.ActiveWindow.Selection.address)
                End If
            Catch
            End Try
            If Not used Is Nothing Then
                Dim sel As Long = 0
                Try
                    ' CountA counts non-empty cells. A zero count, or a call that fails and leaves
                    ' sel at 0, means there is nothing to change.
                    sel = CLng(xl.WorksheetFunction.CountA(used))
                Catch
                End Try
                If sel = 0 Then
                    MsgBox(LocalizationService.T("-Please select NON-Blank cells."), MsgBoxStyle.Critical, LocalizationService.T("Change Case"))
                    Exit Sub
                Else
                    ' The flags are cleared before the checkboxes are read, so choices from a
                    ' previous run never carry over.
                    upperCase = False
                    lowerCase = False
                    properCase = False
                    capitalizeCase = False
                    If chktouppercase.Checked = True Then upperCase = True
                    If chktolowercase.Checked = True Then lowerCase = True
                    If chktoprpercase.Checked = True Then properCase = True
                    If chkcapitalizeeachcell.Checked = True Then capitalizeCase = True
                    Dim inter As Microsoft.Office.Interop.Excel.Range = Nothing
                    Try
                        ' Intersecting with UsedRange trims selected whole rows or columns down to
                        ' cells that can hold data. If the selection lies wholly outside the used
                        ' range, inter stays Nothing and the run ends silently.
                        inter = xl.Intersect(used, xl.ActiveSheet.UsedRange)
                    Catch
                    End Try
                    If Not inter Is Nothing Then
                        ' Protection is checked before the backup copy and before any write, so a
                        ' blocked run changes nothing.
                        If SafeCellWriter.IsBlockedByProtection(sh, inter) Then
                            DoseMsgBox(LocalizationService.T("This sheet is protected. Please unprotect it, then try again."), MsgBoxStyle.Critical, LocalizationService.T("Change Case"))
                            Exit Sub
                        End If

                        Dim visibleCells As Microsoft.Office.Interop.Excel.Range = Nothing
                        Try
                            visibleCells = VisibleCellsOf(inter)
                        Catch
                        End Try
                        ' If VisibleCellsOf fails or returns Nothing, the full intersection is
                        ' kept and hidden cells are processed as well.
                        If Not visibleCells Is Nothing Then inter = visibleCells
                        ' The backup is made after every check but before any cell is rewritten,
                        ' so the copy keeps the original text.
                        If chkbackupsheet.Checked = True Then mprocedures.CopySheet()
                        Dim totalCells As Long = 0
                        Try
                            ' This count is the denominator for progress. If it stays 0,
                            ' ShowProgress returns at once and no percentage appears.
                            totalCells = inter.Cells.Count
                        Catch
                        End Try
                        ' The settings are captured before the Try so that the Finally block can
                        ' always hand them back to SoftenExcel.
                        Dim prev As ExcelState = HardenExcel(xl)
                        ' Clearing the cancel flag keeps a cancel from an earlier run from
                        ' stopping this one at its first area.
                        mprocedures.get_out = False
                        Try
                            UpdateLabel(LocalizationService.T("Preparing..."))
                            Dim cellsDone As Long = 0
                            Dim lastPct As Integer = 0
                            For Each a As Microsoft.Office.Interop.Excel.Range In inter.Areas
                                ScanKeyboard("")
                                ' The cancel flag is tested before and after each area, so
                                ' cancelling stops between areas.
                                If mprocedures.get_out = True Then Exit For
                                ' CaseRule decides each cell's new value. The lambda turns the
                                ' reported count into a percentage against totalCells, and because
                                ' it captures lastPct, the 5-point throttle carries across areas.
                                SafeCellWriter.CleanArea(a, AddressOf CaseRule,
                                          False, False, False,
                                          cellsDone,
                                          Sub(done) ShowProgress(done, totalCells, lastPct))
                                If mprocedures.get_out = True Then Exit For
                            Next
                        Catch ex As Exception
                            MsgBox(LocalizationService.T("Error:") & ex.Message, MsgBoxStyle.Critical, LocalizationService.T("Change Case"))
                        Finally
                            ' This runs on success, error and cancel alike, so the label is hidden
                            ' and Excel's settings are restored every time.
                            HideLabel()
                            SoftenExcel(xl, prev)
                        End Try
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' All five settings are read before any is changed. If a read throws, no setting is changed,
    ''' and the fields not yet read keep their default values.
    ''' </summary>
    Private Function HardenExcel(xl As Object) As ExcelState
        Dim prev As ExcelState = Nothing
        Try
            prev.EnableEvents = CBool(xl.EnableEvents)
            prev.Calculation = CInt(xl.Calculation)
            prev.ScreenUpdating = CBool(xl.ScreenUpdating)
            prev.DisplayAlerts = CBool(xl.DisplayAlerts)
            prev.Cursor = CInt(xl.Cursor)
            xl.EnableEvents = False
            ' Manual calculation and disabled events stop Excel from recalculating and from
            ' raising change events after each written cell.
            xl.Calculation = Microsoft.Office.Interop.Excel.XlCalculation.xlCalculationManual
            xl.ScreenUpdating = False
            xl.DisplayAlerts = False
            xl.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlWait
        Catch
        End Try
        Return prev
    End Function

    ''' <summary>
    ''' Writes back the values captured by HardenExcel. Restoring automatic calculation lets Excel
    ''' recalculate the edited cells. A write that throws skips the writes after it.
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
    ''' Holds the application settings as they were before the run, for SoftenExcel to restore.
    ''' </summary>
    Private Structure ExcelState
        Public EnableEvents As Boolean
        Public Calculation As Microsoft.Office.Interop.Excel.XlCalculation
        Public ScreenUpdating As Boolean
        Public DisplayAlerts As Boolean
        Public Cursor As Microsoft.Office.Interop.Excel.XlMousePointer
    End Structure

    Private Sub UpdateLabel(text As String)
        Try
            Label5.Visible = True
            Label5.Text = text
            ' Refresh forces a repaint, because the UI thread stays busy in the cell loop and
            ' would not otherwise paint the label.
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
    ''' Shows progress in steps of at least 5 points. For example, with a total of 200 and lastPct
    ''' at 5, current 23 gives 23*100\200 = 11, which is 6 points on, so the label shows 11 and
    ''' lastPct becomes 11.
    ''' </summary>
    Private Sub ShowProgress(current As Long, total As Long, ByRef lastPct As Integer)
        If total <= 0 Then Exit Sub
        ' Integer division truncates, so 199 of 200 shows 99. The label reaches 100 only when
        ' every cell has been counted, and the pct = 100 test always shows that final step.
        Dim pct As Integer = CInt(current * 100 \ total)
        If pct - lastPct >= 5 OrElse pct = 100 Then
            UpdateLabel(CStr(pct) & LocalizationService.T(" % (Press 'ESC' to cancel)"))
            lastPct = pct
        End If
    End Sub


    ''' <summary>
    ''' Returns True only when the text actually changes, with the new text in result. Non-string
    ''' values, empty strings, and text that parses as a number or as a date under the current
    ''' culture are left untouched.
    ''' </summary>
    Private Function CaseRule(ctx As CellContext, ByRef result As Object) As Boolean
        If Not TypeOf ctx.Value Is String Then Return False
        Dim s As String = CStr(ctx.Value)
        If s.Length = 0 OrElse IsNumeric(s) OrElse IsDate(s) Then
            Return False
        End If
        Dim result2 As String = s
        ' With upper and proper both checked, "hello WORLD" becomes "HELLO WORLD" and then "Hello
        ' World", because the later step works on the earlier step's output.
        If upperCase = True Then
            result2 = UCase(result2)
        End If

        If lowerCase = True Then
            result2 = LCase(result2)
        End If

        If properCase = True Then
            result2 = StrConv(result2, vbProperCase)
        End If

        If capitalizeCase = True Then
            result2 = SafeCellWriter.ToSentenceCase(result2)
        End If
        result = result2
        ' Because the comparison is ordinal, a change in case alone counts as a change, while
        ' "abc" under lowercase returns False.
        Return Not String.Equals(result2, s, StringComparison.Ordinal)
    End Function

    ''' <summary>
    ''' Pressing Enter on any of the four case checkboxes runs the same OK handler as the button.
    ''' </summary>
    Private Sub chktouppercase_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chktouppercase.KeyDown
        On Error Resume Next
        If (e.KeyCode = Keys.Enter) Then
            btnok_Click(Nothing, EventArgs.Empty)
        End If
    End Sub

    Private Sub chktolowercase_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chktolowercase.KeyDown
        On Error Resume Next
        If (e.KeyCode = Keys.Enter) Then
            btnok_Click(Nothing, EventArgs.Empty)
        End If
    End Sub

    Private Sub chktoprpercase_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chktoprpercase.KeyDown
        On Error Resume Next
        If (e.KeyCode = Keys.Enter) Then
            btnok_Click(Nothing, EventArgs.Empty)
        End If
    End Sub

    Private Sub chkcapitalizeeachcell_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkcapitalizeeachcell.KeyDown
        On Error Resume Next
        If (e.KeyCode = Keys.Enter) Then
            btnok_Click(Nothing, EventArgs.Empty)
        End If
    End Sub

    Private Sub UCchangecase_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        f = Me
        ' Localization is applied before the stored settings are loaded, so the loaded values are
        ' what the user sees.
        LocalizationService.Instance.ApplyTo(Me)
        LoadRememberedSettings()
    End Sub

    Private Sub LoadRememberedSettings()
        On Error Resume Next
        ' Stored values are read only when the settings key already exists. Otherwise the
        ' designer's defaults stay in place.
        Dim rk As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        If Not rk Is Nothing Then
            ' If the stored value for the uppercase box equals an empty string, the reset defaults
            ' are applied (uppercase on, backup off) instead of the stored values.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + "chktouppercase", True) = "" Then
                chktouppercase.Checked = True
                chkbackupsheet.Checked = False
            Else
                ' Covers controls placed directly on the pane and those one level down inside a
                ' GroupBox. A missing value defaults to True for check and radio boxes, an empty
                ' string for text boxes, and the current value for numeric boxes.
                For Each ctl As Control In Me.Controls
                    If TypeOf ctl Is GroupBox Then
                        For Each cb As CheckBox In ctl.Controls.OfType (Of CheckBox)()
                            cb.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + cb.Name, True))
                        Next
                        For Each cb As RadioButton In ctl.Controls.OfType (Of RadioButton)()
                            cb.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + cb.Name, True))
                        Next
                        For Each txt As TextBox In ctl.Controls.OfType (Of TextBox)()
                            txt.Text = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txt.Name, ""))
                        Next
                        For Each txt As NumericUpDown In ctl.Controls.OfType (Of NumericUpDown)()
                            txt.Value = CDec(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txt.Name, txt.Value))
                        Next
                    End If
                    If TypeOf ctl Is CheckBox Then
                        For Each cb As CheckBox In Me.Controls.OfType (Of CheckBox)()
                            cb.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + cb.Name, True))
                        Next
                    End If
                    If TypeOf ctl Is RadioButton Then
                        For Each cb As RadioButton In Me.Controls.OfType (Of RadioButton)()
                            cb.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + cb.Name, True))
                        Next
                    End If
                    If TypeOf ctl Is TextBox Then
                        For Each txt As TextBox In Me.Controls.OfType (Of TextBox)()
                            txt.Text = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txt.Name, ""))
                        Next
                    End If
                    If TypeOf ctl Is NumericUpDown Then
                        For Each txt As NumericUpDown In Me.Controls.OfType (Of NumericUpDown)()
                            txt.Value = CDec(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txt.Name, txt.Value))
                        Next
                    End If
                Next
            End If
            ' The key opened above is used only to test that it exists. The reads go through
            ' My.Computer.Registry by full path.
            rk.Close()
        End If
    End Sub

    Private Sub UCchangecase_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        On Error Resume Next
        If PaneChrome.SuppressSave(Me) Then Return
        ' Saves the width of CTP_changecase under a separate key on every resize, unless
        ' PaneChrome.SuppressSave returns True for this pane.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCchangecase", CLng(CTP_changecase.Width))
    End Sub

    ''' <summary>
    ''' Creates the key first so that the writes have a target. The value names must match the ones
    ''' LoadRememberedSettings reads, so renaming a control loses its stored setting.
    ''' </summary>
    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF").Close()
        Dim rk As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        rk.Close()
        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is GroupBox Then
                For Each cb As CheckBox In ctl.Controls.OfType (Of CheckBox)()
                    ' SetValue stores a Boolean as its string form, such as "True", and CBool in
                    ' LoadRememberedSettings turns it back into a Boolean.
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + cb.Name, cb.Checked)
                Next
                For Each cb As RadioButton In ctl.Controls.OfType (Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + cb.Name, cb.Checked)
                Next
                For Each txt As TextBox In ctl.Controls.OfType (Of TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txt.Name, txt.Text)
                Next
                For Each txt As NumericUpDown In ctl.Controls.OfType (Of NumericUpDown)()
                    ' A Decimal is stored as its string form, and CDec on load parses it back.
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txt.Name, txt.Value)
                Next
            End If
            If TypeOf ctl Is CheckBox Then
                For Each cb As CheckBox In Me.Controls.OfType (Of CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + cb.Name, cb.Checked)
                Next
            End If
            If TypeOf ctl Is RadioButton Then
                For Each cb As RadioButton In Me.Controls.OfType (Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + cb.Name, cb.Checked)
                Next
            End If
            If TypeOf ctl Is TextBox Then
                For Each txt As TextBox In Me.Controls.OfType (Of TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txt.Name, txt.Text)
                Next
            End If
            If TypeOf ctl Is NumericUpDown Then
                For Each txt As NumericUpDown In Me.Controls.OfType (Of NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txt.Name, txt.Value)
                Next
            End If
        Next
    End Sub

    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next
        ' The form goes back to its defaults first, and then every stored value for this pane is
        ' deleted.
        chktouppercase.Checked = True
        chkbackupsheet.Checked = False
        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is GroupBox Then
                For Each cb As Control In ctl.Controls.OfType (Of Control)()
                    With My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                        ' DeleteValue throws when the name is missing. On Error Resume Next then
                        ' moves on to Close and the next control.
                        .DeleteValue(Me.Name + cb.Name)
                        .Close()
                    End With
                Next
            End If
            For Each cb As Control In Me.Controls.OfType (Of Control)()
                With My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                    .DeleteValue(Me.Name + cb.Name)
                    .Close()
                End With
            Next
        Next
    End Sub

    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown
        On Error Resume Next
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' A left click opens the context menu at the pointer, which gives access to the
            ' remember, reset and help items.
            ContextMenuStrip1.Show(btnslide, e.Location)
        End If
    End Sub


    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        On Error Resume Next
        ' Opens the help page through mprocedures.Navigate1, and any error is ignored.
        mprocedures.Navigate1("https://symetra.com/excel-change-case/")
    End Sub

End Class
