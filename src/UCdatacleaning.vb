' Cleans the text in the selected Excel cells with the chosen options: trimming and collapsing
' spaces, removing line breaks and control characters, changing case, and converting between text
' and numbers. btnOK_Click works out the target range and checks it. It copies the check boxes
' into the class flags, then passes CleaningRule to SafeCellWriter.CleanArea for each area.
' CleaningRule sends each string cell through oneCell, which applies the flags in a fixed order.
' HardenExcel and SoftenExcel wrap the run so Excel's events, calculation, screen updating, alerts
' and cursor are put back even after an error. The option states can be saved to and loaded from
' the registry, keyed by the form name plus each control name.
Imports System.Text.RegularExpressions

Public Class UCdatacleaning

    Dim fnt As System.Drawing.Font
    ''' <summary>
    ''' Load stores the live instance here.
    ''' </summary>
    Public Shared f As UCdatacleaning

    ''' <summary>
    ''' These flags are copied from the check boxes at the start of each run in btnOK_Click and then
    ''' read by oneCell and CleaningRule for every cell. Each flag is true only when its group check
    ''' box is also checked, so a disabled child option never takes effect.
    ''' </summary>
    Dim trim_leading_trailing As Boolean = False
    Dim remove_excess_spaces As Boolean = False
    Dim remove_non_printing As Boolean = False
    Dim remove_line_breaks As Boolean = False
    Dim convert_to_proper As Boolean = False
    Dim convert_to_sentence As Boolean = False
    Dim convert_to_lower As Boolean = False
    Dim convert_to_upper As Boolean = False
    Dim convert_text_to_numbers As Boolean = False
    Dim convert_numbers_to_text As Boolean = False

    ''' <summary>
    ''' The group box only enables or disables its four child options. btnOK_Click ANDs each child
    ''' with chktrim anyway, so a checked but disabled child has no effect.
    ''' </summary>
    Private Sub chktrim_CheckedChanged(sender As Object, e As EventArgs) Handles chktrim.CheckedChanged
        On Error Resume Next
        If chktrim.Checked = True Then
            chktrimleadingtrailing.Enabled = True 'checkbox
            chkremoveexcessspaces.Enabled = True 'checkbox
            chkremovelinebreaks.Enabled = True 'checkbox
            chkremovenonprinting.Enabled = True 'checkbox
        Else
            chktrimleadingtrailing.Enabled = False 'checkbox
            chkremoveexcessspaces.Enabled = False 'checkbox
            chkremovelinebreaks.Enabled = False 'checkbox
            chkremovenonprinting.Enabled = False 'checkbox
        End If
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If chktrim.Checked = False And chkchangecase.Checked = False And chkConvert.Checked = False Then
            MsgBox(LocalizationService.T("-Please check at least one of the options."), vbCritical, LocalizationService.T("Data Cleaning"))
            Exit Sub
        End If

        Dim app As Microsoft.Office.Interop.Excel.Application = Globals.ThisAddIn.Application
        Dim w As Microsoft.Office.Interop.Excel.Worksheet = Nothing
        Try
            w = app.ActiveSheet
        Catch
        End Try
        If w Is Nothing Then Exit Sub
        Dim r As Microsoft.Office.Interop.Excel.Range = Nothing
        Try
            ' Re-reading the selection's address on the active sheet gives a Range object even
            ' when Selection holds something else. If Selection is not a range, the Catch leaves r
            ' as Nothing and the run ends.
            Dim sel As Microsoft.Office.Interop.Excel.Range = w.Range(app.ActiveWindow.Selection.address)
            ' A whole-sheet selection is narrowed to UsedRange so the run doesn't walk every empty
            ' cell. In a 1,048,576 by 16,384 sheet, the address compared against is
            ' $A$1:$XFD$1048576.
            If sel.Address(, , Microsoft.Office.Interop.Excel.XlReferenceStyle.xlA1) = w.Range(w.Cells(1), w.Cells(w.Rows.Count, w.Columns.Count)).Address(, , Microsoft.Office.Interop.Excel.XlReferenceStyle.xlA1) Then
                r = w.UsedRange
            Else
                r = sel
            End If
        Catch
        End Try
        If r Is Nothing Then Exit Sub
        Dim br As Microsoft.Office.Interop.Excel.Range = Nothing
        Try
            ' Intersect returns Nothing when the selection lies wholly outside the used range, and
            ' the next line then falls back to the selection itself.
            br = app.Intersect(r, w.UsedRange)
        Catch
        End Try
        If br Is Nothing Then br = r
        Dim rv As Microsoft.Office.Interop.Excel.Range = Nothing
        ' If VisibleCellsOf returns a range, only visible cells are cleaned. If it fails or
        ' returns Nothing, br stays as it was.
        Try : rv = VisibleCellsOf(br) : Catch : End Try
        If rv IsNot Nothing Then br = rv
        Dim ne As Boolean = False
        ' CountA counts non-empty cells. Zero, or a failure to count, stops the run before
        ' anything is written.
        Try : ne = app.WorksheetFunction.CountA(br) > 0 : Catch : End Try
        If ne = False Then
            MsgBox(LocalizationService.T("-Please select NON-Blank cells."), vbCritical, LocalizationService.T("Data Cleaning"))
            Exit Sub
        End If

        If SafeCellWriter.IsBlockedByProtection(w, br) Then
            DoseMsgBox(LocalizationService.T("This sheet is protected. Please unprotect it, then try again."),
                       vbCritical, LocalizationService.T("Data Cleaning"))
            Exit Sub
        End If

        ' The backup copy is made after every check has passed and before any cell is changed.
        If chkbackupsheet.Checked = True Then
            CopySheet()
        End If

        trim_leading_trailing = chktrim.Checked AndAlso chktrimleadingtrailing.Checked
        remove_excess_spaces = chktrim.Checked AndAlso chkremoveexcessspaces.Checked
        remove_non_printing = chktrim.Checked AndAlso chkremovenonprinting.Checked
        remove_line_breaks = chktrim.Checked AndAlso chkremovelinebreaks.Checked
        convert_to_proper = chkchangecase.Checked AndAlso rpropercase.Checked
        convert_to_sentence = chkchangecase.Checked AndAlso rsentencecase.Checked
        convert_to_lower = chkchangecase.Checked AndAlso rlowercase.Checked
        convert_to_upper = chkchangecase.Checked AndAlso ruppercase.Checked
        convert_text_to_numbers = chkConvert.Checked AndAlso chktexttonumbers.Checked
        convert_numbers_to_text = chkConvert.Checked AndAlso chknumbertotext.Checked

        ' The cell count is taken once, before the loop, and every progress percentage in
        ' ShowProgress is measured against it.
        Dim total As Long = 0
        Try : total = br.Cells.Count : Catch : End Try
        Dim s As ExcelState = HardenExcel(app)
        ' The cancel flag is cleared before the loop and tested before and after each area, so a
        ' cancel takes effect between areas.
        get_out = False
        Try
            UpdateLabel(LocalizationService.T("Cleaning..."))
            Dim done As Long = 0
            Dim lastPct As Integer = 0
            For Each area As Microsoft.Office.Interop.Excel.Range In br.Areas
                ScanKeyboard("")
                If get_out Then Exit For
                ' CleanArea calls CleaningRule for each cell. convert_numbers_to_text is passed on
                ' so the writer knows number-to-text output is wanted, and progress is reported
                ' through ShowProgress.
                SafeCellWriter.CleanArea(area, AddressOf CleaningRule, convert_numbers_to_text, False, False,
                                         done, Sub(d) ShowProgress(d, total, lastPct))
                If get_out Then Exit For
            Next

        Catch ex As Exception
            MsgBox(LocalizationService.T("Error:") & ex.Message, vbCritical, LocalizationService.T("Data Cleaning"))
        Finally
            ' The Finally block restores the label and Excel's settings even when CleanArea throws
            ' or the run is cancelled.
            HideLabel()
            SoftenExcel(app, s)
        End Try
    End Sub

    ''' <summary>
    ''' This is the per-cell callback. It sets result and returns True only when the cell should be
    ''' rewritten. For example, "abc" with no applicable option comes back as the same string, so
    ''' the function returns False and the cell is left alone.
    ''' </summary>
    Private Function CleaningRule(ctx As CellContext, ByRef result As Object) As Boolean
        If TypeOf ctx.Value Is String Then
            result = oneCell(ctx.Value)
            ' A result that is no longer a String, a Double from text-to-numbers, always counts as
            ' a change. A string counts only when it differs character for character.
            Return Not (TypeOf result Is String AndAlso
                        String.Equals(CStr(result), CStr(ctx.Value), StringComparison.Ordinal))
        ElseIf convert_numbers_to_text AndAlso TypeOf ctx.Value Is Double AndAlso Not ctx.IsDate Then
            result = ctx.Shown()
            Return True
        End If
        Return False 'dates/errors/booleans/empty cells are left untouched
    End Function


    ''' <summary>
    ''' The steps run in a fixed order that matters. Line breaks become spaces before space
    ''' handling. Tabs become spaces before control characters are stripped, so "a&lt;tab&gt;b"
    ''' becomes "a b" and not "ab". Character 160 becomes a plain space before collapsing and
    ''' trimming. Collapsing happens before trimming. With every cleanup option on, "  a", CRLF, "
    ''' b " becomes "  a   b ", then " a b ", then "a b".
    ''' </summary>
    Private Function oneCell(cellValue As Object) As Object
        Dim mycel As String = CStr(cellValue)
        If mycel.Length = 0 Then Return cellValue

        If remove_line_breaks Then
            ' CRLF is replaced first so a Windows line break gives one space, not two.
            mycel = mycel.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ")
        End If
        If remove_non_printing Then
            mycel = rxNonPrinting.Replace(mycel.Replace(vbTab, " "), "")
        End If
        If trim_leading_trailing OrElse remove_excess_spaces Then
            ' The collapse regex and the later Trim step are then able to treat character 160 as
            ' an ordinary space.
            mycel = mycel.Replace(Chr(160), " "c)
        End If
        If remove_excess_spaces Then
            mycel = rxExcessSpaces.Replace(mycel, " ")
        End If
        If trim_leading_trailing Then
            ' String.Trim removes all leading and trailing white space, not only the spaces
            ' produced above.
            mycel = mycel.Trim()
        End If

        ' Text that reads as a number or a date keeps its case. For example, "1e5" is not turned
        ' into "1E5".
        If Not IsNumeric(mycel) AndAlso Not IsDate(mycel) Then
            If convert_to_proper Then mycel = StrConv(mycel, VbStrConv.ProperCase)
            If convert_to_sentence Then mycel = SafeCellWriter.ToSentenceCase(mycel)
            If convert_to_lower Then mycel = LCase(mycel)
            If convert_to_upper Then mycel = UCase(mycel)
        End If

        If convert_text_to_numbers AndAlso SafeCellWriter.IsOrdinaryNumber(mycel) Then
            ' If CDbl fails, the exception is swallowed and the cleaned string is returned
            ' instead.
            Try : Return CDbl(mycel) : Catch : End Try
        End If

        Return mycel
    End Function

    Private Structure ExcelState
        Public EnableEvents As Boolean
        Public Calculation As Microsoft.Office.Interop.Excel.XlCalculation
        Public ScreenUpdating As Boolean
        Public DisplayAlerts As Boolean
        Public Cursor As Microsoft.Office.Interop.Excel.XlMousePointer
    End Structure
    ''' <summary>
    ''' The late-bound Object parameter lets each property be read and written by name. All five
    ''' settings are saved before any is changed, so SoftenExcel can put them back afterwards.
    ''' Calculation is set to manual so that writes don't trigger recalculation, and events are
    ''' switched off so that the sheet's handlers don't fire.
    ''' </summary>
    Private Function HardenExcel(xl As Object) As ExcelState
        Dim s As New ExcelState
        Try
            s.EnableEvents = xl.EnableEvents
            s.Calculation = xl.Calculation
            s.ScreenUpdating = xl.ScreenUpdating
            s.DisplayAlerts = xl.DisplayAlerts
            s.Cursor = xl.Cursor
            xl.EnableEvents = False
            xl.Calculation = Microsoft.Office.Interop.Excel.XlCalculation.xlCalculationManual
            xl.ScreenUpdating = False
            xl.DisplayAlerts = False
            xl.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlWait
        Catch : End Try
        Return s
    End Function
    ''' <summary>
    ''' Restores the settings captured by HardenExcel. It must be paired with HardenExcel in a
    ''' Finally block, or Excel is left with events off and calculation on manual.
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
            Label5.Visible = True
            Label5.Text = text
            ' Refresh repaints the label at once, because the cleaning loop runs on the UI thread
            ' and would otherwise block the paint.
            Label5.Refresh()
        Catch : End Try
    End Sub
    Private Sub HideLabel()
        Try
            Label5.Visible = False
            Label5.Text = ""
        Catch : End Try
    End Sub
    Private Sub ShowProgress(current As Long, total As Long, ByRef lastPct As Integer)
        If total > 0 Then
            ' Integer division truncates. For example, 37 cells done out of 200 gives 3700 \ 200 =
            ' 18.
            Dim pct As Integer = CInt(current * 100 \ total)
            ' The label is redrawn only after a rise of at least five points, or at 100. With
            ' lastPct at 15, a value of 18 does not update the label, while 20 does and becomes
            ' the new lastPct.
            If pct - lastPct >= 5 OrElse pct = 100 Then
                UpdateLabel(pct & " % " & LocalizationService.T("(Press 'ESC' to cancel)"))
                lastPct = pct
            End If
        End If
    End Sub

    Private Sub UCdatacleaning_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        f = Me
        LocalizationService.Instance.ApplyTo(Me)
        LoadRememberedSettings() 'getting settings from the registry in the Sub RememberMySettingsToolStripMenuItem_Click
    End Sub

    ''' <summary>
    ''' Missing registry values fall back to defaults: True for check boxes and radio buttons, empty
    ''' text for text boxes and the current value for number boxes. On Error Resume Next skips any
    ''' value that fails to convert. Each assignment fires the control's CheckedChanged handler, so
    ''' if all four trim options load as unchecked, chktrim ends up unchecked as well.
    ''' </summary>
    Private Sub LoadRememberedSettings()
        '----Getting UI settings from the registry-----
        On Error Resume Next
        '---setting checkbox checked or unchecked-----
        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "chktrim", Nothing) = Nothing Then
            ' GetValue returns the supplied default, Nothing here, both when the value is absent
            ' and when the key is absent. So a first run, or a run after Reset, takes these
            ' defaults.
            chktrim.Checked = True
            chktrimleadingtrailing.Checked = True
            chkremoveexcessspaces.Checked = True
            chkremovelinebreaks.Checked = True
            chkremovenonprinting.Checked = True
            chkchangecase.Checked = False
            rpropercase.Checked = True
            chkConvert.Checked = False
            chktexttonumbers.Checked = True
            chkbackupsheet.checked = False
        Else
            '----Getting checbox checkstate from registry----
            For Each ctl As Control In Me.Controls
                ' Controls inside group boxes are read from the group's own Controls collection,
                ' and top-level controls from the form's.
                If TypeOf ctl Is GroupBox Then
                    For Each chk As CheckBox In From chk1 As CheckBox In ctl.Controls.OfType(Of CheckBox)()
                        chk.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, True))
                    Next
                    For Each rdo As RadioButton In From rdo1 As RadioButton In ctl.Controls.OfType(Of RadioButton)()
                        rdo.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rdo.Name, True))
                    Next
                    '----Getting textbox content from registry----
                    For Each textb As TextBox In From textb1 As TextBox In ctl.Controls.OfType(Of TextBox)()
                        textb.Text = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & textb.Name, ""))
                    Next
                    '----Getting number content from registry----
                    For Each numb As NumericUpDown In From numb1 As NumericUpDown In ctl.Controls.OfType(Of NumericUpDown)()
                        numb.Value = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & numb.Name, numb.Value), Decimal)
                    Next
                End If
                If TypeOf ctl Is CheckBox Then
                    For Each chk As CheckBox In From chk1 As CheckBox In Me.Controls.OfType(Of CheckBox)()
                        chk.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, True))
                    Next
                End If
                If TypeOf ctl Is RadioButton Then
                    For Each rdo As RadioButton In From rdo1 As RadioButton In Me.Controls.OfType(Of RadioButton)()
                        rdo.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rdo.Name, True))
                    Next
                End If
                If TypeOf ctl Is TextBox Then
                    For Each textb As TextBox In From textb1 As TextBox In Me.Controls.OfType(Of TextBox)()
                        textb.Text = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & textb.Name, ""))
                    Next
                End If
                If TypeOf ctl Is NumericUpDown Then
                    For Each numb As NumericUpDown In From numb1 As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)()
                        numb.Value = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & numb.Name, numb.Value), Decimal)
                    Next
                End If
            Next
        End If
    End Sub

    Private Sub UCdatacleaning_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        On Error Resume Next
        ' The pane width is saved under a separate Panes key unless PaneChrome.SuppressSave says
        ' not to.
        If PaneChrome.SuppressSave(Me) Then Exit Sub
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCdatacleaning", CLng(CTP_datacleaning.Width))
    End Sub

    ''' <summary>
    ''' Saves every check box, radio, text box and number box, inside group boxes and at the top
    ''' level, under the keys LoadRememberedSettings reads.
    ''' </summary>
    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next
        '----Creating subkeys in the HKEY_CURRENT_USER registry key----
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF").Close()
        Dim reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        If reg IsNot Nothing Then reg.Close()
        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is GroupBox Then
                '----Save checkbox state into registry----
                For Each chk As CheckBox In From chk1 As CheckBox In ctl.Controls.OfType(Of  _
                        CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, chk.Checked)
                Next
                '----Save Radio button state into registry----
                For Each rdo As RadioButton In From rdo1 As RadioButton In ctl.Controls.OfType(Of  _
                        RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rdo.Name, rdo.Checked)
                Next
                '----Save textbox state into registry----
                For Each textb As TextBox In From textb1 As TextBox In ctl.Controls.OfType(Of TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & textb.Name, textb.Text)
                Next
                '----Save number state into registry----
                For Each numb As NumericUpDown In From numb1 As NumericUpDown In ctl.Controls.OfType(Of  _
                        NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & numb.Name, numb.Value)
                Next
            End If
            If TypeOf ctl Is CheckBox Then
                For Each chk As CheckBox In From chk1 As CheckBox In Me.Controls.OfType(Of CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, chk.Checked)
                Next
            End If
            If TypeOf ctl Is RadioButton Then
                For Each rdo As RadioButton In From rdo1 As RadioButton In Me.Controls.OfType(Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rdo.Name, rdo.Checked)
                Next
            End If
            If TypeOf ctl Is TextBox Then
                For Each textb As TextBox In From textb1 As TextBox In Me.Controls.OfType(Of TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & textb.Name, textb.Text)
                Next
            End If
            If TypeOf ctl Is NumericUpDown Then
                For Each numb As NumericUpDown In From numb1 As NumericUpDown In Me.Controls.OfType( _
                        Of NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & numb.Name, numb.Value)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Deleting the stored values, chktrim included, makes LoadRememberedSettings fall back to the defaults next
    ''' time. DeleteValue raises an error for a missing value, and On Error Resume Next carries on
    ''' past it.
    ''' </summary>
    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next
        ' The trim, case and convert options go back to the same values LoadRememberedSettings
        ' uses when nothing is stored.
        chktrim.Checked = True
        chktrimleadingtrailing.Checked = True
        chkremoveexcessspaces.Checked = True
        chkremovelinebreaks.Checked = True
        chkremovenonprinting.Checked = True
        chkchangecase.Checked = False
        rpropercase.Checked = True
        chkConvert.Checked = False
        chktexttonumbers.Checked = True
        ' Stored values are deleted by control name, both for controls inside group boxes and for
        ' the form's top-level controls. If OpenSubKey returns Nothing because the key is absent,
        ' the error is passed over like a missing value.
        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is GroupBox Then
                For Each chk As Control In From chk1 As Control In ctl.Controls.OfType(Of Control)()
                    With My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                        .DeleteValue(Me.Name & chk.Name)
                        .Close()
                    End With
                Next
            End If
            For Each chk As Control In From chk1 As Control In Me.Controls.OfType(Of Control)()
                With My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                    .DeleteValue(Me.Name & chk.Name)
                    .Close()
                End With
            Next
        Next
    End Sub

    ''' <summary>
    ''' A left click on the slide button opens the settings menu at the point clicked.
    ''' </summary>
    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown
        On Error Resume Next
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ContextMenuStrip1.Show(btnslide, e.Location)
        End If
    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        On Error Resume Next
        ' Opens the online help page for this feature.
        Navigate1("https://symetra.com/excel-data-cleaning/")
    End Sub

    ''' <summary>
    ''' Text-to-numbers and number-to-text are enabled only while the Convert group is checked.
    ''' </summary>
    Private Sub chkConvert_CheckedChanged(sender As Object, e As EventArgs) Handles chkConvert.CheckedChanged
        On Error Resume Next
        If chkConvert.Checked = True Then
            chktexttonumbers.Enabled = True
            chknumbertotext.Enabled = True
        Else
            chktexttonumbers.Enabled = False
            chknumbertotext.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The four case options are radio buttons, so normally only one case flag is on in oneCell.
    ''' </summary>
    Private Sub chkchangecase_CheckedChanged(sender As Object, e As EventArgs) Handles chkchangecase.CheckedChanged
        On Error Resume Next
        If chkchangecase.Checked = True Then
            rpropercase.Enabled = True
            rsentencecase.Enabled = True
            rlowercase.Enabled = True
            ruppercase.Enabled = True
        Else
            rpropercase.Enabled = False
            rsentencecase.Enabled = False
            rlowercase.Enabled = False
            ruppercase.Enabled = False
        End If
    End Sub

    Private Sub chktrimleadingtrailing_CheckedChanged(sender As Object, e As EventArgs) Handles chktrimleadingtrailing.CheckedChanged
        On Error Resume Next
        ' Unchecking the last of the four trim options also clears chktrim, whose own handler then
        ' disables all four.
        If Not chktrimleadingtrailing.Checked And Not chkremoveexcessspaces.Checked And Not chkremovelinebreaks.Checked And Not chkremovenonprinting.Checked Then
            chktrim.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Applies the same rule for the excess-spaces option: chktrim is cleared once no trim option
    ''' is left checked.
    ''' </summary>
    Private Sub chkremoveexcessspaces_CheckedChanged(sender As Object, e As EventArgs) Handles chkremoveexcessspaces.CheckedChanged
        On Error Resume Next
        If Not chktrimleadingtrailing.Checked And Not chkremoveexcessspaces.Checked And Not chkremovelinebreaks.Checked And Not chkremovenonprinting.Checked Then
            chktrim.Checked = False
        End If
    End Sub

    Private Sub chkremovelinebreaks_CheckedChanged(sender As Object, e As EventArgs) Handles chkremovelinebreaks.CheckedChanged
        On Error Resume Next
        If Not chktrimleadingtrailing.Checked And Not chkremoveexcessspaces.Checked And Not chkremovelinebreaks.Checked And Not chkremovenonprinting.Checked Then
            chktrim.Checked = False
        End If
    End Sub

    Private Sub chkremovenonprinting_CheckedChanged(sender As Object, e As EventArgs) Handles chkremovenonprinting.CheckedChanged
        On Error Resume Next
        If Not chktrimleadingtrailing.Checked And Not chkremoveexcessspaces.Checked And Not chkremovelinebreaks.Checked And Not chkremovenonprinting.Checked Then
            chktrim.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Only the space character is matched, so two or more spaces in a row collapse to one. Tabs
    ''' and other white space are handled elsewhere.
    ''' </summary>
    Private Shared ReadOnly rxExcessSpaces As New Regex(" {2,}", RegexOptions.Compiled)
    ''' <summary>
    ''' The .NET class subtraction -[\r\n] takes CR and LF out of the set. The set holds every
    ''' Unicode control character plus the two code points given. Line breaks therefore survive
    ''' non-printing removal unless remove_line_breaks is also set.
    ''' </summary>
    Private Shared ReadOnly rxNonPrinting As New Regex("[\p{Cc}" & ChrW(&H200B) & ChrW(&HFEFF) & "-[\r\n]]", RegexOptions.Compiled)

End Class
