' Task pane control that moves the text of the selected visible cells onto Excel option buttons
' placed over those cells, or moves button captions back into cells and removes the buttons.
' btnok_Click does the work: it suspends events and switches calculation to manual, rejects
' selections over 5000 cells, can back up the sheet first, and then runs the insert pass, the
' delete pass or both. Between items it polls ScanKeyboard and get_out so ESC can stop the run,
' and it reports progress in Label5 in steps of about 5%. The control's checkbox, radio, text and
' numeric values are saved to and restored from the current user's registry, keyed by Me.Name plus
' each control's name.
Imports Microsoft.Office.Interop

Public Class UCinsertoptionbuttons
    Dim fnt As Font

    ''' <summary>
    ''' Both flags are copied from the checkboxes at the start of each run. If both are set, the
    ''' insert pass runs before the delete pass.
    ''' </summary>
    Private insertCheckboxes As Boolean = False
    Private deleteCheckboxes As Boolean = False


    Private Sub btnok_Click(sender As Object, e As EventArgs) Handles btnok.Click
        ' Any failing statement in this handler is skipped and execution carries on with the next
        ' one, so a failed Add or Delete does not stop the loop.
        On Error Resume Next
        ' Events are off and calculation is manual so that clearing or writing each cell does not
        ' fire handlers or recalculate per cell. Both settings are restored on the early exit and
        ' again at the end.
        Globals.ThisAddIn.Application.EnableEvents = False
        Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationManual
        Dim ws = DirectCast(Globals.ThisAddIn.Application.ActiveSheet, Excel.Worksheet)
        Dim rws As Long
        Dim clms As Long
        ' These counts are taken before hidden cells are filtered out, so the 5000 limit applies
        ' to the whole selected block.
        With ws.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)
            rws = .Rows.Count
            clms = .Columns.Count
        End With


        ' For example, 100 rows by 60 columns gives 6000 and is rejected, while 100 by 50 gives
        ' 5000 and passes, because the test is strictly greater than.
        Dim TotalCells As Long = rws * clms

        If TotalCells > 5000 Then
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
            MsgBox(LocalizationService.T("Please select less than 5000 cells."), MsgBoxStyle.Critical, LocalizationService.T("Option Buttons"))
            Globals.ThisAddIn.Application.EnableEvents = True
            Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
            Exit Sub
        End If

        ' The backup is made before any cell or button changes.
        If chkbackupsheet.Checked Then
            Call mprocedures.CopySheet
        End If

        insertCheckboxes = False
        deleteCheckboxes = False

        If chkInsertOptionbuttons.Checked Then
            insertCheckboxes = True
        End If

        If chkDeleteOptionbuttons.Checked Then
            deleteCheckboxes = True
        End If

        ' Static locals keep their values between clicks. co makes the "0 %" text appear only for
        ' the first item, and cell, update and updatea carry progress across both passes. All of
        ' them are set back to zero near the end so that the next run starts fresh.
        Static co As Integer = 0

        Dim s, z As Excel.OptionButton
        Dim r, x As Excel.Range
        Static cell As Integer

        Dim pickedrange As Excel.Range

        ' update is an Integer, so each assigned percentage is rounded. With 40 cells, cell 2
        ' gives 5 and refreshes the label (5 - 0 >= 5), while cell 3 gives 7.5, rounded to 8,
        ' which is only 3 above 5 and does not refresh it.
        Static update, updatea As Integer
        Dim cells As Long

        pickedrange = Nothing
        ' Only visible cells get buttons, and only those count toward progress. A single cell is
        ' taken as it is, since SpecialCells on one cell searches the whole used range.
        pickedrange = VisibleCellsOf(ws.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address))
        ' Columns are autofitted before any button is placed, so the widths read from x.Width
        ' already match the widened columns.
        pickedrange.Columns.AutoFit()

        x = Nothing


        update = 0
        updatea = 0
        cells = 0

        Label5.Visible = True
        Label5.Text = LocalizationService.T("Preparing...")
        Label5.Refresh()

        ' The number of visible cells is the denominator for the progress percentage in both
        ' passes.
        cells = pickedrange.Cells.Count


        If insertCheckboxes = True Then
            For Each x In pickedrange

                ' When get_out is true after ScanKeyboard, the loop is left. Later items stay
                ' untouched, but the cleanup after the loops still runs.
                ScanKeyboard("")
                If get_out = False Then
                    If co = 0 Then
                        Label5.Text = "0" & LocalizationService.T(" % (Press 'ESC' to cancel)")
                        Label5.Refresh()
                    End If

                    co = 1


                    ' Each button covers its cell exactly and takes the cell's value as its
                    ' caption. The cell is then cleared, so the text now lives only on the button.
                    s = ws.OptionButtons.Add(x.Left, x.Top, x.Width, x.Height)
                    s.Text = x.Value
                    x.Value = vbNullString

                    cell = cell + 1
                    update = (cell / cells) * 100
                    ' The label is refreshed only when progress has moved at least 5 points since
                    ' the last refresh, or has reached 100.
                    If (update - updatea >= 5 Or update = 100) Then
                        Label5.Text = CInt((cell / cells) * 100) & LocalizationService.T(" % (Press 'ESC' to cancel)")
                        Label5.Refresh()
                        updatea = update
                    End If

                Else
                    Exit For
                End If
            Next
        End If


        If deleteCheckboxes = True Then
            ' This pass walks every option button on the sheet, including buttons just inserted.
            ' Intersect returns Nothing for a button whose top-left cell lies outside the visible
            ' selection, and such a button is kept, though it still counts toward cell.
            For Each z In ws.OptionButtons
                ScanKeyboard("")
                If get_out = False Then
                    If co = 0 Then
                        Label5.Text = "0" & LocalizationService.T(" % (Press 'ESC' to cancel)")
                        Label5.Refresh()
                    End If

                    co = 1
                    r = Globals.ThisAddIn.Application.Intersect(z.TopLeftCell, pickedrange)

                    If r IsNot Nothing Then
                        ' The caption is written back before the delete, which reverses the insert
                        ' pass.
                        z.TopLeftCell.Value = z.Text
                        z.Delete()
                    End If

                    cell = cell + 1
                    update = (cell / cells) * 100
                    If (update - updatea >= 5 Or update = 100) Then
                        Label5.Text = CInt((cell / cells) * 100) & LocalizationService.T(" % (Press 'ESC' to cancel)")
                        Label5.Refresh()
                        updatea = update
                    End If

                Else
                    Exit For
                End If
            Next
        End If

        pickedrange = Nothing

        ' This point is also reached after an ESC exit, because Exit For leaves only the loop.
        Globals.ThisAddIn.Application.EnableEvents = True
        Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic

        Label5.Text = LocalizationService.T("Finalizing...")
        Label5.Refresh()

        co = 0
        pickedrange = Nothing
        cell = 0
        update = 0
        updatea = 0

        Label5.Visible = False
        Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
        Globals.ThisAddIn.Application.EnableEvents = True

    End Sub


    Private Sub UCinsertoptionbuttons_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' The shared field f gives other code access to the pane instance that was loaded most
        ' recently.
        f = Me

        LocalizationService.Instance.ApplyTo(Me) ' whole tree

        Call LoadRememberedSettings()

    End Sub


    ''' <summary>
    ''' Stored values are read only when the settings key already exists. If the value for
    ''' chkInsertOptionbuttons reads as empty, the defaults apply: insert on, delete off. Otherwise,
    ''' a missing value falls back to the default given in each call: True for check and radio
    ''' boxes, empty for text, and the current value for numeric boxes.
    ''' </summary>
    Private Sub LoadRememberedSettings()
        On Error Resume Next
        Dim oKey As Microsoft.Win32.RegistryKey
        oKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)

        If oKey IsNot Nothing Then

            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "chkInsertOptionbuttons", True) = "" Then
                chkInsertOptionbuttons.Checked = True
                chkDeleteOptionbuttons.Checked = False
            Else

                ' Only direct children and controls inside a GroupBox one level down are covered.
                ' For each direct child of a given type, all direct children of that type are
                ' reloaded again, which gives the same result each time.
                For Each ctl As Control In Me.Controls

                    If TypeOf ctl Is GroupBox Then

                        For Each checkX As CheckBox In ctl.Controls.OfType(Of CheckBox)()
                            ' Booleans saved by RegistryKey.SetValue are stored as text, so they
                            ' come back as "True" or "False" and are converted implicitly when
                            ' assigned to Checked.
                            checkX.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & checkX.Name, True)
                        Next

                        For Each radioX As RadioButton In ctl.Controls.OfType(Of RadioButton)()
                            radioX.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & radioX.Name, True)
                        Next

                        For Each txtX As TextBox In ctl.Controls.OfType(Of TextBox)()
                            txtX.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txtX.Name, "")
                        Next

                        For Each numX As NumericUpDown In ctl.Controls.OfType(Of NumericUpDown)()
                            numX.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & numX.Name, numX.Value)
                        Next

                    End If

                    If TypeOf ctl Is CheckBox Then
                        For Each checkX As CheckBox In Me.Controls.OfType(Of CheckBox)()
                            checkX.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & checkX.Name, True)
                        Next
                    End If

                    If TypeOf ctl Is RadioButton Then
                        For Each radioX As RadioButton In Me.Controls.OfType(Of RadioButton)()
                            radioX.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & radioX.Name, True)
                        Next
                    End If

                    If TypeOf ctl Is TextBox Then
                        For Each txtX As TextBox In Me.Controls.OfType(Of TextBox)()
                            txtX.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txtX.Name, "")
                        Next
                    End If

                    If TypeOf ctl Is NumericUpDown Then
                        For Each numX As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)()
                            numX.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & numX.Name, numX.Value)
                        Next
                    End If

                Next

            End If

            ' The key that was opened is used only to check for existence, and is closed here.
            oKey.Close()
        End If
    End Sub

    Private Sub UCinsertoptionbuttons_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        On Error Resume Next
        ' Save when user drags splitter
        If PaneChrome.SuppressSave(Me) Then Exit Sub
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCinsertoptionbuttons", CLng(CTP_insertoptionbuttons.Width))
    End Sub

    ''' <summary>
    ''' Value names here must stay identical to those read in LoadRememberedSettings, or saved settings will not be
    ''' restored.
    ''' </summary>
    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next
        ' Creating the key here means LoadRememberedSettings finds it on the next load and
        ' restores values instead of skipping.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF").Close()

        Dim oKey As Microsoft.Win32.RegistryKey
        oKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)

        ' This traversal mirrors LoadRememberedSettings control for control, so every value
        ' written here has a matching read.
        For Each ctl As Control In Me.Controls

            If TypeOf ctl Is GroupBox Then

                For Each checkX As CheckBox In ctl.Controls.OfType(Of CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & checkX.Name, checkX.Checked)
                Next

                For Each radioX As RadioButton In ctl.Controls.OfType(Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & radioX.Name, radioX.Checked)
                Next

                For Each txtX As TextBox In ctl.Controls.OfType(Of TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txtX.Name, txtX.Text)
                Next

                For Each numX As NumericUpDown In ctl.Controls.OfType(Of NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & numX.Name, numX.Value)
                Next

            End If

            If TypeOf ctl Is CheckBox Then
                For Each checkX As CheckBox In Me.Controls.OfType(Of CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & checkX.Name, checkX.Checked)
                Next
            End If

            If TypeOf ctl Is RadioButton Then
                For Each radioX As RadioButton In Me.Controls.OfType(Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & radioX.Name, radioX.Checked)
                Next
            End If

            If TypeOf ctl Is TextBox Then
                For Each txtX As TextBox In Me.Controls.OfType(Of TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txtX.Name, txtX.Text)
                Next
            End If

            If TypeOf ctl Is NumericUpDown Then
                For Each numX As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & numX.Name, numX.Value)
                Next
            End If

        Next

        oKey.Close()
    End Sub

    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next
        ' The default checks are set back first. The stored values are then deleted, so the next
        ' load falls back to the defaults given in each GetValue call.
        chkInsertOptionbuttons.Checked = True
        chkDeleteOptionbuttons.Checked = False

        For Each ctl As Control In Me.Controls

            If TypeOf ctl Is GroupBox Then

                For Each checkX As Control In ctl.Controls.OfType(Of Control)()
                    Dim mykey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                    ' RegistryKey.DeleteValue throws when the name is absent. Here that error is
                    ' skipped, and Close still runs as the next statement.
                    mykey.DeleteValue(Me.Name & checkX.Name)
                    mykey.Close()
                Next

            End If

            ' This runs once for every direct child, so the same names are deleted repeatedly.
            ' Later passes hit values that are already absent, and those errors are skipped.
            For Each checkX As Control In Me.Controls.OfType(Of Control)()
                Dim mykey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                mykey.DeleteValue(Me.Name & checkX.Name)
                mykey.Close()
            Next

        Next

    End Sub

    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown
        On Error Resume Next
        If e.Button = MouseButtons.Left Then
            ' The menu opens at the click point, which is relative to btnslide.
            ContextMenuStrip1.Show(btnslide, e.Location)
        End If
    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        On Error Resume Next
        Call Navigate1("https://symetra.com/excel-batch-insert-option-buttons/")
    End Sub

    ' KEYDOWN 
    Private Sub chkInsertOptionbuttons_KeyDown(sender As Object, e As KeyEventArgs) Handles chkInsertOptionbuttons.KeyDown
        On Error Resume Next
        ' Pressing Enter on either checkbox runs the same action as OK. Passing Nothing is fine
        ' because btnok_Click does not read sender or e.
        If e.KeyCode = Keys.Enter Then btnok_Click(Nothing, EventArgs.Empty)
    End Sub

    Private Sub chkDeleteOptionbuttons_KeyDown(sender As Object, e As KeyEventArgs) Handles chkDeleteOptionbuttons.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then btnok_Click(Nothing, EventArgs.Empty)
    End Sub


    ''' <summary>
    ''' Set in the Load handler, so it holds whichever instance loaded last.
    ''' </summary>
    Public Shared f As UCinsertoptionbuttons


End Class
