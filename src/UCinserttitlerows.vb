' Builds a task-pane control that repeats a block of title rows through a destination range. The
' user picks a titles range and a destination range and sets an interval; the insert button then
' inserts whole worksheet rows after each interval of destination rows, working upward, and writes
' the titles' values into them. HardenExcel and SoftenExcel bracket that loop, saving application
' settings and then putting them back. ShowProgress reports progress in a label, and the shared
' get_out flag, set through ScanKeyboard, lets ESC stop the run. Control values are saved to and
' reloaded from a settings key under HKEY_CURRENT_USER, using the control name plus each child
' name; the pane width is saved on resize.
Imports Microsoft.Office.Core
Imports Dose_for_Excel.My
Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.Win32
Imports System.Runtime.CompilerServices
Imports System.Linq

Public Class UCinserttitlerows

    Private fnt As System.Drawing.Font

    ' مرجع للوصول السهل لهذا الـ UserControl من الـ CTP
    Public Shared f As UCinserttitlerows

    ' === Helper types & methods for responsiveness ===
    Private Structure ExcelState
        ''' <summary>
        ''' Snapshot of the five application settings that HardenExcel overrides, so SoftenExcel can
        ''' write each one back after the insert loop.
        ''' </summary>
        Public EnableEvents As Boolean
        Public Calculation As Excel.XlCalculation
        Public ScreenUpdating As Boolean
        Public DisplayAlerts As Boolean
        Public Cursor As Excel.XlMousePointer
    End Structure

    ''' <summary>
    ''' Calls are late-bound on Object. If any read or write throws, the rest is skipped, and fields
    ''' not yet read keep their default values (False or 0), which SoftenExcel later writes back.
    ''' </summary>
    Private Function HardenExcel(ByVal xl As Object) As ExcelState
        Dim st As New ExcelState()
        Try
            st.EnableEvents = CBool(xl.EnableEvents)
            st.Calculation = CType(xl.Calculation, Excel.XlCalculation)
            st.ScreenUpdating = CBool(xl.ScreenUpdating)
            st.DisplayAlerts = CBool(xl.DisplayAlerts)
            st.Cursor = CType(xl.Cursor, Excel.XlMousePointer)

            ' All five reads happen before any write, so the snapshot holds the user's settings
            ' rather than the hardened ones.
            xl.EnableEvents = False
            xl.Calculation = Excel.XlCalculation.xlCalculationManual
            xl.ScreenUpdating = False
            xl.DisplayAlerts = False
            xl.Cursor = Excel.XlMousePointer.xlWait
        Catch
            ' تجاهل
        End Try
        Return st
    End Function

    ''' <summary>
    ''' Restores in the same order the settings were changed; the first failing assignment silently
    ''' skips the remaining ones.
    ''' </summary>
    Private Sub SoftenExcel(ByVal xl As Object, ByVal prev As ExcelState)
        Try
            xl.EnableEvents = prev.EnableEvents
            xl.Calculation = prev.Calculation
            xl.ScreenUpdating = prev.ScreenUpdating
            xl.DisplayAlerts = prev.DisplayAlerts
            xl.Cursor = prev.Cursor
        Catch
            ' تجاهل
        End Try
    End Sub

    ''' <summary>
    ''' Refresh forces an immediate repaint so the text shows while the insert loop keeps the UI
    ''' thread busy.
    ''' </summary>
    Private Sub UpdateLabel(ByVal text As String)
        Try
            Label5.Visible = True
            Label5.Text = text
            Label5.Refresh()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' lastShownPct is ByRef so the caller's variable carries the last shown percentage between
    ''' calls. The label changes only when the percentage rose by at least 5 points or reached 100.
    ''' For example, with total 40, current 3 gives 7 and is shown; current 4 gives 10, only 3 above
    ''' 7, so it is skipped.
    ''' </summary>
    Private Sub ShowProgress(ByVal current As Long, ByVal total As Long, ByRef lastShownPct As Integer)
        If total <= 0 Then Exit Sub
        ' Integer division on Long values truncates, so 3*100\40 yields 7, not 7.5.
        Dim pct As Integer = CInt(current * 100 \ total)
        If pct - lastShownPct >= 5 OrElse pct = 100 Then
            UpdateLabel(CStr(pct) & " % (Press 'ESC' to cancel)")
            lastShownPct = pct
        End If
    End Sub

    ' يحوّل عنوان نصي (قد يحتوي [Book.xlsx]Sheet!A1:B2) إلى Range صالح
    Private Function ResolveAddressToRange(ByVal addr As String) As Excel.Range
        ' An address without brackets goes straight to Application.Range, which resolves it
        ' against the active sheet. A bracketed address is split by hand. For example,
        ' "'[Book1.xlsx]My Sheet'!A1" gives workbook "Book1.xlsx", rest "My Sheet'!A1", sheet "My
        ' Sheet" once the trailing quote is dropped, and local address "A1". Any failure returns
        ' Nothing.
        If String.IsNullOrEmpty(addr) Then Return Nothing

        Dim appRef As Excel.Application = Globals.ThisAddIn.Application

        ' Only the first bracket pair counts; a leading quote before "[" is skipped implicitly
        ' because the workbook name starts after r1.
        Dim r1 As Integer = addr.IndexOf("["c)
        Dim r2 As Integer = addr.IndexOf("]"c)

        If r1 < 0 OrElse r2 < 0 Then
            Try
                Return appRef.Range(addr)
            Catch
                Return Nothing
            End Try
        End If

        Try
            Dim wbName As String = addr.Substring(r1 + 1, r2 - r1 - 1)
            Dim rest As String = addr.Substring(r2 + 1)

            Dim bang As Integer = rest.IndexOf("!"c)
            If bang < 0 Then Return Nothing

            Dim wsName As String = rest.Substring(0, bang)
            If wsName.EndsWith("'") Then
                wsName = wsName.Substring(0, wsName.Length - 1)
            End If

            Dim localA1 As String = rest.Substring(bang + 1)

            ' Both the workbook and the sheet must be open and found by name, or the Catch returns
            ' Nothing.
            Dim ws As Excel.Worksheet = CType(appRef.Workbooks(wbName).Sheets(wsName), Excel.Worksheet)
            Return ws.Range(localA1)
        Catch
            Return Nothing
        End Try
    End Function
    ' === End helpers ===

    Private Sub UCinserttitlerows_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        f = Me ' حفظ مرجع للوصول السهل من الـ CTP لهذا الـ UserControl

        ' Apply localization
        LocalizationService.Instance.ApplyTo(Me)

        ' Restores saved control values after localization, so stored texts are not overwritten by
        ' the localized defaults.
        LoadRememberedSettings()


    End Sub

    ''' <summary>
    ''' On Error Resume Next makes each failed read skip only that statement. The key is opened only
    ''' to test that it exists; values are read with full-path GetValue calls. The stored interval
    ''' value acts as a marker: when it reads as an empty string the three inputs are reset,
    ''' otherwise every control's saved value is applied. Missing values fall back to True for check
    ''' and radio boxes, "" for text boxes and the current value for numeric boxes.
    ''' </summary>
    Private Sub LoadRememberedSettings()

        On Error Resume Next

        Dim currentKey1 As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)

        If Not currentKey1 Is Nothing Then
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "UDinterval", True) = "" Then
                txtTitlesRange.Text = ""
                txtInsertRange.Text = ""
                UDinterval.Value = 1
            Else

                For Each ctrl As Control In Me.Controls

                    ' Group boxes hold the option controls, so their direct children are restored
                    ' by type; nested containers deeper than one level are not visited.
                    If TypeOf ctrl Is GroupBox Then
                        For Each c As CheckBox In ctrl.Controls.OfType(Of CheckBox)
                            c.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, True)
                        Next c

                        For Each rb As RadioButton In ctrl.Controls.OfType(Of RadioButton)
                            rb.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rb.Name, True)
                        Next rb

                        For Each tb As TextBox In ctrl.Controls.OfType(Of TextBox)
                            tb.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & tb.Name, "")
                        Next tb


                        For Each ND As NumericUpDown In ctrl.Controls.OfType(Of NumericUpDown)
                            ' A stored number outside the control's Minimum–Maximum range raises
                            ' an error, which Resume Next skips, leaving the current value.
                            ND.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ND.Name, ND.Value)
                        Next ND

                    End If

                    ' Top-level controls are restored by reapplying every top-level control of the
                    ' same type, which repeats once per such control but ends in the same state.
                    If TypeOf ctrl Is CheckBox Then
                        For Each c As CheckBox In Me.Controls.OfType(Of CheckBox)
                            c.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, True)
                        Next c
                    End If

                    If TypeOf ctrl Is RadioButton Then
                        For Each rb As RadioButton In Me.Controls.OfType(Of RadioButton)
                            rb.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rb.Name, True)
                        Next rb
                    End If

                    If TypeOf ctrl Is TextBox Then
                        For Each tb As TextBox In Me.Controls.OfType(Of TextBox)
                            tb.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & tb.Name, "")
                        Next tb
                    End If

                    If TypeOf ctrl Is NumericUpDown Then
                        For Each ND As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)
                            ND.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ND.Name, ND.Value)
                        Next ND
                    End If

                Next ctrl
            End If
            ' The key was opened only for the existence check, so it is closed once all values are
            ' applied.
            currentKey1.Close()
        End If




    End Sub

    ''' <summary>
    ''' The pane width is written to a separate key unless PaneChrome.SuppressSave reports that
    ''' saving is suppressed for this control; errors are ignored.
    ''' </summary>
    Private Sub UCinserttitlerows_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        On Error Resume Next
        ' Store the width of the task pane in the registry
        If Not PaneChrome.SuppressSave(Me) Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCinserttitlerows", CLng(mprocedures.CTP_inserttitlerows.Width))
        End If

    End Sub

    Private Sub btnslide_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnslide.MouseDown

        ' A left click opens the settings menu (remember, reset, help) at the click point.
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            ContextMenuStrip1.Show(btnslide, e.Location)

        End If

    End Sub

    ''' <summary>
    ''' CreateSubKey first makes sure the key exists, so the later OpenSubKey can open it. Each
    ''' value is named Me.Name plus the control name, matching the names LoadRememberedSettings
    ''' reads. Boolean and Decimal values go through Registry.SetValue and are read back by implicit
    ''' conversion.
    ''' </summary>
    Private Sub RememberMySettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF").Close()

        Dim currentKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)

        Dim ctrl As Control
        For Each ctrl In Me.Controls

            If TypeOf ctrl Is GroupBox Then
                For Each c As CheckBox In ctrl.Controls.OfType(Of CheckBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, c.Checked)
                Next c

                For Each rb As RadioButton In ctrl.Controls.OfType(Of RadioButton)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rb.Name, rb.Checked)
                Next rb

                For Each tb As TextBox In ctrl.Controls.OfType(Of TextBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & tb.Name, tb.Text)
                Next tb

                For Each ND As NumericUpDown In ctrl.Controls.OfType(Of NumericUpDown)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ND.Name, ND.Value)
                Next ND
            End If

            ' As in loading, each top-level control of a type causes all top-level controls of
            ' that type to be written again, with the same values each time.
            If TypeOf ctrl Is CheckBox Then
                For Each c As CheckBox In Me.Controls.OfType(Of CheckBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, c.Checked)
                Next c
            End If

            If TypeOf ctrl Is RadioButton Then
                For Each rb As RadioButton In Me.Controls.OfType(Of RadioButton)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rb.Name, rb.Checked)
                Next rb
            End If
            If TypeOf ctrl Is TextBox Then
                For Each tb As TextBox In Me.Controls.OfType(Of TextBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & tb.Name, tb.Text)
                Next tb
            End If
            If TypeOf ctrl Is NumericUpDown Then
                For Each ND As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ND.Name, ND.Value)
                Next ND
            End If
        Next ctrl
        currentKey.Close()


    End Sub


    ''' <summary>
    ''' Clears the three inputs and deletes every stored value named after a child of a group box or
    ''' a top-level control. DeleteValue throws when a value is absent; Resume Next moves on to the
    ''' next name.
    ''' </summary>
    Private Sub ResetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next
        txtTitlesRange.Text = ""
        txtInsertRange.Text = ""
        UDinterval.Value = 1

        Dim ctrl As Control
        For Each ctrl In Me.Controls

            If TypeOf ctrl Is GroupBox Then
                For Each c As Control In ctrl.Controls.OfType(Of Control)
                    Dim currentKey As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                    currentKey.DeleteValue(Me.Name & c.Name)
                    currentKey.Close()

                Next c
            End If

            ' This inner loop sits inside the outer one, so the top-level deletions run once per
            ' top-level control; after the first pass the values are gone and later passes only
            ' raise skipped errors.
            For Each c As Control In Me.Controls.OfType(Of Control)
                Dim currentKey As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                currentKey.DeleteValue(Me.Name & c.Name)
                currentKey.Close()

            Next c
        Next ctrl

    End Sub

    ''' <summary>
    ''' InputBox with Type 8 returns a Range. When the user cancels it returns False, the assignment
    ''' to a Range fails and control jumps to Error_Handling, leaving the text unchanged. The
    ''' default shown is the current text's range, or the selection when the box is empty.
    ''' </summary>
    Private Sub btnselect1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnselect1.Click
        On Error GoTo Error_Handling

        Dim inputRange As Excel.Range
        inputRange = Globals.ThisAddIn.Application.Selection

        If txtTitlesRange.Text <> "" Then
            inputRange = Globals.ThisAddIn.Application.InputBox(Prompt:="Range", Title:="Dose for Excel", Default:=Globals.ThisAddIn.Application.Range(txtTitlesRange.Text).Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle), Type:=8)
        Else
            inputRange = Globals.ThisAddIn.Application.InputBox(Prompt:="Range", Title:="Dose for Excel", Default:=inputRange.Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle), Type:=8)
        End If
        ' External:=True with relative row and column gives a workbook- and sheet-qualified
        ' address such as "[Book1.xlsx]Sheet1!A1:B2", which ResolveAddressToRange later parses.
        txtTitlesRange.Text = inputRange.Address(0, 0, Excel.XlReferenceStyle.xlA1, True)


Error_Handling:

    End Sub

    ''' <summary>
    ''' Same picker as the titles button, but it fills the destination range box.
    ''' </summary>
    Private Sub btnselect2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnselect2.Click
        On Error GoTo Error_Handling

        Dim inputRange As Excel.Range
        inputRange = Globals.ThisAddIn.Application.Selection

        If txtInsertRange.Text <> "" Then
            inputRange = Globals.ThisAddIn.Application.InputBox(Prompt:="Range", Title:="Dose for Excel", Default:=Globals.ThisAddIn.Application.Range(txtInsertRange.Text).Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle), Type:=8)
        Else
            inputRange = Globals.ThisAddIn.Application.InputBox(Prompt:="Range", Title:="Dose for Excel", Default:=inputRange.Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle), Type:=8)
        End If
        txtInsertRange.Text = inputRange.Address(0, 0, Excel.XlReferenceStyle.xlA1, True)

Error_Handling:

    End Sub

    ''' <summary>
    ''' Validates the inputs and resolves both addresses, then inserts rows upward. For example,
    ''' destination A2:F11 (10 rows), interval 3 and one title row give copyCount 3. The loop
    ''' inserts at row 11, then 8, then 5. Going upward keeps the rows not yet processed from
    ''' shifting, so the titles land after each block of 3 data rows.
    ''' </summary>
    Private Sub btninsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btninsert.Click
        Dim msg As String = ""
        ' Validation messages
        If txtTitlesRange.Text = "" Then
            msg = msg & LocalizationService.T("-Titles range is missing.") & vbCrLf
        End If

        If txtInsertRange.Text = "" Then
            msg = msg & LocalizationService.T("-Insert range is missing.") & vbCrLf
        End If
        ' The numeric box's Text is checked because its Value always holds a number even when the
        ' user has cleared the text.
        If UDinterval.Text = "" Then
            msg = msg & LocalizationService.T("-Interval rows is missing.") & vbCrLf
        End If

        If msg <> "" Then
            MsgBox(msg, MsgBoxStyle.Critical, LocalizationService.T("Insert Titles Rows"))
            Exit Sub
        End If

        '------------------------

        Dim xl As Excel.Application = Globals.ThisAddIn.Application

        ' Resolve ranges (support workbook-qualified addresses)
        Dim ttlTemp As Excel.Range = ResolveAddressToRange(txtTitlesRange.Text)
        Dim toTemp As Excel.Range = ResolveAddressToRange(txtInsertRange.Text)

        ' قيم افتراضية لتفادي 'unassigned'
        Dim intervalValue As Long = 0
        Dim cols As Long = 0
        Dim startRow As Long = 0
        Dim startCol As Long = 0
        Dim copyCount As Long = 0
        Dim wsTo As Excel.Worksheet = Nothing

        ' A destination that fails to resolve also shows the titles-range message.
        If ttlTemp Is Nothing OrElse toTemp Is Nothing Then
            MsgBox(LocalizationService.T("-Titles range is missing."), MsgBoxStyle.Critical, LocalizationService.T("Insert Titles Rows"))
            Exit Sub
        End If

        ' Intersect to avoid whole column references when possible
        Try
            Dim wsTitles As Excel.Worksheet = ttlTemp.Worksheet
            ' Intersect returns Nothing when the ranges do not overlap; the original range is then
            ' kept. With a whole-column titles range it trims the rows to the used area.
            Dim tmp As Excel.Range = xl.Intersect(ttlTemp, wsTitles.UsedRange)
            If Not tmp Is Nothing Then ttlTemp = tmp
        Catch
        End Try

        ' Safety: destination entirely full rows?
        wsTo = toTemp.Worksheet

        ' A destination covering every sheet row would give an enormous copyCount, and inserted
        ' rows would push data past the sheet's end, so it is refused.
        If toTemp.Rows.Count >= wsTo.Rows.Count Then
            MsgBox(LocalizationService.T("Destination range spans the entire sheet. Please specify a bounded range such as A1:F10000."), MsgBoxStyle.Critical, LocalizationService.T("Insert Titles Rows"))
            Exit Sub
        End If

        intervalValue = CLng(UDinterval.Value)
        ' An interval below 1 exits silently, which also avoids division by zero below.
        If intervalValue < 1 Then Exit Sub

        Dim titleRows As Long = ttlTemp.Rows.Count
        cols = ttlTemp.Columns.Count
        If titleRows < 1 OrElse cols < 1 Then Exit Sub

        startRow = toTemp.Row
        startCol = toTemp.Column
        ' Integer division: a destination with fewer rows than the interval yields 0 copies and
        ' nothing is done.
        copyCount = toTemp.Rows.Count \ intervalValue
        If copyCount < 1 Then Exit Sub

        ' Read titles values (array for speed)
        Dim titlesVals As Object = Nothing
        Try
            ' A multi-cell range returns a 2-D array and a single cell returns a scalar. Either
            ' can be assigned back to a range of the same shape.
            titlesVals = ttlTemp.Value
        Catch
            titlesVals = Nothing
        End Try

        ' Harden Excel for speed and UI feedback
        Dim st = HardenExcel(xl)
        ' The shared cancel flag is cleared first so a cancellation left from an earlier run does
        ' not stop this one.
        mprocedures.get_out = False
        Try
            UpdateLabel("Inserting title rows...")
            Dim lastPct As Integer = 0

            ' Safer bottom-up loop
            For j As Long = copyCount To 1 Step -1
                mprocedures.ScanKeyboard("") ' allow ESC
                If mprocedures.get_out Then Exit For

                ' destRow is measured from the destination's first row before any insertion;
                ' processing the highest j first keeps that arithmetic valid.
                Dim destRow As Long = startRow + (j * intervalValue)

                Try
                    ' Insert Entire Rows (directly between intervals)
                    Dim rowsToInsert As Excel.Range = wsTo.Range(wsTo.Rows(destRow), wsTo.Rows(destRow + titleRows - 1))
                    rowsToInsert.Insert()
                Catch
                    ' If an insertion fails, the remaining copies are abandoned; Finally still
                    ' restores the settings.
                    Exit For
                End Try

                Try
                    ' Paste values
                    Dim dstStart = wsTo.Cells(destRow, startCol)
                    Dim dstEnd = wsTo.Cells(destRow + titleRows - 1, startCol + cols - 1)
                    Dim dst As Excel.Range = wsTo.Range(dstStart, dstEnd)
                    dst.Value = titlesVals
                Catch
                End Try

                ' copyCount - j + 1 counts the iterations done, since j counts down from
                ' copyCount.
                ShowProgress(copyCount - j + 1, copyCount, lastPct)
            Next j

            UpdateLabel("Finalizing...")
        Finally
            ' Restore Excel settings
            SoftenExcel(xl, st)
            Try
                Label5.Visible = False
            Catch
            End Try
        End Try

    End Sub
    Private Sub UDinterval_LostFocus(sender As Object, e As EventArgs) Handles UDinterval.LostFocus
        On Error Resume Next
        ' A cleared or non-numeric entry is replaced by 1, the smallest interval the insert button
        ' accepts.
        If Not IsNumeric(UDinterval.Text) = True Or UDinterval.Text = Nothing Then
            UDinterval.Text = 1
        End If
    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        ' Opens the help page for this tool through the shared navigation helper.
        mprocedures.Navigate1("https://symetra.com/excel-insert-title-rows/")
    End Sub
End Class
