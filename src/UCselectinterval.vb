' Task-pane user control that selects every nth group of rows or columns inside the current Excel
' selection. The user sets how many rows or columns to pick (UDrows) and how many to skip
' (UDinterval); the OK handler walks the selection in steps of their sum, unions each picked block
' and selects the result. Control values are saved to, restored from and deleted in one registry
' key under HKEY_CURRENT_USER. Each value is named by this control's Name followed by the child
' control's name, so save, load and reset must keep that naming in step. Load applies localization
' first, then the remembered settings, and Resize stores the pane width under a separate key.
Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.Win32
Public Class UCselectinterval

    Dim fnt As Drawing.Font
    ''' <summary>
    ''' Shared reference to the most recently loaded instance, set in the Load handler, so other
    ''' code can reach the pane through UCselectinterval.f.
    ''' </summary>
    Public Shared f As UCselectinterval
    Private Sub UCselectinterval_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        f = Me

        ' Localization runs before the settings are loaded; a restored chkrows value fires its
        ' CheckedChanged handler, which sets the captions again through LocalizationService.T.
        LocalizationService.Instance.ApplyTo(Me)
        LoadRememberedSettings()

    End Sub
    ''' <summary>
    ''' Restores control values only when the settings key already exists, and the remember command
    ''' creates that key. When the key is absent, the designer values stay in place.
    ''' </summary>
    Private Sub LoadRememberedSettings()


        ' Any registry read or conversion error skips to the next statement, so a bad stored value
        ' leaves that one control unchanged instead of aborting the load.
        On Error Resume Next
        Dim folder As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        If folder IsNot Nothing Then
            folder.Close()
            ' The stored chkrows entry decides between applying the default layout below (skip 1,
            ' pick 1, rows mode, no entire rows) and restoring every control from the key.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & "chkrows", True) = "" Then
                UDinterval.Value = 1
                UDrows.Value = 1
                chkrows.Checked = True
                chkcolumns.Checked = False
                chkselectentire.Checked = False

            Else
                ' Controls are visited one level deep: children of a GroupBox and controls placed
                ' directly on the pane. Deeper nesting is not read.
                For Each chk As Control In Controls
                    If TypeOf chk Is GroupBox Then
                        For Each cba As CheckBox In chk.Controls.OfType(Of CheckBox)

                            ' Registry.GetValue returns the default given here when the value name
                            ' is missing, so an unsaved checkbox or radio button comes back
                            ' checked.
                            cba.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & cba.Name, True)

                        Next
                        For Each rdb As RadioButton In chk.Controls.OfType(Of RadioButton)

                            rdb.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & rdb.Name, True)

                        Next

                        For Each tx As TextBox In chk.Controls.OfType(Of TextBox)

                            tx.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & tx.Name, "")

                        Next
                        For Each dm As NumericUpDown In chk.Controls.OfType(Of NumericUpDown)

                            ' An unsaved up-down keeps its current value. A stored number outside
                            ' the control's Minimum to Maximum raises an error, which is skipped.
                            dm.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & dm.Name, dm.Value)

                        Next
                    End If
                    ' Each top-level control of a given type triggers a pass over all top-level
                    ' controls of that type, so the same values may be applied several times with
                    ' the same outcome.
                    If TypeOf chk Is CheckBox Then
                        For Each cba As CheckBox In Controls.OfType(Of CheckBox)

                            cba.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & cba.Name, True)

                        Next
                    End If
                    If TypeOf chk Is RadioButton Then
                        For Each cba As RadioButton In Controls.OfType(Of RadioButton)

                            cba.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & cba.Name, True)

                        Next
                    End If
                    If TypeOf chk Is TextBox Then
                        For Each cba As TextBox In Controls.OfType(Of TextBox)

                            cba.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & cba.Name, "")

                        Next
                    End If
                    If TypeOf chk Is NumericUpDown Then
                        For Each cba As NumericUpDown In Controls.OfType(Of NumericUpDown)

                            cba.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & cba.Name, cba.Value)

                        Next
                    End If

                Next
            End If
        End If
        
    End Sub
    ''' <summary>
    ''' Handles chkrows: switches the count label and the entire-selection caption between row and
    ''' column wording, so the same up-down controls serve both modes.
    ''' </summary>
    Private Sub chktexttonumbers_CheckedChanged(sender As Object, e As EventArgs) Handles chkrows.CheckedChanged
        If chkrows.Checked Then
            Label2.Text = LocalizationService.T("Rows:")
            chkselectentire.Text = LocalizationService.T("Select entire rows")
        Else
            Label2.Text = LocalizationService.T("Columns:")
            chkselectentire.Text = LocalizationService.T("Select entire columns")
        End If
    End Sub

    'USER CONTROL RESIZE
    Private Sub UCselectinterval_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        On Error Resume Next
        ' When PaneChrome.SuppressSave returns True for this control, the width is not written.
        If Not PaneChrome.SuppressSave(Me) Then
            ' Stores the task pane's width, not this control's, as a Long under the panes key,
            ' with the value named after this control.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCselectinterval", CLng(mprocedures.CTP_selectinterval.Width))
        End If
    End Sub

    'CHANGE SETTINGS
    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown

        ' Only the left button opens the settings menu, placed at the click point relative to
        ' btnslide.
        If e.Button = Windows.Forms.MouseButtons.Left Then

            ContextMenuStrip1.Show(btnslide, e.Location)

        End If

    End Sub
    ''' <summary>
    ''' Writes every checkbox, radio button, text box and up-down value under the same names that
    ''' LoadRememberedSettings reads.
    ''' </summary>
    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next
        ' Creates the key if missing, so LoadRememberedSettings finds it on the next load. The
        ' open and close that follow have no other effect.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF").Close()
        Dim folder As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        folder.Close()
        For Each chk As Control In Controls
            If TypeOf chk Is GroupBox Then
                For Each cba As CheckBox In chk.Controls.OfType(Of CheckBox)
                    ' Booleans and Decimals are not integers or strings, so SetValue stores them
                    ' as text through ToString. The load path converts that text back when
                    ' assigning Checked or Value.
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & cba.Name, cba.Checked)
                Next

                For Each rdb As RadioButton In chk.Controls.OfType(Of RadioButton)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & rdb.Name, rdb.Checked)
                Next
                For Each tx As TextBox In chk.Controls.OfType(Of TextBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & tx.Name, tx.Text)
                Next
                For Each dm As NumericUpDown In chk.Controls.OfType(Of NumericUpDown)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & dm.Name, dm.Value)
                Next
            End If
            If TypeOf chk Is CheckBox Then
                For Each cba As CheckBox In Controls.OfType(Of CheckBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & cba.Name, cba.Checked)
                Next
            End If
            If TypeOf chk Is RadioButton Then
                For Each cba As RadioButton In Controls.OfType(Of RadioButton)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & cba.Name, cba.Checked)
                Next
            End If
            If TypeOf chk Is TextBox Then
                For Each cba As TextBox In Controls.OfType(Of TextBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & cba.Name, cba.Text)
                Next
            End If
            If TypeOf chk Is NumericUpDown Then
                For Each cba As NumericUpDown In Controls.OfType(Of NumericUpDown)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & cba.Name, cba.Value)
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Restores the default layout, then deletes every stored value for controls on the pane and in
    ''' its group boxes, so the next load falls back to the defaults.
    ''' </summary>
    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next


        UDinterval.Value = 1
        UDrows.Value = 1
        chkrows.Checked = True
        chkcolumns.Checked = False
        chkselectentire.Checked = False
        For Each chk As Control In Controls
            If TypeOf chk Is GroupBox Then
                For Each cba As Control In chk.Controls.OfType(Of Control)
                    Dim folder As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                    ' DeleteValue raises an error for a name that was never saved, for example a
                    ' label's, and On Error Resume Next moves past it.
                    folder.DeleteValue(Name & cba.Name)
                    folder.Close()
                Next
            End If

            ' Runs once per top-level control, so top-level names are deleted repeatedly; repeat
            ' deletions fail and are skipped.
            For Each cba As Control In Controls.OfType(Of Control)
                Dim folder As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                folder.DeleteValue(Name & cba.Name)
                folder.Close()
            Next
        Next
    End Sub

    'OK BUTTON
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        On Error Resume Next
        ' Events and automatic calculation stay off while the union is built and are switched back
        ' on at the end, including on the early exit for too many groups.
        Globals.ThisAddIn.Application.EnableEvents = False
        Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationManual
        Dim rng As Excel.Range = Nothing
        Dim temprng As Excel.Range = Nothing
        Dim wsp As Excel.Worksheet = CType(Globals.ThisAddIn.Application.ActiveSheet, Excel.Worksheet)
        ' Static variables keep their values between clicks. perc and percent are zeroed here,
        ' while zeroShown and groupsDone are zeroed at the end of the handler.
        Static perc As Integer
        perc = 0
        Static percent As Integer
        percent = 0
        Dim l As Long
        Dim interval As Integer = UDinterval.Value
        Dim selectrows As Integer = UDrows.Value

        Dim entirerows As Boolean = False
        Dim selected_rng As Excel.Range = Nothing
        ' Rebuilds the selection as a range on the active sheet from its address, so a selection
        ' on another kind of sheet is not handled here.
        selected_rng = wsp.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)
        Dim groupCount As Long = 0
        Static zeroShown As Integer = 0
        Static groupsDone As Integer
        If chkselectentire.Checked = True Then
            entirerows = True
        End If
        If chkrows.Checked = True Then
            ' One cycle is picked rows plus skipped rows. For example, 30 rows with skip 2 and
            ' pick 1 give a step of 3, groupCount 30/3 = 10, and l = 1, 4, …, 28.
            Dim sumrowintrv As Integer = interval + selectrows
            ' "/" yields a Double, which assigning to Long rounds to the nearest integer, with
            ' halves going to the even neighbour (12.5 becomes 12).
            groupCount = selected_rng.Rows.Count / sumrowintrv
            If groupCount > 10000 Then
                MsgBox(LocalizationService.T("The rows supposed to be selected based on interval must be less than 10,000 rows."), vbCritical, LocalizationService.T("Select Interval Rows / Columns"))
                Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
                Globals.ThisAddIn.Application.EnableEvents = True
                Exit Sub
            End If
            Label5.Visible = True
            Label5.Text = "Preparing..."
            Label5.Refresh()
            For l = 1 To selected_rng.Rows.Count Step sumrowintrv
                ScanKeyboard("")
                ' get_out is checked after each ScanKeyboard call and ends the loop early; the
                ' label tells the user that ESC cancels. The part built so far is still selected
                ' below.
                If get_out = True Then
                    Exit For
                End If
                ' zeroShown is 1 after the first group, so the 0 % text is shown once per run.
                If zeroShown = 0 Then
                    Label5.Text = "0 % (Press 'ESC' to Cancel)"
                    Label5.Refresh()
                End If
                zeroShown = 1
                If entirerows = True Then
                    If selectrows = 1 Then
                        ' One cell in the selection's first column is enough, because EntireRow
                        ' widens it to the full row when selecting.
                        temprng = wsp.Cells(selected_rng.Rows(l).row, selected_rng.Cells(1).column)
                    Else
                        ' Builds a row-span address, for example row 5 with pick 3 gives "5:7".
                        temprng = wsp.Range(selected_rng.Rows(l).row & ":" & selected_rng.Rows(l).row + selectrows - 1)
                    End If
                End If
                If entirerows = False Then
                    If selectrows = 1 Then

                        temprng = wsp.Range(wsp.Cells(selected_rng.Rows(l).row, selected_rng.Cells(1).Column), wsp.Cells(selected_rng.Rows(l).row, selected_rng.Cells(selected_rng.Columns.Count).column))
                    Else

                        ' Block of selectrows rows spanning the selection's first to last column;
                        ' it may run past the selection's last row on the final cycle.
                        temprng = wsp.Range(wsp.Cells(selected_rng.Rows(l).row, selected_rng.Cells(1).Column), wsp.Cells(selected_rng.Rows(l).row + selectrows - 1, selected_rng.Cells(selected_rng.Columns.Count).column))
                    End If
                End If
                If rng Is Nothing Then
                    rng = temprng
                Else
                    ' Union merges the blocks into one multi-area range, so a single Select covers
                    ' them all.
                    rng = Globals.ThisAddIn.Application.Union(rng, temprng)
                End If
                groupsDone = groupsDone + 1
                ' Percentage of the expected groups done, for example 3 of 10 gives 30. The label
                ' is refreshed only after a rise of at least 5 points or on reaching 100, to limit
                ' repaints.
                perc = (groupsDone / groupCount) * 100
                If perc - percent >= 5 Or perc = 100 Then

                    Label5.Text = CInt((groupsDone / groupCount) * 100) & " % (Press 'ESC' to cancel)"
                    Label5.Refresh()
                    percent = perc
                End If
            Next
            If rng IsNot Nothing Then
                If entirerows = True Then
                    rng.EntireRow.Select()
                Else
                    rng.Select()
                End If
            End If
            selected_rng = Nothing
            Globals.ThisAddIn.Application.EnableEvents = True
            Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
            Label5.Text = "Finalizing..."
            Label5.Refresh()
        End If
        If chkcolumns.Checked = True Then

            Dim sumcolumnintrv As Integer = interval + selectrows
            groupCount = selected_rng.Columns.Count / sumcolumnintrv
            Label5.Visible = True
            Label5.Text = "Preparing..."
            Label5.Refresh()

            For l = 1 To selected_rng.Columns.Count Step sumcolumnintrv

                ScanKeyboard("")
                If get_out = True Then
                    Exit For
                End If
                If zeroShown = 0 Then
                    Label5.Text = "0 % (Press 'ESC' to Cancel)"
                    Label5.Refresh()
                End If
                zeroShown = 1
                If entirerows = True Then
                    If selectrows = 1 Then

                        ' Selection.Cells(l) counts across the first row before moving down, so
                        ' for l up to Columns.Count it is the l-th column of the selection.
                        temprng = wsp.Cells(selected_rng.Cells(1).row, selected_rng.Columns(l).column)

                    Else
                        Dim mi, ma As String
                        ' Address() returns text like "$C$5"; splitting on "$" gives "", "C", "5",
                        ' so index 1 is the column letter. The row passed to Cells is dropped with
                        ' the rest of the address.
                        mi = Split(wsp.Cells(l, selected_rng.Cells(l).column).Address(), "$")(1)
                        ma = Split(wsp.Cells(l, selected_rng.Cells(l).column + selectrows - 1).Address(), "$")(1)
                        ' Column-span address, for example "C:E" when pick is 3 and the group
                        ' starts at column C.
                        temprng = wsp.Range(mi & ":" & ma & "")

                    End If


                End If
                If entirerows = False Then
                    If selectrows = 1 Then

                        ' Single column l from the selection's first row to its last row.
                        temprng = wsp.Range(wsp.Cells(selected_rng.Rows(1).row, selected_rng.Cells(l).column), wsp.Cells(selected_rng.Rows(selected_rng.Rows.Count).row, selected_rng.Cells(l).column))

                    Else

                        temprng = wsp.Range(wsp.Cells(selected_rng.Rows(1).row, selected_rng.Cells(l).column), wsp.Cells(selected_rng.Rows(selected_rng.Rows.Count).row, selected_rng.Cells(l).column + selectrows - 1))
                    End If
                End If
                If rng Is Nothing Then
                    rng = temprng
                Else
                    rng = Globals.ThisAddIn.Application.Union(rng, temprng)
                End If
                groupsDone = groupsDone + 1
                perc = (groupsDone / groupCount) * 100
                If perc - percent >= 5 Or perc = 100 Then

                    Label5.Text = CInt((groupsDone / groupCount) * 100) & " % (Press 'ESC' to cancel)"
                    Label5.Refresh()
                    percent = perc
                End If
            Next
            If rng IsNot Nothing Then
                If entirerows = True Then
                    rng.EntireColumn.Select()
                Else

                    rng.Select()

                End If

            End If
            selected_rng = Nothing
            Globals.ThisAddIn.Application.EnableEvents = True
            Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
            Label5.Text = "Finalizing..."
            Label5.Refresh()

        End If
        ' Clears the static progress state so the next click starts from 0 % and shows the initial
        ' label again.
        zeroShown = 0
        selected_rng = Nothing
        groupsDone = 0
        perc = 0
        percent = 0
        Label5.Visible = False
        Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
        Globals.ThisAddIn.Application.EnableEvents = True

    End Sub
    Private Sub UDinterval_LostFocus(sender As Object, e As System.EventArgs) Handles UDinterval.LostFocus
        On Error Resume Next
        ' Resets the up-down to 1 when its text is empty or not numeric on leaving the field.
        If Not IsNumeric(UDinterval.Text) Or UDinterval.Text = vbNullString Then UDinterval.Text = "1"
    End Sub
    ''' <summary>
    ''' Handles LostFocus of UDrows despite its name, with the same empty or non-numeric reset to 1.
    ''' </summary>
    Private Sub UDrows_MarginChanged(sender As Object, e As System.EventArgs) Handles UDrows.LostFocus
        On Error Resume Next
        If Not IsNumeric(UDrows.Text) Or UDrows.Text = vbNullString Then UDrows.Text = "1"
    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        ' Opens the help page for this command through Navigate1.
        Navigate1("https://symetra.com/excel-select-interval-rows-columns/")
    End Sub
End Class
