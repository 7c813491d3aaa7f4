' Shows the cells of one selected worksheet row as a two-column list of header and value in a
' separate form, with a task pane control collecting the header-row options. The OK button and the
' Enter key in the header-row box both run the same build routine, which switches off Excel events
' and automatic calculation while it reads cells and switches them back on at every exit. Control
' states are saved to and restored from per-user registry values named by this control's Name
' followed by each control's Name. Restoring only happens once a save has created the settings
' key; reset deletes those values again.
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Interop
Imports Microsoft.Win32
Public Class UCrowtocol

    ''' <summary>
    ''' Set to this instance when it loads, so other code can reach the live pane; the form built in
    ''' btnok_Click uses its own local variable of the same name and does not touch this field.
    ''' </summary>
    Public Shared f As UCrowtocol

    Private Sub btnok_Click(sender As Object, e As EventArgs) Handles btnok.Click
        ' Events and calculation stay off for the whole read and are restored on both the early
        ' exit and the normal end, so each return path must put back both settings.
        Globals.ThisAddIn.Application.EnableEvents = False
        Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationManual
        Dim r As Excel.Range
        Dim myrow As Integer
        Dim i, j As Long
        Dim newRow(2) As String
        Dim lvicol As ListViewItem
        Dim activesheetname As Excel.Worksheet
        Dim x As Integer
        Dim lastcolumn As Integer
        Dim mybookname As String

        activesheetname = Globals.ThisAddIn.Application.ActiveSheet
        mybookname = Globals.ThisAddIn.Application.ActiveWorkbook.Name
        ' The range is rebuilt from the selection's address on the active sheet, so only cell
        ' selections give a usable range here.
        Dim SelectedRanges As String = Globals.ThisAddIn.Application.ActiveWindow.Selection.address
        r = CType(activesheetname, Excel._Worksheet).Range(SelectedRanges)


        ' Several columns in one row are accepted, but a selection covering two or more rows is
        ' rejected; only r.Row, the first row of the range, is listed.
        If r.Rows.Count <> 1 Then
            MsgBox(LocalizationService.T("Please select one row only."), vbCritical, LocalizationService.T("Row to Column View"))
            Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
            Globals.ThisAddIn.Application.EnableEvents = True
            Exit Sub
        End If

        myrow = r.Row
        ' The loop bound is every column on the sheet; in practice the loop ends early at the
        ' exits below, not at this count.
        lastcolumn = activesheetname.Columns.Count

        Dim f As New frmrowtocol

        Dim srow As Integer = 1
        ' When the header-row box is checked, header names come from this row number; otherwise
        ' row 1 is read.
        srow = UDheaderrow.Value
        f.lvrowtocol.Clear()
        f.lvrowtocol.Columns.Add("Column Header", 200)
        f.lvrowtocol.Columns.Add("Row Cell", 350)

        ' The first list item is a fixed caption row, so the list always holds at least one item
        ' even when no column qualifies.
        newRow(0) = "Column"
        newRow(1) = "Value"
        lvicol = New ListViewItem(newRow)

        f.lvrowtocol.Items.Add(lvicol)

        ' With the header-row box checked, the first empty header cell ends the list: headers
        ' "Name" in A2 and "Age" in B2 with C2 empty and row 5 selected give the caption row, then
        ' ("Name", A5) and ("Age", B5), then stop at column 3.
        For j = 1 To lastcolumn
            If Not chkheaderrow.Checked Then
                ' With the box unchecked, columns whose row-1 cell is empty jump to emptycol and
                ' are listed, and the first non-empty row-1 cell ends the loop.
                If CStr(activesheetname.Cells(1, j).value) = "" Or IsNothing(activesheetname.Cells(1, j).value) Then
                    GoTo emptycol
                Else
                    Exit For
                End If
            Else
                If CStr(activesheetname.Cells(srow, j).value) = "" Or IsNothing(activesheetname.Cells(srow, j).value) Then
                    Exit For
                End If
            End If

emptycol:
            If chkheaderrow.Checked Then
                newRow(0) = activesheetname.Cells(srow, j).value
            Else
                newRow(0) = activesheetname.Cells(1, j).value
            End If
            newRow(1) = activesheetname.Cells(myrow, j).value

            lvicol = New ListViewItem(newRow)
            f.lvrowtocol.Items.Add(lvicol)
        Next

        ' Sizing runs after all items are added so the widths fit the longest header and value.
        f.lvrowtocol.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)


        f.Show()
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
        Globals.ThisAddIn.Application.EnableEvents = True
    End Sub

    Private Sub UCrowtocol_Leave(sender As Object, e As EventArgs) Handles Me.Leave

    End Sub

    Private Sub UCrowtocol_Load(sender As Object, e As EventArgs) Handles Me.Load
        On Error Resume Next
        ' On Error Resume Next means a failure in localization or settings loading is skipped
        ' silently and the pane still appears.
        f = Me
        LocalizationService.Instance.ApplyTo(Me)
        LoadRememberedSettings()
    End Sub

    Private Sub LoadRememberedSettings()
        On Error Resume Next
        Dim reg As RegistryKey
        Dim value As String

        reg = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)

        ' No key means settings were never saved, so the designer defaults are kept.
        If reg Is Nothing Then Exit Sub

        ' An empty stored value for the header-row checkbox falls back to checked with row 1, the
        ' same defaults that reset applies.
        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "" & "chkheaderrow", True) = "" Then
            chkheaderrow.Checked = True
            UDheaderrow.Value = 1
        Else

            ' Controls inside a GroupBox are restored from their own values; for a top-level
            ' control of a matching type, every top-level control of that type is restored again,
            ' once per such control.
            For Each ctl As Control In Me.Controls
                If TypeOf ctl Is GroupBox Then
                    For Each chk As CheckBox In ctl.Controls.OfType(Of CheckBox)
                        chk.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "" & chk.Name, True)
                    Next
                    For Each rd As RadioButton In ctl.Controls.OfType(Of RadioButton)
                        rd.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "" & rd.Name, True)
                    Next

                    For Each txt As TextBox In ctl.Controls.OfType(Of TextBox)
                        txt.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "" & txt.Name, "")
                    Next

                    For Each ud As NumericUpDown In ctl.Controls.OfType(Of NumericUpDown)
                        ' The current value is the fallback, so a missing entry leaves the box
                        ' unchanged; a stored value outside the control's range raises an error
                        ' that On Error Resume Next skips.
                        ud.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "" & ud.Name, ud.Value)
                    Next
                End If

                If TypeOf ctl Is CheckBox Then
                    For Each chk As CheckBox In Me.Controls.OfType(Of CheckBox)
                        chk.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "" & chk.Name, True)
                    Next
                End If


                If TypeOf ctl Is RadioButton Then
                    For Each rd As RadioButton In Me.Controls.OfType(Of RadioButton)
                        rd.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "" & rd.Name, True)
                    Next
                End If

                If TypeOf ctl Is TextBox Then
                    For Each txt As TextBox In Me.Controls.OfType(Of TextBox)
                        txt.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "" & txt.Name, "")
                    Next
                End If


                If TypeOf ctl Is NumericUpDown Then
                    For Each ud As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)
                        ud.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "" & ud.Name, ud.Value)
                    Next
                End If
            Next
        End If

    End Sub

    Private Sub UDheaderrow_KeyDown(sender As Object, e As KeyEventArgs) Handles UDheaderrow.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' Enter in the header-row box runs the same code as the OK button, so the list can be
            ' built without moving to the button.
            btnok_Click(Nothing, EventArgs.Empty)
        End If

    End Sub

    Private Sub UCrowtocol_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        On Error Resume Next
        ' Width saving is skipped while PaneChrome reports saves are suppressed for this pane;
        ' otherwise each resize writes the width of CTP_row_to_col under a separate panes key.
        If PaneChrome.SuppressSave(Me) Then Return
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCrowtocol", CTP_row_to_col.Width)
    End Sub

    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown

        If e.Button = MouseButtons.Left Then
            ' The menu opens at the click point, given relative to the button.
            ContextMenuStrip1.Show(btnslide, e.Location)
        End If
    End Sub

    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next
        Dim reg As RegistryKey

        ' Creating the key here lets LoadRememberedSettings find it on the next load, since LoadRememberedSettings exits when the key
        ' is absent.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF")

        reg = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        ' Mirrors LoadRememberedSettings control by control, so a value saved here is read back
        ' under the same name on the next load.
        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is GroupBox Then
                For Each chk As CheckBox In ctl.Controls.OfType(Of CheckBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "" & chk.Name, chk.Checked)
                Next

                For Each rd As RadioButton In ctl.Controls.OfType(Of RadioButton)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "" & rd.Name, rd.Checked)
                Next

                For Each txt As TextBox In ctl.Controls.OfType(Of TextBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "" & txt.Name, txt.Text)
                Next

                For Each ud As NumericUpDown In ctl.Controls.OfType(Of NumericUpDown)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "" & ud.Name, ud.Value)
                Next

            End If


            If TypeOf ctl Is CheckBox Then
                For Each chk As CheckBox In Me.Controls.OfType(Of CheckBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "" & chk.Name, chk.Checked)
                Next
            End If


            If TypeOf ctl Is RadioButton Then
                For Each rd As RadioButton In Me.Controls.OfType(Of RadioButton)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "" & rd.Name, rd.Checked)
                Next
            End If

            If TypeOf ctl Is TextBox Then
                For Each txt As TextBox In Me.Controls.OfType(Of TextBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "" & txt.Name, txt.Text)
                Next
            End If

            If TypeOf ctl Is NumericUpDown Then
                For Each ud As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "" & ud.Name, ud.Value)
                Next
            End If
        Next

    End Sub

    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next
        ' The defaults are restored on screen first, so the pane is usable even if a deletion
        ' below fails.
        chkheaderrow.Checked = True
        UDheaderrow.Value = 1


        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is GroupBox Then

                ' Deletes the stored value for every child of each GroupBox; a missing value or
                ' key raises an error that On Error Resume Next skips, so the loop continues past
                ' it.
                For Each chk As Control In ctl.Controls.OfType(Of Control)
                    Dim reg As RegistryKey
                    reg = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                    reg.DeleteValue(Me.Name & "" & chk.Name)
                    reg.Close()
                Next
            End If

        Next

        ' Top-level controls get the same deletion, covering controls saved outside any GroupBox.
        For Each chk As Control In Me.Controls.OfType(Of Control)
            Dim reg As RegistryKey
            reg = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
            reg.DeleteValue(Me.Name & "" & chk.Name)
            reg.Close()
        Next
    End Sub

    Private Sub UDheaderrow_LostFocus(sender As Object, e As EventArgs) Handles UDheaderrow.LostFocus
        On Error Resume Next
        ' Numeric or empty text is left as typed; any other text is replaced with "1", the same
        ' default that reset uses.
        If IsNumeric(UDheaderrow.Text) Or UDheaderrow.Text = Nothing Then

        Else
            UDheaderrow.Text = "1"
            Exit Sub
        End If
    End Sub

    Private Sub UDheaderrow_ValueChanged(sender As Object, e As EventArgs) Handles UDheaderrow.ValueChanged
    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        Call Navigate1("https://help.example/excel-row-to-column-view/")
    End Sub


End Class
