' Inserts blocks of empty rows or columns at a fixed spacing inside the part of the active sheet's
' selection that overlaps the used range. The click handler clips the selection, saves and
' suspends Excel's events, recalculation, screen updating and cursor, runs the row or column
' routine, then restores those settings in a Finally block. Both routines work from the last
' insertion point back to the first, poll the keyboard and the shared get_out flag so the user can
' cancel, and report throttled progress in Label5. Control values can be saved to and reloaded
' from the current user's registry under the pane name plus control name.
Imports Excel = Microsoft.Office.Interop.Excel

Public Class UCinsertempty
    Private fnt As System.Drawing.Font
    ''' <summary>
    ''' Set to the running instance when the pane loads, so other code can reach it through the
    ''' class.
    ''' </summary>
    Public Shared f As UCinsertempty

    Private Sub btninsert_Click(sender As System.Object, e As System.EventArgs) Handles btninsert.Click

        Dim xl As Excel.Application = Globals.ThisAddIn.Application
        Dim ws As Excel.Worksheet = xl.ActiveSheet
        Dim c As Excel.Range = Nothing
        Try
            ' The selection's address is rebuilt as a range on the active sheet. If the selection
            ' has no address, the late-bound call throws and c stays Nothing.
            c = ws.Range(xl.ActiveWindow.Selection.address)
        Catch
        End Try
        If c Is Nothing Then Exit Sub
        Dim r As Excel.Range = Nothing
        Try
            ' Clipping to the used range stops a whole-column selection from producing insertions
            ' down to the sheet's last row. For example, selecting column A with a used range of
            ' A1:A20 gives A1:A20. Intersect returns Nothing when the two do not overlap.
            r = xl.Intersect(c, ws.UsedRange)
        Catch
        End Try
        If r Is Nothing Then Exit Sub

        Dim prev As ExcelState = HardenExcel(xl)
        ' get_out is cleared so a cancel left over from an earlier run does not end this run on
        ' its first pass.
        get_out = False
        Try
            If rrows.Checked = True Then
                InsertEmptyRows(ws, r)
            ElseIf rcolumns.Checked = True Then
                InsertEmptyColumns(ws, r)
            End If
        Finally
            ' The restore sits in Finally so Excel gets its settings back even when an insert
            ' routine throws.
            SoftenExcel(xl, prev)
            Try : Label5.Visible = False : Catch : End Try
        End Try
    End Sub

    ''' <summary>
    ''' Snapshot of the four application settings that HardenExcel changes and SoftenExcel puts
    ''' back.
    ''' </summary>
    Private Structure ExcelState
        Dim EnableEvents As Boolean
        Dim Calculation As Excel.XlCalculation
        Dim ScreenUpdating As Boolean
        Dim Cursor As Excel.XlMousePointer
    End Structure

    ''' <summary>
    ''' All four settings are read before any is changed, so the snapshot holds the user's values.
    ''' Late binding through Object lets CInt feed the enum fields.
    ''' </summary>
    Private Function HardenExcel(xl As Object) As ExcelState
        HardenExcel = Nothing
        Try
            HardenExcel.EnableEvents = CBool(xl.EnableEvents)
            HardenExcel.Calculation = CInt(xl.Calculation)
            HardenExcel.ScreenUpdating = CBool(xl.ScreenUpdating)
            HardenExcel.Cursor = CInt(xl.Cursor)

            xl.EnableEvents = False
            xl.Calculation = Excel.XlCalculation.xlCalculationManual
            xl.ScreenUpdating = False
            xl.Cursor = Excel.XlMousePointer.xlWait
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Errors are swallowed so restoring never throws out of the caller's Finally block. A failure
    ''' on one assignment skips the assignments after it.
    ''' </summary>
    Private Sub SoftenExcel(xl As Object, prev As ExcelState)
        Try
            xl.EnableEvents = prev.EnableEvents
            xl.Calculation = prev.Calculation
            xl.ScreenUpdating = prev.ScreenUpdating
            xl.Cursor = prev.Cursor
        Catch
        End Try
    End Sub

    Private Sub UpdateLabel(text As String)
        Try
            Label5.Visible = True
            Label5.Text = text
            ' Refresh forces an immediate repaint, because the insert loop keeps the UI thread
            ' busy.
            Label5.Refresh()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Progress is shown only after a rise of at least 5 points or on reaching 100. With total 40,
    ''' pct runs 2, 5, 7, 10…, so 5 and 10 are shown and 2 and 7 are not. The total guard prevents a
    ''' division by zero.
    ''' </summary>
    Private Sub ShowProgress(current As Long, total As Long, ByRef lastShownPct As Integer)
        If total <= 0 Then Exit Sub
        Dim pct As Integer = CInt(current * 100L \ total)
        If pct - lastShownPct >= 5 OrElse pct = 100 Then
            UpdateLabel(CStr(pct) + " % (Press 'ESC' to cancel)")
            lastShownPct = pct
        End If
    End Sub

    Private Sub InsertEmptyRows(ws As Excel.Worksheet, c As Excel.Range)
        Dim interval As Long = Convert.ToInt64(UDinterval.Value)
        Dim lines As Long = Convert.ToInt64(UDrows.Value)
        ' UDinterval gives the spacing and UDrows the block size. The column routine reads the
        ' same two controls.
        If interval < 1 OrElse lines < 1 Then Exit Sub
        Dim r0 As Long = c.Row
        Dim k As Long = c.Rows.Count \ interval
        ' The routine exits when the range has fewer rows than the interval.
        If k < 1 Then Exit Sub

        UpdateLabel("Inserting rows...")
        Dim lastShownPct As Integer = 0
        For zz As Long = k To 1 Step -1
            ' After a cancel, the lower blocks already inserted stay in place and the upper ones
            ' are never added.
            ScanKeyboard("")
            If get_out Then Exit For
            Dim i_index As Long = r0 + zz * interval
            ' A failed insert is skipped and the loop moves on to the next position.
            Try : ws.Range(ws.Rows(i_index), ws.Rows(i_index + lines - 1)).Insert() : Catch : End Try
            ' k - zz + 1 counts the finished passes upward from 1 to k.
            ShowProgress(k - zz + 1, k, lastShownPct)
        Next
        UpdateLabel("Finalizing...")
    End Sub

    Private Sub InsertEmptyColumns(ws As Excel.Worksheet, c As Excel.Range)
        Dim interval As Long = Convert.ToInt64(UDinterval.Value)
        Dim lines As Long = Convert.ToInt64(UDrows.Value)
        If interval < 1 OrElse lines < 1 Then Exit Sub
        Dim c0 As Long = c.Column
        Dim k As Long = c.Columns.Count \ interval
        If k < 1 Then Exit Sub

        UpdateLabel("Inserting columns...")
        Dim lastShownPct As Integer = 0
        For zz As Long = k To 1 Step -1
            ScanKeyboard("")
            If get_out Then Exit For
            Dim i_index As Long = c0 + zz * interval
            Try : ws.Range(ws.Columns(i_index), ws.Columns(i_index + lines - 1)).Insert() : Catch : End Try
            ShowProgress(k - zz + 1, k, lastShownPct)
        Next
        UpdateLabel("Finalizing...")
    End Sub

    ''' <summary>
    ''' CType raises InvalidCastException when the argument is not an Excel Range.
    ''' </summary>
    Public Function TXT2RNG(text) As Object
        TXT2RNG = CType(text, Excel.Range)
    End Function

    Private Sub UCinsertempty_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        f = Me
        ' Localization is applied before the saved values are loaded, so settings are restored on
        ' top of the translated controls.
        LocalizationService.Instance.ApplyTo(Me)
        LoadRememberedSettings()
    End Sub

    Private Sub LoadRememberedSettings()
        ' Any failed registry read or invalid assignment skips only that statement.
        On Error Resume Next
        Dim key As Microsoft.Win32.RegistryKey
        Dim keyPath = "Software\Symetra\Dose for Excel\Settings\DDF"
        key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(keyPath, True)
        If key IsNot Nothing Then
            ' Defaults are applied when the stored rrows value compares equal to an empty string.
            ' Otherwise each control is read back, falling back to True, empty text or its current
            ' number when its value is absent.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" + keyPath, Me.Name + "rrows", True) = "" Then
                rrows.Checked = True
                UDinterval.Value = 1
                rcolumns.Checked = False
                UDrows.Value = 1
            Else
                ' Only top-level controls and the direct children of group boxes are visited.
                ' Finding a top-level control of a type reloads every top-level control of that
                ' type.
                For Each c As Control In Me.Controls
                    If TypeOf c Is GroupBox Then
                        For Each a As CheckBox In c.Controls.OfType(Of CheckBox)
                            a.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" + keyPath, Me.Name + a.Name, True)
                        Next
                        For Each a As RadioButton In c.Controls.OfType(Of RadioButton)
                            a.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" + keyPath, Me.Name + a.Name, True)
                        Next
                        For Each a As TextBox In c.Controls.OfType(Of TextBox)
                            a.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" + keyPath, Me.Name + a.Name, "")
                        Next
                        For Each a As NumericUpDown In c.Controls.OfType(Of NumericUpDown)
                            ' A stored number outside the control's Minimum..Maximum raises an
                            ' error that Resume Next skips, leaving the current value.
                            a.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" + keyPath, Me.Name + a.Name, a.Value)
                        Next
                    End If
                    If TypeOf c Is CheckBox Then
                        For Each a As CheckBox In Me.Controls.OfType(Of CheckBox)
                            a.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" + keyPath, Me.Name + a.Name, True)
                        Next
                    End If
                    If TypeOf c Is RadioButton Then
                        For Each a As RadioButton In Me.Controls.OfType(Of RadioButton)
                            a.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" + keyPath, Me.Name + a.Name, True)
                        Next
                    End If
                    If TypeOf c Is TextBox Then
                        For Each a As TextBox In Me.Controls.OfType(Of TextBox)
                            a.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" + keyPath, Me.Name + a.Name, "")
                        Next
                    End If
                    If TypeOf c Is NumericUpDown Then
                        For Each a As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)
                            a.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" + keyPath, Me.Name + a.Name, a.Value)
                        Next
                    End If
                Next
            End If
            key.Close()
        End If
    End Sub

    Private Sub UCinsertempty_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        On Error Resume Next
        If Not PaneChrome.SuppressSave(Me) Then
            ' Saves the pane width under a separate settings key unless PaneChrome.SuppressSave
            ' blocks it for this pane.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCinsertempty", CLng(CTP_insertempty.Width))
        End If
    End Sub

    Private Sub btnslide_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles btnslide.MouseDown
        If e.Button = MouseButtons.Left Then
            ' A left click opens the settings menu at the point that was clicked.
            ContextMenuStrip1.Show(btnslide, e.Location)
        End If
    End Sub

    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next
        ' The key is created first so the SetValue calls below have somewhere to write. The value
        ' names match those LoadRememberedSettings reads.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF").Close()
        Dim key As Microsoft.Win32.RegistryKey
        Dim keyPath = "Software\Symetra\Dose for Excel\Settings\DDF"
        key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(keyPath, True)
        key.Close()
        For Each c As Control In Me.Controls
            If TypeOf c Is GroupBox Then
                For Each a As CheckBox In c.Controls.OfType(Of CheckBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" + keyPath, Me.Name + a.Name, a.Checked)
                Next
                For Each a As RadioButton In c.Controls.OfType(Of RadioButton)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyPath, Me.Name & a.Name, a.Checked)
                Next
                For Each a As TextBox In c.Controls.OfType(Of TextBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyPath, Me.Name & a.Name, a.Text)
                Next
                For Each a As NumericUpDown In c.Controls.OfType(Of NumericUpDown)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyPath, Me.Name & a.Name, a.Value)
                Next
            End If
            If TypeOf c Is CheckBox Then
                For Each a As CheckBox In Me.Controls.OfType(Of CheckBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyPath, Me.Name & a.Name, a.Checked)
                Next
            End If
            If TypeOf c Is RadioButton Then
                For Each a As RadioButton In Me.Controls.OfType(Of RadioButton)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyPath, Me.Name & a.Name, a.Checked)
                Next
            End If
            If TypeOf c Is TextBox Then
                For Each a As TextBox In Me.Controls.OfType(Of TextBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyPath, Me.Name & a.Name, a.Text)
                Next
            End If
            If TypeOf c Is NumericUpDown Then
                For Each a As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyPath, Me.Name & a.Name, a.Value)
                Next
            End If
        Next
    End Sub

    Private Sub ResetToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next
        ' The defaults are set first, then each control's stored value is deleted. DeleteValue
        ' throws ArgumentException for an absent name, and Resume Next skips it.
        rrows.Checked = True
        UDinterval.Value = 1
        rcolumns.Checked = False
        UDrows.Value = 1
        Dim key As Microsoft.Win32.RegistryKey
        For Each c As Control In Me.Controls
            If TypeOf c Is GroupBox Then
                For Each a As Control In c.Controls.OfType(Of Control)
                    key = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                    key.DeleteValue(Me.Name + a.Name)
                    key.Close()
                Next
            End If
            ' This loop runs once for each top-level control, so later passes hit names that are
            ' already deleted and skip them.
            For Each a As Control In Me.Controls.OfType(Of Control)
                key = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                key.DeleteValue(Me.Name + a.Name)
                key.Close()
            Next
        Next
    End Sub

    Private Sub rrows_CheckedChanged(sender As Object, e As EventArgs) Handles rrows.CheckedChanged
        ' The block-size label follows the mode, because UDrows counts columns when rcolumns is
        ' chosen.
        If rrows.Checked Then
            Label2.Text = LocalizationService.T("Rows:")
        Else
            Label2.Text = LocalizationService.T("Columns:")
        End If
    End Sub

    Private Sub UDinterval_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UDinterval.LostFocus
        On Error Resume Next
        ' Empty or non-numeric text is reset to 1 when focus leaves, so the insert routines read a
        ' number.
        If Not IsNumeric(UDinterval.Text) Or UDinterval.Text = vbNullString Then UDinterval.Text = "1"
    End Sub

    Private Sub UDrows_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UDrows.LostFocus
        On Error Resume Next
        If Not IsNumeric(UDrows.Text) Or UDrows.Text = vbNullString Then UDrows.Text = "1"
    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        ' Help opens the command's web page through mprocedures.Navigate1.
        mprocedures.Navigate1("https://symetra.com/excel-insert-empty/")
    End Sub
End Class
