''' <summary>
''' A task-pane control that reorders the worksheets of Excel's active workbook by sheet name as
''' text, by sheet name read as a date, or by the order of one of the application's custom lists.
''' Load fills the custom-list dropdown and then restores saved control states from the current
''' user's registry. The OK button, or Enter on any option checkbox, copies the direction checkboxes
''' into the class flags and performs the moves, running each checked mode in turn: name, then date,
''' then custom list. A context menu saves or resets the remembered settings, and the pane width is
''' written to the registry on resize.
''' </summary>
Public Class UCsortsheets
    Dim fnt As Font
    ''' <summary>
    ''' Set to the loaded instance in UCsortsheets_Load, so other code can reach this pane through
    ''' the class.
    ''' </summary>
    Public Shared f As UCsortsheets
    ''' <summary>
    ''' Refreshed from the direction checkboxes at the start of every btnok_Click and read only
    ''' within that call.
    ''' </summary>
    Dim alphaAscending As Boolean = False, alphaDescending As Boolean = False
    Dim dateAscending As Boolean = False, dateDescending As Boolean = False
    ''' <summary>
    ''' Count of custom-list entries found as sheets so far, which is also the position the next
    ''' found sheet is moved to.
    ''' </summary>
    Dim dd As Integer
    ''' <summary>
    ''' Builds one custom list as comma-joined text during Load and is emptied after each list.
    ''' </summary>
    Dim de As String
    Private Sub btnok_Click(sender As Object, e As EventArgs) Handles btnok.Click
        ' Any failing Move or date conversion is skipped and the loop carries on, so the restore
        ' steps at the end of this method still run.
        On Error Resume Next
        ' Alerts, events and automatic calculation are turned off so that each Move does not fire
        ' workbook handlers or trigger a recalculation. They are restored at the end.
        Globals.ThisAddIn.Application.DisplayAlerts = False
        Globals.ThisAddIn.Application.EnableEvents = False
        ' The prior mode is saved so it can be put back as it was, rather than forcing automatic
        ' calculation afterwards.
        Dim prevCalc As Microsoft.Office.Interop.Excel.XlCalculation = Globals.ThisAddIn.Application.Calculation
        Globals.ThisAddIn.Application.Calculation = Microsoft.Office.Interop.Excel.XlCalculation.xlCalculationManual

        ' Ascending is tested before descending in both sorts, so if both boxes of a pair are
        ' checked, ascending wins.
        If chkalphaascending.Checked Then
            alphaAscending = True
        Else
            alphaAscending = False
        End If
        If chkalphadescending.Checked Then
            alphaDescending = True
        Else
            alphaDescending = False
        End If
        If chkdateascending.Checked Then
            dateAscending = True
        Else
            dateAscending = False
        End If
        If chkdatedescending.Checked Then
            dateDescending = True
        Else
            dateDescending = False
        End If
        If chkalphanumeric.Checked Then
            ' Bubble sort over sheet positions: each inner pass compares neighbours j and j+1 and
            ' moves j after j+1 when they are out of order, which swaps them. Example with C, A,
            ' B: the first pass gives A C B, then A B C. Count passes are enough to finish any
            ' order.
            For i As Integer = 1 To Globals.ThisAddIn.Application.Sheets.Count
                For j = 1 To Globals.ThisAddIn.Application.Sheets.Count - 1
                    If alphaAscending Then
                        ' UCase makes the comparison ignore case. Names are compared character by
                        ' character, so Sheet10 sorts before Sheet2.
                        If UCase(Globals.ThisAddIn.Application.Sheets(j).Name) > UCase(Globals.ThisAddIn.Application.Sheets(j + 1).Name) Then
                            Globals.ThisAddIn.Application.Sheets(j).Move(after:=Globals.ThisAddIn.Application.Sheets(j + 1))
                        End If
                    ElseIf alphaDescending Then
                        ' Only the comparison is reversed; a swap still moves sheet j one place to
                        ' the right.
                        If UCase(Globals.ThisAddIn.Application.Sheets(j).Name) < UCase(Globals.ThisAddIn.Application.Sheets(j + 1).Name) Then
                            Globals.ThisAddIn.Application.Sheets(j).Move(after:=Globals.ThisAddIn.Application.Sheets(j + 1))
                        End If
                    End If
                Next
            Next
        End If
        If chkdate.Checked Then
            ' Same adjacent-swap passes as the name sort, with names compared as dates.
            For i As Integer = 1 To Globals.ThisAddIn.Application.Sheets.Count
                For j = 1 To Globals.ThisAddIn.Application.Sheets.Count - 1
                    If dateAscending Then
                        ' CDate parses each sheet name as a date. A sheet whose name does not
                        ' parse moves after the dated sheets, in both orders.
                        If IsDate(Globals.ThisAddIn.Application.Sheets(j + 1).Name) AndAlso (Not IsDate(Globals.ThisAddIn.Application.Sheets(j).Name) OrElse CDate(Globals.ThisAddIn.Application.Sheets(j).Name) > CDate(Globals.ThisAddIn.Application.Sheets(j + 1).Name)) Then
                            Globals.ThisAddIn.Application.Sheets(j).Move(after:=Globals.ThisAddIn.Application.Sheets(j + 1))
                        End If
                    ElseIf dateDescending Then
                        ' Only the date comparison flips; the test that sends undated sheets to
                        ' the end is the same as in the ascending branch.
                        If IsDate(Globals.ThisAddIn.Application.Sheets(j + 1).Name) AndAlso (Not IsDate(Globals.ThisAddIn.Application.Sheets(j).Name) OrElse CDate(Globals.ThisAddIn.Application.Sheets(j).Name) < CDate(Globals.ThisAddIn.Application.Sheets(j + 1).Name)) Then
                            Globals.ThisAddIn.Application.Sheets(j).Move(after:=Globals.ThisAddIn.Application.Sheets(j + 1))
                        End If
                    End If
                Next
            Next
        End If
        ' The dropdown text holds the entries of one list joined by commas, as built in Load.
        If cBasedOnCustomList.Checked And cCustomLists.Text <> "" Then
            Dim result() As String = New String(10) {}
            Array.Clear(result, 0, result.Length)
            ' Split replaces the array allocated above. Entries keep any spaces around them, and
            ' each is then looked up as a sheet name exactly as written.
            result = Split(cCustomLists.Text, ",")
            dd = 0
            ' Found entries are packed at the front in list order. Example: Jan,Feb,Mar all
            ' present puts Jan before sheet 1, Feb after sheet 1 and Mar after sheet 2, giving
            ' positions 1, 2 and 3. Sheets not named in the list follow them in their previous
            ' relative order.
            For Each word As String In result
                If WorksheetExists(word) = True Then
                    dd = dd + 1
                End If
                ' An entry with no matching sheet leaves dd unchanged; when dd is already 1 or
                ' more, its Move call then fails on Sheets(word) and On Error Resume Next skips
                ' it.
                If dd = 1 Then
                    Globals.ThisAddIn.Application.Sheets(word).Move(before:=Globals.ThisAddIn.Application.Sheets(1))
                End If
                If dd > 1 Then
                    Globals.ThisAddIn.Application.Sheets(word).Move(after:=Globals.ThisAddIn.Application.Sheets(dd - 1))
                End If
            Next word
        End If
        ' Restores the state changed at the top of the method, including the calculation mode
        ' saved before the sort.
        Globals.ThisAddIn.Application.DisplayAlerts = True
        Globals.ThisAddIn.Application.Calculation = prevCalc
        Globals.ThisAddIn.Application.EnableEvents = True
    End Sub
    Public Function WorksheetExists(shtName As String) As Boolean
        ' Asks Excel whether 'name'!A1 resolves in the active workbook. Quotes inside the name are
        ' doubled to escape them in the quoted reference, so It's becomes 'It''s'!A1.
        WorksheetExists = CBool(Globals.ThisAddIn.Application.Evaluate("ISREF('" & Replace(shtName, "'", "''") & "'!A1)"))
    End Function

    ''' <summary>
    ''' Enter on this checkbox, and on each of the other option checkboxes below, runs the sort as
    ''' if OK had been clicked.
    ''' </summary>
    Private Sub chkalphanumeric_KeyDown(sender As Object, e As KeyEventArgs) Handles chkalphanumeric.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnok_Click(Nothing, EventArgs.Empty)
        End If
    End Sub

    Private Sub chkalphaascending_KeyDown(sender As Object, e As KeyEventArgs) Handles chkalphaascending.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnok_Click(Nothing, EventArgs.Empty)
        End If
    End Sub

    Private Sub chkalphadescending_KeyDown(sender As Object, e As KeyEventArgs) Handles chkalphadescending.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnok_Click(Nothing, EventArgs.Empty)
        End If
    End Sub
    Private Sub chkdate_KeyDown(sender As Object, e As KeyEventArgs) Handles chkdate.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnok_Click(Nothing, EventArgs.Empty)
        End If
    End Sub

    Private Sub chkdateascending_KeyDown(sender As Object, e As KeyEventArgs) Handles chkdateascending.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnok_Click(Nothing, EventArgs.Empty)
        End If
    End Sub

    Private Sub chkdatedescending_KeyDown(sender As Object, e As KeyEventArgs) Handles chkdatedescending.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnok_Click(Nothing, EventArgs.Empty)
        End If
    End Sub
    Private Sub cBasedOnCustomList_KeyDown(sender As Object, e As KeyEventArgs) Handles cBasedOnCustomList.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnok_Click(Nothing, EventArgs.Empty)
        End If
    End Sub

    Private Sub UCsortsheets_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        f = Me
        ' Localized text is applied before the dropdown is filled from the workbook application.
        LocalizationService.Instance.ApplyTo(Me)
        cCustomLists.Items.Clear()
        de = ""
        Dim MyResults As Array
        ' Runs from the last custom list down to the first, so the dropdown shows the lists in
        ' reverse index order. Each list becomes one comma-joined entry.
        For i As Integer = Globals.ThisAddIn.Application.CustomListCount To 1 Step -1
            MyResults = Globals.ThisAddIn.Application.GetCustomListContents(i)
            ' The bounds of the returned array are read with LBound and UBound rather than assumed
            ' to start at zero.
            For j = LBound(MyResults) To UBound(MyResults)
                If de <> "" Then
                    de = de & "," & MyResults(j)
                Else
                    de = MyResults(j)
                End If
            Next j
            cCustomLists.Items.Add(de)
            de = ""
        Next
        ' Restored last, after the dropdown items exist.
        LoadRememberedSettings()
    End Sub
    Private Sub LoadRememberedSettings()
        On Error Resume Next
        ' When the settings key is missing, nothing is restored and the designer defaults stay.
        Dim thisKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        If thisKey IsNot Nothing Then
            ' When the value stored for chkalphanumeric compares equal to an empty string, the
            ' same defaults that Reset applies are set instead of restoring each control.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "chkalphanumeric", True) = "" Then
                chkalphanumeric.Checked = True
                chkalphaascending.Checked = True
                chkdateascending.Checked = True
            Else
                ' Restores direct children and the children of group boxes only, each read from a
                ' value named after the form name followed by the control name, the same names the
                ' save handler writes.
                For Each ctrl As Control In Me.Controls
                    If TypeOf ctrl Is GroupBox Then
                        For Each chk As CheckBox In ctrl.Controls.OfType(Of CheckBox)()
                            chk.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, True)
                        Next
                        For Each rdb As RadioButton In ctrl.Controls.OfType(Of RadioButton)()
                            rdb.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rdb.Name, True)
                        Next
                        For Each txt As TextBox In ctrl.Controls.OfType(Of TextBox)()
                            txt.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, "")
                        Next
                        For Each num As NumericUpDown In ctrl.Controls.OfType(Of NumericUpDown)()
                            ' The current value is the default, so a missing entry leaves the
                            ' control unchanged.
                            num.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & num.Name, num.Value)
                        Next
                    End If
                    If TypeOf ctrl Is CheckBox Then
                        ' Each top-level control of a matching type restores every top-level
                        ' control of that type again; the result is the same as restoring them
                        ' once.
                        For Each chk As CheckBox In Me.Controls.OfType(Of CheckBox)()
                            chk.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, True)
                        Next
                    End If
                    If TypeOf ctrl Is RadioButton Then
                        For Each rdb As RadioButton In Me.Controls.OfType(Of RadioButton)()
                            rdb.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rdb.Name, True)
                        Next
                    End If
                    If TypeOf ctrl Is TextBox Then
                        For Each txt As TextBox In Me.Controls.OfType(Of TextBox)()
                            txt.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, "")
                        Next
                    End If
                    If TypeOf ctrl Is NumericUpDown Then
                        For Each num As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)()
                            num.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & num.Name, num.Value)
                        Next
                    End If
                Next
            End If
            thisKey.Close()
        End If
    End Sub
    Private Sub UCsortsheets_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        On Error Resume Next
        ' Skipped while PaneChrome.SuppressSave returns True for this pane.
        If PaneChrome.SuppressSave(Me) = False Then
            ' The width is read from the custom task pane held in mprocedures, not from this
            ' control's own size, and is stored under a separate key named after the pane.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCsortsheets", CLng(mprocedures.CTP_sortsheets.Width))
        End If
    End Sub

    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown
        If (e.Button = System.Windows.Forms.MouseButtons.Left) Then
            ' A left click opens the settings menu at the point that was clicked.
            ContextMenuStrip1.Show(btnslide, e.Location)
        End If
    End Sub

    ''' <summary>
    ''' The key is created here because LoadRememberedSettings restores nothing when the key is missing. Boolean
    ''' values are written as their string form and converted back on restore.
    ''' </summary>
    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next
        Dim thisKey_ = My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF")
        Dim thisKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        ' Walks the controls in the same way as LoadRememberedSettings, so each value written here
        ' is one that method reads back.
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is GroupBox Then
                For Each chk As CheckBox In ctrl.Controls.OfType(Of CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, chk.Checked)
                Next
                For Each rdb As RadioButton In ctrl.Controls.OfType(Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rdb.Name, rdb.Checked)
                Next
                For Each txt As TextBox In ctrl.Controls.OfType(Of TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, txt.Text)
                Next
                For Each num As NumericUpDown In ctrl.Controls.OfType(Of NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & num.Name, num.Value)
                Next
            End If
            If TypeOf ctrl Is CheckBox Then
                For Each chk As CheckBox In Me.Controls.OfType(Of CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, chk.Checked)
                Next
            End If
            If TypeOf ctrl Is RadioButton Then
                For Each rdb As RadioButton In Me.Controls.OfType(Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rdb.Name, rdb.Checked)
                Next
            End If
            If TypeOf ctrl Is TextBox Then
                For Each txt As TextBox In Me.Controls.OfType(Of TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, txt.Text)
                Next
            End If
            If TypeOf ctrl Is NumericUpDown Then
                For Each num As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & num.Name, num.Value)
                Next
            End If
        Next
        ' Both key handles stay open until every value has been written through
        ' My.Computer.Registry.SetValue.
        thisKey_.Close()
        thisKey.Close()
    End Sub

    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next
        ' These defaults match the ones LoadRememberedSettings applies on first run.
        chkalphanumeric.Checked = True
        chkalphaascending.Checked = True
        chkdateascending.Checked = True

        ' Deletes the stored value of each group-box child and each direct child. A value that is
        ' already gone makes DeleteValue raise, and On Error Resume Next skips it, so a partial or
        ' repeated reset still completes.
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is GroupBox Then
                For Each c As Control In ctrl.Controls.OfType(Of Control)()
                    ' The key is reopened and closed for each control it deletes.
                    Dim thisKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                    thisKey.DeleteValue(Me.Name & c.Name)
                    thisKey.Close()
                Next
            End If
            ' This runs once for every top-level control, so the direct children are deleted
            ' repeatedly; only the first pass finds their values.
            For Each c As Control In Me.Controls.OfType(Of Control)()
                Dim thisKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                thisKey.DeleteValue(Me.Name & c.Name)
                thisKey.Close()
            Next
        Next
    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        ' Opens the help page through the shared navigation routine in mprocedures.
        mprocedures.Navigate1("https://symetra.com/excel-sort-sheets/")
    End Sub

    ''' <summary>
    ''' Checking a mode enables its own options and disables the other modes' controls. Unchecking
    ''' changes nothing, so the enabled controls follow the mode that was checked most recently.
    ''' </summary>
    Private Sub chkalphanumeric_CheckedChanged(sender As Object, e As EventArgs) Handles chkalphanumeric.CheckedChanged
        If chkalphanumeric.Checked Then
            GroupBox1.Enabled = True
            cCustomLists.Enabled = False
            GroupBox2.Enabled = False
        End If
    End Sub

    Private Sub chkdate_CheckedChanged(sender As Object, e As EventArgs) Handles chkdate.CheckedChanged
        If chkdate.Checked Then
            GroupBox2.Enabled = True
            cCustomLists.Enabled = False
            GroupBox1.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Enables only the dropdown, whose text the custom-list sort reads in btnok_Click.
    ''' </summary>
    Private Sub cBasedOnCustomList_CheckedChanged(sender As Object, e As EventArgs) Handles cBasedOnCustomList.CheckedChanged
        If cBasedOnCustomList.Checked Then
            cCustomLists.Enabled = True
            GroupBox2.Enabled = False
            GroupBox1.Enabled = False
        End If
    End Sub
End Class
