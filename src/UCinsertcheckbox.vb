' Turns a worksheet selection into Excel form check boxes, or removes such boxes from it, and
' keeps the pane's options in the per-user registry. The OK handler does the work with events off
' and calculation set to manual. Insert mode moves each cell's value into a new box caption.
' Delete mode writes each box caption back to its top-left cell and then removes the box. Progress
' shows in a label in 5 % steps, and the loop stops early when ScanKeyboard sets out. Load,
' Remember and Reset read, write and delete registry values whose names join the form's Name and
' each control's Name.
Imports Excel = Microsoft.Office.Interop.Excel

Public Class UCinsertcheckbox

    Dim fnt As System.Drawing.Font
    ''' <summary>
    ''' Set to the instance in Load, so other code can reach the most recently loaded pane through
    ''' the class.
    ''' </summary>
    Public Shared f As UCinsertcheckbox
    ''' <summary>
    ''' Both flags are copied from the check boxes on each OK click, so both modes can run in one
    ''' click, insert first and delete second.
    ''' </summary>
    Dim insertCheckboxes As Boolean = False
    Dim deleteCheckboxes As Boolean = False
    ''' <summary>
    ''' Checks the selection size, can back up the sheet, then runs the insert and/or delete pass
    ''' over the selection and restores Excel's settings at the end.
    ''' </summary>
    Private Sub btnok_Click(sender As Object, e As EventArgs) Handles btnok.Click
        ' A failing call is skipped and the next line runs, so one bad cell or box does not stop
        ' the loop; the Err.Number test in the insert pass depends on this.
        On Error Resume Next
        Globals.ThisAddIn.Application.EnableEvents = False
        Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationManual
        Dim ws As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet
        Dim rowCount, columnCount As Long
        ' The limit uses the full selection, hidden rows and columns included, not just the cells
        ' that are later processed.
        With ws.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)
            rowCount = .Rows.Count
            columnCount = .Columns.Count
        End With

        ' For example, 100 rows by 60 columns gives 6000 and is refused, while 100 by 50 gives
        ' exactly 5000 and passes; events and automatic calculation are restored before the early
        ' exit.
        If rowCount * columnCount > 5000 Then
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault

            MsgBox(LocalizationService.T("Please select less than 5000 cells."), vbCritical, LocalizationService.T("Checkboxes"))
            Globals.ThisAddIn.Application.EnableEvents = True
            Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
            Exit Sub
        End If
        ' The backup copy is taken before any cell or box is changed.
        If chkbackupsheet.Checked = True Then
            CopySheet()
        End If
        insertCheckboxes = False
        deleteCheckboxes = False
        If chkInsertCheckboxes.Checked = True Then
            insertCheckboxes = True
        End If
        If chkDeleteCheckboxes.Checked = True Then
            deleteCheckboxes = True
        End If
        ' Static, so it keeps its value between clicks; 0 means the next item processed first
        ' shows the "0 %" label, and it is set back to 0 at the end.
        Static aa As Integer = 0
        Dim ck As Excel.CheckBox
        Dim readyrng As Excel.Range
        ' The range iterated and autofitted below is what VisibleCellsOf returns for the
        ' selection.
        readyrng = VisibleCellsOf(ws.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address))
        ' Columns are fitted before the boxes are placed, so each box takes the fitted width and
        ' height of its cell.
        readyrng.Columns.AutoFit()
        Dim rng As Excel.Range
        ' These are also static. lastShownPct and pct are cleared here, but doneCount is cleared only at the
        ' end, so the count depends on that reset.
        Static lastShownPct, pct, doneCount As Integer
        pct = 0
        lastShownPct = 0
        Dim totalCount As Long = 0
        Label5.Visible = True
        Label5.Text = "Preparing..."
        Label5.Refresh()
        ' The number of visible cells is the progress denominator in insert mode.
        totalCount = readyrng.Cells.Count
        If insertCheckboxes Then
            For Each rng In readyrng
                ' out is read right after this call; once it is true the loop exits, the remaining
                ' cells stay as they are, and the reset code below still runs.
                ScanKeyboard("")
                If Not out Then 'No cancel request
                    If aa = 0 Then
                        Label5.Text = "0 % (Press 'ESC' to Cancel)"
                        Label5.Refresh()
                    End If
                    aa = 1

                    ' The box covers the cell exactly, using the cell's position and size in
                    ' points.
                    ck = ws.CheckBoxes.Add(rng.Left, rng.Top, rng.Width, rng.Height)

                    ' Err is cleared so the test on the next lines sees only the caption
                    ' assignment; the cell is emptied only if its value became the caption, so a
                    ' value that cannot be a caption stays in the cell.
                    Err.Clear()
                    ck.Text = rng.Value
                    If Err.Number = 0 Then rng.Value = Nothing
                    doneCount = doneCount + 1

                    ' pct is an Integer, so the ratio is rounded; with 40 cells, the 7th gives
                    ' 17.5, which rounds to 18. The label updates only after a rise of 5 points or
                    ' at 100, which here means about every second cell.
                    pct = (doneCount / totalCount) * 100
                    If pct - lastShownPct >= 5 Or pct = 100 Then
                        Label5.Text = CInt((doneCount / totalCount) * 100) & " % (Press 'ESC' to cancel)"
                        Label5.Refresh()
                        lastShownPct = pct
                    End If
                Else

                    Exit For
                End If

            Next
        End If


        If deleteCheckboxes Then
            ' The delete denominator is every check box on the sheet, because each box is counted
            ' below whether or not it lies in the selection.
            totalCount = ws.CheckBoxes.Count
            For Each ck In ws.CheckBoxes
                ScanKeyboard("")
                If Not out Then 'No cancel request
                    If aa = 0 Then
                        Label5.Text = "0 % (Press 'ESC' to Cancel)"
                        Label5.Refresh()
                    End If
                    aa = 1

                    ' With a shape selected there is no range, and no check box is turned back.
                    If readyrng IsNot Nothing AndAlso Globals.ThisAddIn.Application.Intersect(ck.TopLeftCell, readyrng) IsNot Nothing Then
                        ' The caption is copied back before Delete, because the box cannot be read
                        ' after it is removed.
                        ck.TopLeftCell.Value = ck.Text
                        ck.Delete()
                    End If
                    ' Counted for every box examined, so progress reaches 100 % even when most
                    ' boxes are outside the selection.
                    doneCount = doneCount + 1

                    pct = (doneCount / totalCount) * 100
                    If pct - lastShownPct >= 5 Or pct = 100 Then
                        Label5.Text = CInt((doneCount / totalCount) * 100) & " % (Press 'ESC' to cancel)"
                        Label5.Refresh()
                        lastShownPct = pct
                    End If
                Else

                    Exit For
                End If

            Next
        End If

        ' Runs after a cancel too, so Excel always leaves this handler with events on and
        ' calculation automatic.
        readyrng = Nothing
        Globals.ThisAddIn.Application.EnableEvents = True
        Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
        Label5.Text = "Finalizing..."
        Label5.Refresh()
        aa = 0
        readyrng = Nothing
        ' Clearing the static counters here lets the next click start its percentages from zero.
        doneCount = 0
        pct = 0
        lastShownPct = 0
        Label5.Visible = False
        Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
        Globals.ThisAddIn.Application.EnableEvents = True
    End Sub

    ''' <summary>
    ''' Localization is applied before the saved settings are restored, so the restored values are
    ''' the ones left on the controls.
    ''' </summary>
    Private Sub UCinsertcheckbox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        f = Me
        LocalizationService.Instance.ApplyTo(Me)
        LoadRememberedSettings()


    End Sub
    ''' <summary>
    ''' Does nothing until the key exists, which the Remember menu item creates. If the value stored
    ''' for chkInsertCheckboxes compares equal to an empty string, it falls back to insert on and
    ''' delete off; otherwise it restores every supported control.
    ''' </summary>
    Private Sub LoadRememberedSettings()
        ' registering form settings
        On Error Resume Next
        Dim rkApp As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)

        Dim ctrl As Control
        If Not rkApp Is Nothing Then
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "chkInsertCheckboxes", True) = "" Then
                chkInsertCheckboxes.Checked = True
                chkDeleteCheckboxes.Checked = False
            Else

                ' Covers controls placed directly on the form and one level inside group boxes.
                ' Each top-level branch reapplies all top-level controls of its type, so meeting
                ' several such controls only repeats the same assignments.
                For Each ctrl In Me.Controls
                    If TypeOf ctrl Is GroupBox Then

                        Dim myCBs As IEnumerable(Of CheckBox)
                        Dim chkCtrls As CheckBox

                        myCBs = ctrl.Controls.OfType(Of CheckBox)()
                        For Each chkCtrls In myCBs
                            ' A missing value defaults to True for check boxes and radio buttons,
                            ' an empty string for text boxes, and the current value for numeric
                            ' fields. Stored text such as "True" is converted by VB's implicit
                            ' conversion.
                            chkCtrls.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chkCtrls.Name, True)
                        Next


                        Dim myRBs As IEnumerable(Of RadioButton)
                        Dim rbCtrls As RadioButton

                        myRBs = ctrl.Controls.OfType(Of RadioButton)()
                        For Each rbCtrls In myRBs
                            rbCtrls.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rbCtrls.Name, True)
                        Next


                        Dim myTxt As IEnumerable(Of TextBox)
                        Dim txtCtrls As TextBox

                        myTxt = ctrl.Controls.OfType(Of TextBox)()
                        For Each txtCtrls In myTxt

                            txtCtrls.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txtCtrls.Name, "")
                        Next

                        Dim myNum As IEnumerable(Of NumericUpDown)
                        Dim txtNum As NumericUpDown
                        myNum = ctrl.Controls.OfType(Of NumericUpDown)()
                        For Each txtNum In myNum
                            ' The current value is passed as the default, so a numeric field with
                            ' nothing saved keeps what it already shows.
                            txtNum.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txtNum.Name, CDec(txtNum.Value))
                        Next


                    End If
                    If TypeOf ctrl Is CheckBox Then

                        Dim myCBs As IEnumerable(Of CheckBox)
                        Dim chkCtrls As CheckBox

                        myCBs = Me.Controls.OfType(Of CheckBox)()
                        For Each chkCtrls In myCBs
                            chkCtrls.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chkCtrls.Name, True)
                        Next

                    End If
                    If TypeOf ctrl Is RadioButton Then
                        Dim myRBs As IEnumerable(Of RadioButton)
                        Dim rbCtrls As RadioButton

                        myRBs = Me.Controls.OfType(Of RadioButton)()
                        For Each rbCtrls In myRBs
                            rbCtrls.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rbCtrls.Name, True)
                        Next

                    End If
                    If TypeOf ctrl Is TextBox Then
                        Dim myTxt As IEnumerable(Of TextBox)
                        Dim txtCtrls As TextBox

                        myTxt = Me.Controls.OfType(Of TextBox)()
                        For Each txtCtrls In myTxt

                            txtCtrls.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txtCtrls.Name, "")
                        Next

                    End If
                    If TypeOf ctrl Is NumericUpDown Then
                        Dim myNum As IEnumerable(Of NumericUpDown)
                        Dim txtNum As NumericUpDown
                        myNum = Me.Controls.OfType(Of NumericUpDown)()
                        For Each txtNum In myNum
                            txtNum.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txtNum.Name, CDec(txtNum.Value))
                        Next

                    End If

                Next
            End If
        End If
        If Not rkApp Is Nothing Then rkApp.Close()
    End Sub

    ''' <summary>
    ''' Saves the pane width under a separate key on every resize, unless
    ''' PaneChrome.SuppressSave(Me) says not to.
    ''' </summary>
    Private Sub UCinsertcheckbox_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        On Error Resume Next

        If PaneChrome.SuppressSave(Me) Then Exit Sub
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCinsertcheckbox", CLng(CTP_insertchecboxes.Width))
    End Sub

    ''' <summary>
    ''' Writes the same set of controls that LoadRememberedSettings reads, under the same names, so
    ''' a later load finds one value per control.
    ''' </summary>
    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next
        Dim rkApp As Microsoft.Win32.RegistryKey
        ' Creating the key here is what lets LoadRememberedSettings find it on the next load.
        rkApp = My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF")
        If Not rkApp Is Nothing Then rkApp.Close()
        rkApp = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        If Not rkApp Is Nothing Then rkApp.Close()

        Dim ctrl As Control

        For Each ctrl In Me.Controls

            If TypeOf ctrl Is GroupBox Then

                Dim myCBs As IEnumerable(Of CheckBox)
                Dim chkCtrls As CheckBox

                myCBs = ctrl.Controls.OfType(Of CheckBox)()
                For Each chkCtrls In myCBs
                    ' Non-integer values such as Booleans and Decimals are stored as registry
                    ' strings and converted back when loaded.
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chkCtrls.Name, chkCtrls.Checked)
                Next


                Dim myRBs As IEnumerable(Of RadioButton)
                Dim rbCtrls As RadioButton

                myRBs = ctrl.Controls.OfType(Of RadioButton)()
                For Each rbCtrls In myRBs
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rbCtrls.Name, rbCtrls.Checked)
                Next


                Dim myTxt As IEnumerable(Of TextBox)
                Dim txtCtrls As TextBox

                myTxt = ctrl.Controls.OfType(Of TextBox)()
                For Each txtCtrls In myTxt

                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txtCtrls.Name, txtCtrls.Text)
                Next

                Dim myNum As IEnumerable(Of NumericUpDown)
                Dim txtCtrl As NumericUpDown
                myNum = ctrl.Controls.OfType(Of NumericUpDown)()
                For Each txtCtrl In myNum
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txtCtrl.Name, txtCtrl.Value)
                Next


            End If
            If TypeOf ctrl Is CheckBox Then
                Dim myCBs As IEnumerable(Of CheckBox)
                Dim chkCtrls As CheckBox

                myCBs = Me.Controls.OfType(Of CheckBox)()
                For Each chkCtrls In myCBs
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chkCtrls.Name, chkCtrls.Checked)
                Next

            End If
            If TypeOf ctrl Is RadioButton Then
                Dim myRBs As IEnumerable(Of RadioButton)
                Dim rbCtrls As RadioButton

                myRBs = Me.Controls.OfType(Of RadioButton)()
                For Each rbCtrls In myRBs
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rbCtrls.Name, rbCtrls.Checked)
                Next

            End If
            If TypeOf ctrl Is TextBox Then

                Dim myTxt As IEnumerable(Of TextBox)
                Dim txtCtrls As TextBox

                myTxt = Me.Controls.OfType(Of TextBox)()
                For Each txtCtrls In myTxt


                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txtCtrls.Name, txtCtrls.Text)
                Next
            End If
            If TypeOf ctrl Is NumericUpDown Then
                Dim myNum As IEnumerable(Of NumericUpDown)
                Dim txtNum As NumericUpDown
                myNum = Me.Controls.OfType(Of NumericUpDown)()
                For Each txtNum In myNum
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txtNum.Name, txtNum.Value)
                Next

            End If
        Next
    End Sub

    ''' <summary>
    ''' Puts the two mode check boxes back to insert on and delete off, then deletes the stored
    ''' value for every control on the form and inside its group boxes. Controls with nothing stored
    ''' make DeleteValue raise an error, which On Error Resume Next skips.
    ''' </summary>
    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next
        chkInsertCheckboxes.Checked = True
        chkDeleteCheckboxes.Checked = False

        Dim ctrl As Control

        For Each ctrl In Me.Controls

            If TypeOf ctrl Is GroupBox Then
                Dim myCBs As IEnumerable(Of Control)
                Dim chkCtrls As Control

                myCBs = ctrl.Controls.OfType(Of Control)()
                For Each chkCtrls In myCBs
                    ' The key is opened and closed for each value; if it does not exist, rkApp is
                    ' Nothing and the calls on it fail and are skipped.
                    Dim rkApp As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                    rkApp.DeleteValue(Me.Name & chkCtrls.Name)
                    rkApp.Close()
                Next


            End If


            Dim myCBs2 As IEnumerable(Of Control)
            Dim chkCtrls2 As Control

            ' This runs once for each top-level control, so the same value names are deleted again
            ' on every pass; after the first pass these deletes fail and are skipped.
            myCBs2 = Me.Controls.OfType(Of Control)()
            For Each chkCtrls2 In myCBs2
                Dim rkApp As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                rkApp.DeleteValue(Me.Name & chkCtrls2.Name)
                rkApp.Close()
            Next
        Next
    End Sub

    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown
        On Error Resume Next
        ' A left click on the slide button opens the context menu at the point clicked, relative
        ' to the button.
        If e.Button = MouseButtons.Left Then
            ContextMenuStrip1.Show((btnslide), e.Location)
        End If
    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        On Error Resume Next
        Navigate1("https://symetra.com/excel-batch-insert-check-boxes/")
    End Sub

    Private Sub chkInsertCheckboxes_KeyDown(sender As Object, e As KeyEventArgs) Handles chkInsertCheckboxes.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            ' Enter on either mode check box runs the OK handler directly, with Nothing as the
            ' sender.
            btnok_Click(Nothing, EventArgs.Empty)


        End If
    End Sub

    Private Sub chkDeleteCheckboxes_KeyDown(sender As Object, e As KeyEventArgs) Handles chkDeleteCheckboxes.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            btnok_Click(Nothing, EventArgs.Empty)


        End If
    End Sub
End Class
