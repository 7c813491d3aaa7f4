' Provides a task-pane control that inserts text, a running serial number, or both into the
' selected cells of the active Excel worksheet. Clicking OK validates the inputs and narrows the
' selection to used, visible cells. It then checks sheet protection, optionally backs up the
' sheet, and copies the option controls into class fields. Each area is passed to
' SafeCellWriter.CleanArea with AddTextRule as the per-cell callback, and AddTextRule turns the
' value into text and hands it to oneCell to build the new string. Excel events, calculation,
' screen updating, alerts and cursor are switched off for the run and restored in a Finally block.
' Options are saved to and loaded from the current user's registry, and option changes re-run
' RefreshUiState to enable only the inputs that apply.
Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.Win32
Imports System.Text.RegularExpressions

Public Class UCinsertbeforeafter
    Dim fnt As Font
    ''' <summary>
    ''' Set to Me in the Load handler, so it holds the most recently loaded instance.
    ''' </summary>
    Public Shared f As UCinsertbeforeafter
    ''' <summary>
    ''' The Boolean flags below are refreshed from the controls at the start of every OK run, and
    ''' oneCell reads them for each cell.
    ''' </summary>
    Dim textBoolean As Boolean = False
    Dim beforeFirstCharBoolean As Boolean = False
    Dim afterLastCharBoolean As Boolean = False
    Dim specifyBoolean As Boolean = False
    Dim onlyAddToBoolean As Boolean = False
    Dim snBoolean As Boolean = False
    Dim includeEmptyCellsBoolean As Boolean = False
    Dim skipNonTextCellsBoolean As Boolean = False
    ''' <summary>
    ''' Marks whether the current insertion pass in oneCell has made its first insertion; each pass
    ''' clears it before it starts.
    ''' </summary>
    Dim reset1 As Boolean = False
    ' Running state
    Private buf_SN As Integer
    ''' <summary>
    ''' The separator written between the serial number and the cell text, copied from
    ''' txtSeparatedBy at the start of each run.
    ''' </summary>
    Private txtSeparatedByVar As String
    Private txtbeforeVar As String
    Private txtSpecifyVar As String
    ''' <summary>
    ''' Scratch state shared across oneCell calls: sum_len and k accumulate the length already
    ''' inserted so later positions can be shifted, and new_value1 keeps the string as it was before
    ''' a pass began. Each pass resets them.
    ''' </summary>
    Dim sum_len As Integer, new_value1 As String, cOnlyAddToIndex As Integer, k As Integer


    ''' <summary>
    ''' Runs the whole operation in order: validate, resolve the range, refuse blank or protected
    ''' targets, back up, snapshot the options, harden Excel, process each area, and restore Excel.
    ''' </summary>
    Private Sub btnok_Click(sender As Object, e As EventArgs) Handles btnok.Click
        ' Pre-flight checks
        If rText.Checked And txtbefore.Text = "" Then
            MsgBox(LocalizationService.T("-Please fill in Text."), vbCritical + vbOKOnly, LocalizationService.T("Insert before or/and after"))
            Exit Sub
        End If
        If rText.Checked And rSpecify.Checked And txtSpecify.Text = "" Then
            MsgBox(LocalizationService.T("-Please fill in Specify."), vbCritical + vbOKOnly, LocalizationService.T("Insert before or/and after"))
            Exit Sub
        End If

        Dim app = Globals.ThisAddIn.Application
        Dim sheet As Excel.Worksheet = Nothing
        Try
            ' The cast fails when the active sheet is not a worksheet, such as a chart sheet. The
            ' error is swallowed and sheet stays Nothing, which ends the click.
            sheet = CType(app.ActiveSheet, Excel.Worksheet)
        Catch
        End Try
        If sheet Is Nothing Then Exit Sub

        ' Scope
        Dim rng As Excel.Range = Nothing
        Try
            Dim sel = app.ActiveWindow.Selection.address
            ' When the selection address equals the whole-sheet address, the entire sheet is
            ' selected, so UsedRange is used instead to avoid visiting every cell of the grid.
            If sel = (CType(sheet, Excel._Worksheet).Range(sheet.Cells(1, 1), sheet.Cells(sheet.Rows.Count, sheet.Columns.Count))).address Then
                rng = sheet.UsedRange
            Else
                rng = CType(sheet, Excel._Worksheet).Range(sel)
            End If
        Catch
        End Try
        If rng Is Nothing Then Exit Sub

        Dim changeCellType As Excel.Range = Nothing
        Try
            ' Intersect with UsedRange trims whole-row or whole-column selections down to cells
            ' that can hold data. When the two ranges do not overlap, Intersect returns Nothing
            ' and the unclipped range is kept.
            changeCellType = app.Intersect(rng, sheet.UsedRange)
        Catch
        End Try
        If changeCellType Is Nothing Then changeCellType = rng

        Dim rng1 = Nothing
        Try
            ' The result of VisibleCellsOf replaces the range only when it is non-null. If it
            ' throws or returns nothing, the range from the previous step is used.
            rng1 = VisibleCellsOf(changeCellType)
        Catch
        End Try
        If rng1 IsNot Nothing Then changeCellType = rng1
        If changeCellType IsNot Nothing Then

            ' Unless empty cells are included, the run is refused when no cell has content.
            If chkemptycells.Checked = False Then
                'check if all cells have value (nothing) or blank
                Dim blank As Boolean = False

                Try
                    ' blank becomes True when CountA finds at least one non-empty cell. If CountA
                    ' throws, blank stays False and the run is refused as if every cell were
                    ' empty.
                    blank = app.WorksheetFunction.CountA(changeCellType) > 0
                Catch
                End Try

                If blank = False Then
                    MsgBox(LocalizationService.T("-Please select NON-Blank cells."), vbCritical + vbOKOnly, LocalizationService.T("Insert before or/and after"))
                    Exit Sub
                End If
            End If

            ' Protection is checked before the backup copy, so a refused run leaves no extra sheet
            ' behind.
            If SafeCellWriter.IsBlockedByProtection(sheet, changeCellType) Then
                DoseMsgBox(LocalizationService.T("This sheet is protected. Please unprotect it, then try again."), vbCritical, LocalizationService.T("Insert before or/and after"))
                Exit Sub
            End If

            ' The backup is made before any cell is written, so it holds the pre-change values.
            If chkbackupsheet.Checked Then
                CopySheet()
            End If

            ' The options are copied into fields so the per-cell callback, which runs many times,
            ' does not have to read each control on every call.
            textBoolean = rText.Checked
            beforeFirstCharBoolean = rBeforeFirstChar.Checked
            afterLastCharBoolean = rAfterLastChar.Checked
            specifyBoolean = rSpecify.Checked
            onlyAddToBoolean = rOnlyAddTo.Checked
            snBoolean = chkSN.Checked
            includeEmptyCellsBoolean = chkemptycells.Checked
            skipNonTextCellsBoolean = chkSkipNonText.Checked
            ' buf_SN is the serial counter. It starts at the spinner value and oneCell adds one
            ' each time it numbers a cell, so a start of 1 over three cells writes 1, 2 and 3.
            buf_SN = CInt(txtSN.Value)
            txtSeparatedByVar = txtSeparatedBy.Text
            txtbeforeVar = txtbefore.Text
            txtSpecifyVar = txtSpecify.Text
            ' This index chooses which of the four character classes oneCell inserts before: 0, 1,
            ' 2 or 3.
            cOnlyAddToIndex = cOnlyAddTo.SelectedIndex

            ' Only serial numbering depends on the order in which cells are visited, because every
            ' other rule gives the same result for a cell wherever it falls. This flag is
            ' therefore true only when numbering with top-to-bottom selected.
            Dim moveHorizontally As Boolean = (snBoolean AndAlso rToptoBottom.Checked)

            ' Cell count snapshot for the progress percent.
            Dim totalCells As Long = 0
            Try
                ' The count is used only for the progress percentage. If reading it fails, it
                ' stays 0 and ShowProgress then draws nothing.
                totalCells = changeCellType.Cells.Count
            Catch
            End Try

            ' Harden Excel before starting the macro
            Dim prev = HardenExcel(app)
            ' get_out is cleared before the loop and checked before and after each area.
            ' ScanKeyboard is called once per area so that a cancel request can stop the run
            ' between areas.
            get_out = False
            Try
                UpdateLabel(LocalizationService.T("Preparing..."))
                Dim processed As Long = 0
                Dim lastPct As Integer = 0
                For Each area As Excel.Range In changeCellType.Areas
                    ScanKeyboard("")
                    If get_out Then Exit For
                    ' processed is the running cell count shared across areas. lastPct is a local
                    ' captured by the lambda, so each ByRef update made by ShowProgress carries
                    ' over to the next callback.
                    SafeCellWriter.CleanArea(area, AddressOf AddTextRule, False, includeEmptyCellsBoolean, moveHorizontally, processed,
                        Sub(done) ShowProgress(done, totalCells, lastPct))
                    If get_out Then Exit For
                Next
            Catch ex As Exception
                MsgBox(LocalizationService.T("Error:") & ex.Message, vbCritical + vbOKOnly, LocalizationService.T("Insert before or/and after"))
            Finally
                ' The Finally block always hides the progress label and puts Excel's settings
                ' back, even after an error or a cancel.
                HideLabel()
                SoftenExcel(app, prev)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Holds the application settings that HardenExcel changes, so SoftenExcel can put each one
    ''' back exactly.
    ''' </summary>
    Private Structure ExcelState
        Public EnableEvents As Boolean
        Public Calculation As Excel.XlCalculation
        Public ScreenUpdating As Boolean
        Public DisplayAlerts As Boolean
        Public Cursor As Excel.XlMousePointer
    End Structure

    ''' <summary>
    ''' The current values are read before anything is overwritten. Manual calculation, no events,
    ''' no alerts and no screen updates keep each cell write from triggering recalculation, event
    ''' handlers or redraws during the loop.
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
            xl.Calculation = Excel.XlCalculation.xlCalculationManual
            xl.ScreenUpdating = False
            xl.DisplayAlerts = False
            xl.Cursor = Excel.XlMousePointer.xlWait
        Catch
        End Try
        Return s
    End Function

    ''' <summary>
    ''' Restores what HardenExcel recorded. It is called from the Finally block in btnok_Click, so
    ''' it runs whether or not processing succeeded.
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
    ''' Refresh forces an immediate repaint, because the UI thread stays busy in the cell loop and
    ''' would not otherwise redraw the label.
    ''' </summary>
    Private Sub UpdateLabel(text As String)
        Try
            Label5.Visible = True
            Label5.Text = text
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
    ''' Integer percentage with throttling: with total 200 and current 23, pct is 23*100\200 = 11.
    ''' The label updates only when pct has moved at least 5 points since the last update, or has
    ''' reached 100.
    ''' </summary>
    Private Sub ShowProgress(current As Long, total As Long, ByRef lastPct As Integer)
        If total <= 0 Then Exit Sub
        ' The multiplication is done in Long before dividing, so large cell counts do not lose the
        ' fraction too early.
        Dim pct As Integer = CInt(current * 100 \ total)
        If pct - lastPct >= 5 OrElse pct = 100 Then
            UpdateLabel(CStr(pct) & LocalizationService.T(" % (Press 'ESC' to cancel)"))
            lastPct = pct
        End If
    End Sub

    ''' <summary>
    ''' Enables each input only when the option that uses it is active. The text box and its
    ''' placement group require Text mode, the separator, start value and direction require
    ''' numbering, and the position list and character-class list require their own choices within
    ''' Text mode.
    ''' </summary>
    Private Sub RefreshUiState()
        Dim rTextOn As Boolean = rText.Checked
        Dim snOn As Boolean = chkSN.Checked

        SetTb(txtbefore, rTextOn)
        GroupBox3.Enabled = rTextOn
        SetTb(txtSeparatedBy, snOn)
        Try : txtSN.Enabled = snOn : Catch : End Try
        Try : rToptoBottom.Enabled = snOn : Catch : End Try
        Try : rLefttoRight.Enabled = snOn : Catch : End Try
        SetTb(txtSpecify, rTextOn AndAlso rSpecify.Checked)
        Try : cOnlyAddTo.Enabled = (rTextOn AndAlso rOnlyAddTo.Checked) : Catch : End Try
    End Sub

    Private Sub SetTb(tb As TextBox, en As Boolean)
        Try : tb.Enabled = en : Catch : End Try
    End Sub

    ' Computes the new cell value + whether it differs from the original.
    Private Function AddTextRule(ctx As CellContext, ByRef result As Object) As Boolean
        ' Returning False leaves the cell as it is. Only empty cells, strings and Doubles reach
        ' oneCell, and every other value type is skipped.
        Dim txt As String
        If ctx.Value Is Nothing Then
            txt = ""
        ElseIf TypeOf ctx.Value Is String Then
            txt = CStr(ctx.Value)
            ' With skip enabled, a string that reads as a number or a date is treated as non-text
            ' and left alone.
            If skipNonTextCellsBoolean AndAlso (IsNumeric(txt) OrElse IsDate(txt)) Then Return False
        ElseIf TypeOf ctx.Value Is Double Then
            If skipNonTextCellsBoolean Then Return False
            ' A Double is turned into text through ctx.Shown rather than by converting the number
            ' itself.
            txt = ctx.Shown
        Else
            Return False
        End If

        Dim v As String = oneCell(txt)
        result = v
        ' The comparison is ordinal, so a change of case alone counts as a difference. The return
        ' value tells the caller whether the new value differs from the old one.
        Return Not String.Equals(v, txt, StringComparison.Ordinal)
    End Function

    ''' <summary>
    ''' Builds the new text in fixed order: serial prefix, then before/after text, then inserts at
    ''' the listed positions, then inserts before each character of a chosen class. Each step works
    ''' on the output of the step before it.
    ''' </summary>
    Private Function oneCell(cellValue)
        On Error Resume Next
        If snBoolean Then
            ' For example, with buf_SN 5, separator "-" and text "abc", the result is "5-abc" and
            ' the counter moves to 6 for the next cell.
            cellValue = buf_SN & txtSeparatedByVar & cellValue
            buf_SN = buf_SN + 1
        End If
        If textBoolean And beforeFirstCharBoolean Then cellValue = txtbeforeVar & cellValue
        If textBoolean And afterLastCharBoolean Then cellValue = cellValue & txtbeforeVar

        ' The comma-separated list gives character counts after which the text is inserted. Each
        ' count is compared with the length before this pass, and sum_len shifts later positions
        ' past earlier inserts. With "abcdef", "2,4" and "-", the result is first "ab-cdef", then
        ' Left(…, 1+4) gives "ab-cd-ef". This shifting assumes the positions are listed in
        ' ascending order.
        If textBoolean And specifyBoolean And txtSpecifyVar <> Nothing Then
            reset1 = False
            sum_len = 0
            new_value1 = cellValue
            Dim str As String = txtSpecify.Text
            Dim strArray() As String
            Dim sstr As String
            strArray = str.Split(",")
            For Each sstr In strArray
                ' Entries that are not numeric, or that point past the end of the text, are
                ' skipped.
                If IsNumeric(sstr) AndAlso sstr <= Len(new_value1) Then
                    If reset1 = False Then
                        cellValue = Strings.Left(cellValue, sstr) & txtbefore.Text & Mid(cellValue, sstr + 1, Len(cellValue) - sstr)
                        reset1 = True
                    Else
                        sum_len = sum_len + Len(txtbefore.Text)
                        cellValue = Strings.Left(cellValue, sum_len + sstr) & txtbefore.Text & Mid(cellValue, sum_len + sstr + 1, Len(cellValue) - (sum_len + sstr))
                    End If
                End If
            Next
        End If

        ' Inserts the text before each matching character. Matches are found on a snapshot taken
        ' before this pass, and k adds the length already inserted. With index 0, "aBcD" and "_":
        ' the insert before B gives "a_BcD", then k becomes 1 and the insert before D lands at
        ' 1+3, giving "a_Bc_D".
        If textBoolean And onlyAddToBoolean And cellValue <> Nothing Then
            If cOnlyAddToIndex = 0 Then
                reset1 = False
                sum_len = 0
                new_value1 = cellValue
                Dim text As String = new_value1
                k = 0
                Dim chars() As Char
                chars = text.ToCharArray
                For pos = 0 To (UBound(chars) + k)
                    If IsNumeric(chars(pos)) = False And Regex.IsMatch(chars(pos), "[A-Za-z]") Then
                        ' A letter that is unchanged by UCase is uppercase, so this branch only
                        ' matches A–Z.
                        If Asc(UCase(chars(pos))) = Asc(chars(pos)) Then
                            If reset1 = False Then
                                cellValue = Strings.Left(cellValue, pos) & txtbefore.Text & Mid(cellValue, pos + 1, Len(cellValue) - pos)
                                reset1 = True
                            Else
                                sum_len = sum_len + Len(txtbefore.Text)
                                k = k + Len(txtbefore.Text)
                                cellValue = Strings.Left(cellValue, k + pos) & txtbefore.Text & Mid(cellValue, k + pos + 1, Len(cellValue) - (k + pos))
                            End If
                        End If
                    End If
                Next
            End If

            If cOnlyAddToIndex = 1 Then
                reset1 = False
                sum_len = 0
                new_value1 = cellValue
                Dim text As String = new_value1
                k = 0
                Dim chars() As Char
                chars = text.ToCharArray
                For pos = 0 To (UBound(chars) + k)
                    If IsNumeric(chars(pos)) = False And Regex.IsMatch(chars(pos), "[A-Za-z]") Then
                        ' A letter that is unchanged by LCase is lowercase, so this branch only
                        ' matches a–z.
                        If Asc(LCase(chars(pos))) = Asc(chars(pos)) Then
                            If reset1 = False Then
                                cellValue = Strings.Left(cellValue, pos) & txtbefore.Text & Mid(cellValue, pos + 1, Len(cellValue) - pos)
                                reset1 = True
                            Else
                                sum_len = sum_len + Len(txtbefore.Text)
                                k = k + Len(txtbefore.Text)
                                cellValue = Strings.Left(cellValue, k + pos) & txtbefore.Text & Mid(cellValue, k + pos + 1, Len(cellValue) - (k + pos))
                            End If
                        End If
                    End If
                Next
            End If

            If cOnlyAddToIndex = 2 Then
                reset1 = False
                sum_len = 0
                new_value1 = cellValue
                Dim text As String = new_value1
                k = 0
                Dim chars() As Char
                chars = text.ToCharArray
                For pos = 0 To (UBound(chars) + k)
                    ' Index 2 matches any ASCII letter, whatever its case.
                    If IsNumeric(chars(pos)) = False And Regex.IsMatch(chars(pos), "[A-Za-z]") Then
                        If reset1 = False Then
                            cellValue = Strings.Left(cellValue, pos) & txtbefore.Text & Mid(cellValue, pos + 1, Len(cellValue) - pos)
                            reset1 = True
                        Else
                            sum_len = sum_len + Len(txtbefore.Text)
                            k = k + Len(txtbefore.Text)
                            cellValue = Strings.Left(cellValue, k + pos) & txtbefore.Text & Mid(cellValue, k + pos + 1, Len(cellValue) - (k + pos))
                        End If
                    End If
                Next
            End If

            If cOnlyAddToIndex = 3 Then
                reset1 = False
                sum_len = 0
                new_value1 = cellValue
                Dim text As String = new_value1
                k = 0
                Dim chars() As Char
                chars = text.ToCharArray
                For pos = 0 To (UBound(chars) + k)
                    ' Index 3 matches single digit characters only.
                    If IsNumeric(chars(pos)) = True Then
                        If reset1 = False Then
                            cellValue = Strings.Left(cellValue, pos) & txtbefore.Text & Mid(cellValue, pos + 1, Len(cellValue) - pos)
                            reset1 = True
                        Else
                            sum_len = sum_len + Len(txtbefore.Text)
                            k = k + Len(txtbefore.Text)
                            cellValue = Strings.Left(cellValue, k + pos) & txtbefore.Text & Mid(cellValue, k + pos + 1, Len(cellValue) - (k + pos))
                        End If
                    End If
                Next
            End If
        End If

        ' The value comes back as text, or as whatever the steps above produced when an error was
        ' skipped under On Error Resume Next.
        Return cellValue
    End Function

    ''' <summary>
    ''' Pressing Enter in the text box runs the same path as clicking OK.
    ''' </summary>
    Private Sub txtbefore_KeyDown(sender As Object, e As KeyEventArgs) Handles txtbefore.KeyDown
        If e.KeyCode = Keys.Enter Then btnok_Click(Nothing, EventArgs.Empty)
    End Sub

    Private Sub txtafter_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then btnok_Click(Nothing, EventArgs.Empty)
    End Sub

    Private Sub txtSN_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSN.KeyDown
        If e.KeyCode = Keys.Enter Then btnok_Click(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Settings are restored before RefreshUiState runs, so the enabled states match the restored
    ''' option values.
    ''' </summary>
    Private Sub UCinsertbeforeafter_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        f = Me
        ' Apply translations.
        LocalizationService.Instance.ApplyTo(Me)
        ToolTip1.SetToolTip(pInfoSpecify, LocalizationService.T("ToolTip_Specify_InsertBeforeAfter"))
        ToolTip1.SetToolTip(pInfoSN, LocalizationService.T("ToolTip_SN_InsertBeforeAfter"))
        LoadRememberedSettings()
        RefreshUiState()
    End Sub
    ''' <summary>
    ''' Reads values named by this control's Name followed by each child control's name. When the
    ''' stored chkSN entry equals an empty string, fixed defaults are applied instead. Missing check
    ''' box and radio button values fall back to True, text to empty, and numeric values to their
    ''' current value.
    ''' </summary>
    Private Sub LoadRememberedSettings()
        On Error Resume Next
        ' The key is opened only to test that it exists. The values themselves are read through
        ' Registry.GetValue, and the key is closed at the end.
        Dim rkSaved As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        If Not rkSaved Is Nothing Then
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "chkSN", True) = "" Then
                txtbefore.Text = ""
                rText.Checked = True
                rBeforeFirstChar.Checked = True
                txtSpecify.Text = ""
                cOnlyAddTo.SelectedIndex = 0
                txtSeparatedBy.Text = ""
                chkSN.Checked = False
                rToptoBottom.Checked = True
                chkemptycells.Checked = False
                chkSkipNonText.Checked = False
                chkbackupsheet.Checked = False
            Else
                ' Only controls placed directly on the pane, or directly inside one of its group
                ' boxes, are restored.
                For Each ctrl As Control In Me.Controls
                    If TypeOf ctrl Is GroupBox Then
                        For Each sctrl As CheckBox In ctrl.Controls.OfType(Of CheckBox)()
                            sctrl.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & sctrl.Name, True)
                        Next
                        For Each sctrl As RadioButton In ctrl.Controls.OfType(Of RadioButton)()
                            sctrl.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & sctrl.Name, True)
                        Next
                        For Each sctrl As TextBox In ctrl.Controls.OfType(Of TextBox)()
                            sctrl.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & sctrl.Name, "")
                        Next
                        For Each sctrl As NumericUpDown In ctrl.Controls.OfType(Of NumericUpDown)()
                            sctrl.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & sctrl.Name, sctrl.Value)
                        Next
                    End If
                    If TypeOf ctrl Is CheckBox Then
                        For Each sctrl As CheckBox In Me.Controls.OfType(Of CheckBox)()
                            sctrl.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & sctrl.Name, True)
                        Next
                    End If
                    If TypeOf ctrl Is RadioButton Then
                        For Each sctrl As RadioButton In Me.Controls.OfType(Of RadioButton)()
                            sctrl.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & sctrl.Name, True)
                        Next
                    End If
                    If TypeOf ctrl Is TextBox Then
                        For Each sctrl As TextBox In Me.Controls.OfType(Of TextBox)()
                            sctrl.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & sctrl.Name, "")
                        Next
                    End If
                    If TypeOf ctrl Is NumericUpDown Then
                        For Each sctrl As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)()
                            sctrl.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & sctrl.Name, sctrl.Value)
                        Next
                    End If
                Next
            End If
        End If
        If Not rkSaved Is Nothing Then rkSaved.Close()
    End Sub

    ''' <summary>
    ''' Saves the pane width on every resize unless PaneChrome.SuppressSave says not to. It uses a
    ''' registry location separate from the option settings.
    ''' </summary>
    Private Sub UCinsertbeforeafter_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        On Error Resume Next
        If PaneChrome.SuppressSave(Me) Then Exit Sub
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCinsertbeforeafter", CTP_insertbeforeafter.Width)
    End Sub
    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown
        ' A left click opens the options menu (remember, reset, help) at the point that was
        ' clicked.
        If e.Button = Windows.Forms.MouseButtons.Left Then ContextMenuStrip1.Show(btnslide, e.Location)
    End Sub

    ''' <summary>
    ''' Creating the key first ensures that it exists before any value is written. The values use
    ''' the same name scheme and the same control scope that LoadRememberedSettings reads back.
    ''' </summary>
    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF").Close()
        Dim rkSaved As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is GroupBox Then
                For Each sctrl As CheckBox In ctrl.Controls.OfType(Of CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & sctrl.Name, sctrl.Checked)
                Next
                For Each sctrl As RadioButton In ctrl.Controls.OfType(Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & sctrl.Name, sctrl.Checked)
                Next
                For Each sctrl As TextBox In ctrl.Controls.OfType(Of TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & sctrl.Name, sctrl.Text)
                Next
                For Each sctrl As NumericUpDown In ctrl.Controls.OfType(Of NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & sctrl.Name, sctrl.Value)
                Next
            End If
            If TypeOf ctrl Is CheckBox Then
                For Each sctrl As CheckBox In Me.Controls.OfType(Of CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & sctrl.Name, sctrl.Checked)
                Next
            End If
            If TypeOf ctrl Is RadioButton Then
                For Each sctrl As RadioButton In Me.Controls.OfType(Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & sctrl.Name, sctrl.Checked)
                Next
            End If
            If TypeOf ctrl Is TextBox Then
                For Each sctrl As TextBox In Me.Controls.OfType(Of TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & sctrl.Name, sctrl.Text)
                Next
            End If
            If TypeOf ctrl Is NumericUpDown Then
                For Each sctrl As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & sctrl.Name, sctrl.Value)
                Next
            End If
        Next
        If Not rkSaved Is Nothing Then rkSaved.Close()
    End Sub

    ''' <summary>
    ''' Puts the controls back to their defaults and deletes each saved value for them. A value that
    ''' does not exist raises an error, which On Error Resume Next skips so the loop carries on.
    ''' </summary>
    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next
        txtbefore.Text = ""
        rText.Checked = True
        rBeforeFirstChar.Checked = True
        txtSpecify.Text = ""
        cOnlyAddTo.SelectedIndex = 0
        txtSeparatedBy.Text = ""
        chkSN.Checked = False
        rToptoBottom.Checked = True
        chkemptycells.Checked = False
        chkSkipNonText.Checked = False
        chkbackupsheet.Checked = False

        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is GroupBox Then
                For Each sctrl In ctrl.Controls.OfType(Of Control)()
                    Dim rkSaved As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                    rkSaved.DeleteValue(Me.Name & sctrl.Name)
                    rkSaved.Close()
                Next
            End If
            For Each sctrl In Me.Controls.OfType(Of Control)()
                Dim rkSaved As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                rkSaved.DeleteValue(Me.Name & sctrl.Name)
                rkSaved.Close()
            Next
        Next
        ' RefreshUiState runs last so the enabled states follow the defaults just applied.
        RefreshUiState()
    End Sub

    ''' <summary>
    ''' Each option change re-runs RefreshUiState so the dependent inputs are enabled or disabled
    ''' straight away.
    ''' </summary>
    Private Sub chkSN_CheckedChanged(sender As Object, e As EventArgs) Handles chkSN.CheckedChanged
        RefreshUiState()
    End Sub

    Private Sub rText_CheckedChanged(sender As Object, e As EventArgs) Handles rText.CheckedChanged
        RefreshUiState()
    End Sub

    Private Sub rBeforeFirstChar_CheckedChanged(sender As Object, e As EventArgs) Handles rBeforeFirstChar.CheckedChanged
        RefreshUiState()
    End Sub

    Private Sub rAfterLastChar_CheckedChanged(sender As Object, e As EventArgs) Handles rAfterLastChar.CheckedChanged
        RefreshUiState()
    End Sub

    Private Sub rSpecify_CheckedChanged(sender As Object, e As EventArgs) Handles rSpecify.CheckedChanged
        RefreshUiState()
    End Sub

    Private Sub rOnlyAddTo_CheckedChanged(sender As Object, e As EventArgs) Handles rOnlyAddTo.CheckedChanged
        RefreshUiState()
    End Sub

    ''' <summary>
    ''' Opens the help page for this feature through Navigate1.
    ''' </summary>
    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        Navigate1("https://symetra.com/excel-insert-before-after/")
    End Sub


End Class
