' Implements a task pane that extracts part of the text in each cell of a single-column Excel
' range and writes the results down one column, starting at a chosen cell. The OK handler checks
' the inputs and copies the chosen mode (before, after or between markers) into form fields. It
' then walks the visible cells area by area and calls oneCell on each value; oneCell calls
' getBracketedText for the between mode. Excel settings are saved and switched off for the run and
' restored in a Finally block. The other handlers pick ranges, enable or disable options, and
' save, load or clear control values in the registry.
Imports System.Reflection
Imports Microsoft.Office.Interop.Excel
Public Class UCextracttext
    Private fnt As System.Drawing.Font
    ''' <summary>
    ''' Shared reference to the pane instance, set in the Load handler.
    ''' </summary>
    Public Shared f As UCextracttext
    Public Ws1 As String
    Public Ws2 As String
    Public Wb1 As String
    Public Wb2 As String
    Public WbCurrentName As String
    Public WsCurrentName As String
    ''' <summary>
    ''' Extraction settings copied from the controls at the start of each run, so that oneCell and
    ''' getBracketedText read fixed values instead of the controls while the loop runs.
    ''' </summary>
    Dim extractBefore As Boolean = False
    Dim extractAfter As Boolean = False
    Dim extractBetween As Boolean = False
    Dim extractOccrrence As Boolean = False
    Dim extractDelimeter As Boolean = False
    Dim extractIgnoreDuplicates As Boolean = False
    Dim beforeTextValue As String
    Dim afterTextValue As String
    Dim occurrenceValue As String
    Dim delimeterValue As String
    ''' <summary>
    ''' Scratch values used only by the after-text step of oneCell.
    ''' </summary>
    Dim afterTextLength As Integer
    Dim startPos As Integer

    ''' <summary>
    ''' Runs one extraction. Each failed Excel call is caught and leaves its variable as Nothing or
    ''' zero, so the checks that follow turn the failure into a message and an early exit.
    ''' </summary>
    Private Sub btnok_Click(sender As Object, e As EventArgs) Handles btnok.Click
        Dim xl1 As Application = Globals.ThisAddIn.Application
        Dim wsSource As Worksheet = Nothing
        Try
            wsSource = xl1.ActiveSheet
        Catch
        End Try
        If Not wsSource Is Nothing Then
            Dim rng1 As Range = Nothing
            Try
                ' When the whole sheet is selected, only the used range is processed, so the loop
                ' does not run over every row of the sheet.
                If wsSource.Range(wsSource.Cells(1), wsSource.Cells(wsSource.Rows.Count, wsSource.Columns.Count)).Address = xl1.ActiveWindow.Selection.address Then
                    rng1 = wsSource.Range(xl1.ActiveSheet.UsedRange.address)
                Else
                    ' Otherwise the source is the address typed or picked in the range box. The
                    ' pickers store an external address that includes the workbook and sheet.
                    rng1 = wsSource.Range(txtTitlesRange.Text)
                End If
            Catch
            End Try
            If txtResultRange.Text = "" Then
                MsgBox(LocalizationService.T("-Result range is missing."), MsgBoxStyle.Critical, LocalizationService.T("Extract Text"))
                Exit Sub
            End If
            Dim rng2 As Range = Nothing
            Try
                rng2 = xl1.Range(txtResultRange.Text)
            Catch
            End Try
            ' Results are written down from one anchor cell, so exactly one cell is accepted. Each
            ' source area is written as one column.
            If rng2 Is Nothing OrElse rng2.Cells.Count <> 1 Then
                MsgBox(LocalizationService.T("-Please select one cell."), MsgBoxStyle.Critical, LocalizationService.T("Extract Text"))
                Exit Sub
            End If
            If rng1 Is Nothing OrElse rng1.Columns.Count <> 1 Then
                MsgBox(LocalizationService.T("-Please select single column only."), MsgBoxStyle.Critical, LocalizationService.T("Extract Text"))
                Exit Sub
            End If
            Dim countA As Long = 0
            Try
                countA = xl1.WorksheetFunction.CountA(rng1)
            Catch
            End Try
            If countA = 0 Then
                MsgBox(LocalizationService.T("-Please select NON-Blank cells."), MsgBoxStyle.Critical, LocalizationService.T("Extract Text"))
                Exit Sub
            End If
            If rBefore.Checked And txtBefore.Text = "" Then
                MsgBox(LocalizationService.T("-Please fill in Before box."), MsgBoxStyle.Critical, LocalizationService.T("Extract Text"))
                Exit Sub
            ElseIf rAfter.Checked And txtAfter.Text = "" Then
                MsgBox(LocalizationService.T("-Please fill in After box."), MsgBoxStyle.Critical, LocalizationService.T("Extract Text"))
                Exit Sub
            ElseIf rBetween.Checked And (txtBetween1.Text = "" Or txtBetween2.Text = "") Then
                MsgBox(LocalizationService.T("-Please fill in Between boxes."), MsgBoxStyle.Critical, LocalizationService.T("Extract Text"))
                Exit Sub
            Else
                ' All flags are reset before the checkboxes are read again, so options from an
                ' earlier run cannot carry over.
                extractBefore = False
                extractAfter = False
                extractBetween = False
                extractOccrrence = False
                extractDelimeter = False
                extractIgnoreDuplicates = False
                beforeTextValue = Nothing
                afterTextValue = Nothing
                occurrenceValue = Nothing
                delimeterValue = Nothing
                beforeTextValue = txtBefore.Text
                afterTextValue = txtAfter.Text
                occurrenceValue = UDOccurrence.Value
                delimeterValue = txtExractDelimeter.Text
                If rBefore.Checked = True Then
                    extractBefore = True
                End If
                If rAfter.Checked = True Then
                    extractAfter = True
                End If
                If rBetween.Checked = True Then
                    extractBetween = True
                End If
                If chkOccurrence.Checked = True Then
                    extractOccrrence = True
                End If
                If chkExractDelimeter.Checked = True Then
                    extractDelimeter = True
                End If
                If chkIgnoreDuplicates.Checked = True Then
                    extractIgnoreDuplicates = True
                End If
                Ws2 = rng2.Worksheet.Name
                Wb2 = rng2.Worksheet.Parent.Name
                ' Intersecting with the used range and keeping only visible cells skips empty
                ' trailing rows and rows that are hidden or filtered. Each block of visible rows
                ' becomes a separate area.
                Dim rngUnion As Range = Nothing
                Try
                    rngUnion = VisibleCellsOf(xl1.Intersect(rng1, xl1.ActiveSheet.UsedRange))
                Catch
                End Try
                If Not rngUnion Is Nothing AndAlso rngUnion.Cells.Count <> 0 Then
                    Dim wsResult As Worksheet = rng2.Worksheet
                    Dim coln As Long = rng2.Column
                    Dim rown As Long = rng2.Row
                    ' The top row of the union is the origin for offsets. Each area is written at
                    ' the same distance below the result cell, so gaps between areas stay in the
                    ' output.
                    Dim rownunion As Long = rngUnion.Row
                    Dim rownsstotal As Long = 0
                    Try
                        rownsstotal = rngUnion.Cells.Count
                    Catch
                    End Try
                    ' The backup copy is made before Excel is switched to manual calculation with
                    ' events off.
                    If chkbackupsheet.Checked Then CopySheet()
                    Dim prev As ExcelState = HardenExcel(xl1)
                    ' The cancel flag is cleared before the loop. ScanKeyboard is polled between
                    ' areas and every 1024 rows, and once the flag is set both loops stop.
                    get_out = False
                    Try
                        UpdateLabel(LocalizationService.T("Preparing..."))
                        Dim rownsdone As Long = 0
                        Dim lastPct As Integer = 0
                        For Each rngarea As Range In rngUnion.Areas
                            ScanKeyboard("")
                            If get_out Then Exit For
                            Dim rownsarea As Long = rngarea.Rows.Count
                            ' Example: with the result cell at row 2 and the union starting at row
                            ' 5, an area starting at row 9 is written from row 6.
                            Dim rown2 As Long = rown + (rngarea.Row - rownunion)
                            If rownsarea = 1 Then
                                Try
                                    ' A one-row area is read and written as a single value.
                                    ' Range.Value gives a scalar here, not an array.
                                    wsResult.Cells(rown2, coln).Value = oneCell(rngarea.Value())
                                Catch
                                End Try
                                rownsdone += 1
                                ShowProgress(rownsdone, rownsstotal, lastPct)
                            Else
                                Dim arrIn As Object = Nothing
                                Try
                                    ' A multi-row area is read in one call as a 1-based
                                    ' two-dimensional array. Values are changed in place and the
                                    ' array is written back in one call, which avoids one Excel
                                    ' call per cell.
                                    arrIn = rngarea.Value()
                                Catch
                                End Try
                                If Not arrIn Is Nothing Then
                                    For i = 1 To rownsarea
                                        ' The mask is zero when i is a multiple of 1024, so the
                                        ' keyboard is checked only every 1024 rows.
                                        If (i And &H3FF) = 0 Then
                                            ScanKeyboard("")
                                            If get_out Then Exit For
                                        End If
                                        Try
                                            arrIn(i, 1) = oneCell(arrIn(i, 1))
                                        Catch
                                        End Try
                                        rownsdone += 1
                                        ShowProgress(rownsdone, rownsstotal, lastPct)
                                    Next
                                    ' The output range has the same height as the area. A partly
                                    ' processed array is still written when the user cancels
                                    ' partway through.
                                    Dim rngout As Range = wsResult.Range(wsResult.Cells(rown2, coln), wsResult.Cells(rown2 + rownsarea - 1, coln))
                                    Try
                                        rngout.Value() = arrIn
                                    Catch
                                    End Try
                                End If
                                If get_out Then Exit For
                            End If
                        Next
                    Catch ex As Exception
                        MsgBox(LocalizationService.T("Error:") & ex.Message, MsgBoxStyle.Critical, LocalizationService.T("Extract Text"))
                    Finally
                        ' Runs on success, error or cancel, so the progress label is cleared and
                        ' Excel's settings are always restored.
                        HideLabel()
                        SoftenExcel(xl1, prev)
                    End Try
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Holds the Excel application settings that HardenExcel changes, so that SoftenExcel can put
    ''' them back.
    ''' </summary>
    Private Structure ExcelState
        Public EnableEvents As Boolean
        Public Calculation As XlCalculation
        Public ScreenUpdating As Boolean
        Public DisplayAlerts As Boolean
        Public Cursor As XlMousePointer
    End Structure

    ''' <summary>
    ''' Records the current settings first, then turns off events, recalculation, screen updates and
    ''' alerts, and shows the wait cursor. If a step fails, the settings read so far are returned as
    ''' they are.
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
            xl.Calculation = XlCalculation.xlCalculationManual
            xl.ScreenUpdating = False
            xl.DisplayAlerts = False
            xl.Cursor = XlMousePointer.xlWait
        Catch
        End Try
        Return s
    End Function

    ''' <summary>
    ''' Writes back each value saved by HardenExcel. Any failure stops the rest of the restore
    ''' without raising an error.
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
    ''' Refresh forces the label to repaint at once, because the extraction loop runs on the UI
    ''' thread and would otherwise block painting.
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
    ''' Uses integer division and updates the label only when the percentage has risen by 5 or more,
    ''' or reaches 100. Example: 37 of 200 gives 18; with a last shown value of 15 no update is
    ''' made.
    ''' </summary>
    Private Sub ShowProgress(current As Long, total As Long, ByRef lastPct As Integer)
        If total <= 0 Then Return
        Dim pct As Integer = CInt(current * 100 \ total)
        If pct - lastPct >= 5 OrElse pct = 100 Then
            UpdateLabel(pct & LocalizationService.T(" % (Press 'ESC' to cancel)"))
            lastPct = pct
        End If
    End Sub

    ''' <summary>
    ''' The value is converted to String on entry. Empty cells compare equal to Nothing and are
    ''' returned unchanged. The steps run in the order before, after, between, and each works on the
    ''' result of the one before it. With On Error Resume Next, a failing statement is skipped and
    ''' the value it would have set stays as it was.
    ''' </summary>
    Private Function oneCell(ByVal cellValue As String)
        On Error Resume Next
        If cellValue = Nothing Then
            oneCell = cellValue
            Exit Function
        End If
        If extractBefore Then
            ' Example: "abc-def" with "-" gives Mid(s, 1, 4 - 1) = "abc". If the marker is
            ' missing, the result becomes empty.
            If InStr(1, cellValue, beforeTextValue) Then
                cellValue = Mid(cellValue, 1, InStr(1, cellValue, beforeTextValue) - 1)
            Else
                cellValue = Nothing
            End If
        End If
        If extractAfter Then
            ' Example: "abc-def" with "-": startPos is 4 and the length is 1, so Mid(s, 5, 7 - 4 -
            ' 1 + 1) = "def".
            startPos = InStr(1, cellValue, afterTextValue)
            If startPos > 0 Then
                afterTextLength = Len(afterTextValue)
                cellValue = Mid(cellValue, startPos + afterTextLength, Len(cellValue) - startPos - afterTextLength + 1)
            Else
                cellValue = Nothing
            End If
        End If
        ' The occurrence is passed only when the box is checked and nonzero; 0 means all matches.
        ' The separator defaults to a single space unless a custom one is checked and filled in.
        If extractBetween Then
            'extract occurce value and the delimeter and ignore duplicates
            cellValue = getBracketedText(cellValue, IIf(extractOccrrence And occurrenceValue <> 0, occurrenceValue, 0), IIf(extractDelimeter And delimeterValue <> Nothing, delimeterValue, " "), extractIgnoreDuplicates)
        End If
        oneCell = cellValue
    End Function

    ''' <summary>
    ''' Scans from left to right for an opening marker and the next closing marker, and collects the
    ''' text between them. The items are joined with delim, or only the pos-th counted item is
    ''' returned. If pos is larger than the number of items found, the result is empty.
    ''' </summary>
    Private Function getBracketedText(ByVal str As String, Optional ByVal pos As Integer = 0, Optional ByVal delim As String = " ", Optional ByVal dupes As Boolean = False)
        Dim strbetween1 As String = txtBetween1.Text
        Dim strbetween2 As String = txtBetween2.Text
        If strbetween1 = ControlChars.Quote Then strbetween1 = ControlChars.Quote
        If strbetween2 = ControlChars.Quote Then strbetween2 = ControlChars.Quote
        Dim first, last As Integer
        Dim extr As String = ""
        first = 1
        Dim this As String
        Dim delim2 As String = ""
        Dim pos2 As Integer = 0
        Do
            first = InStr(first, str, strbetween1)
            If first = 0 Then Exit Do
            last = InStr(first + 1, str, strbetween2)
            If last = 0 Then Exit Do
            ' Searching for the closing marker starts one character after the opening one, and the
            ' next search starts after the closing marker, so with equal markers a closing marker
            ' never opens the next match. Example: "a[b]c[d]" with "[" and "]" gives "b d"; with pos 2 it
            ' gives "d".
            this = Mid(str, first + Len(strbetween1), last - first - Len(strbetween1))
            ' With dupes set, an item is skipped when it already appears in the joined text
            ' between separators. Skipped items are not counted toward pos. Example: "[x][y][x]"
            ' with ", " gives "x, y".
            If (Not dupes) Or (dupes And InStr(1, delim2 & extr & delim2, delim2 & this & delim2) = 0) Then
                pos2 += 1
                If pos2 = pos Then
                    extr = this
                    Exit Do
                End If
                extr = extr & delim2 & this
                ' The separator is empty before the first item and set after it, so the result has
                ' no leading separator.
                delim2 = delim
            End If
            first = last + Len(strbetween2)
        Loop
        If pos = 0 Then
            getBracketedText = extr
        ElseIf pos2 = pos Then
            getBracketedText = extr
        Else
            getBracketedText = ""
        End If
    End Function
    ''' <summary>
    ''' Opens Excel's InputBox with type 8, which returns a Range. The default is the current box
    ''' address, or the selection if the box is empty. A cancel or an invalid entry raises an error
    ''' that jumps to L0 and leaves the box unchanged.
    ''' </summary>
    Private Sub btnselect1_Click(sender As Object, e As EventArgs) Handles btnselect1.Click
        On Error GoTo L0
        Dim rng As Range = Globals.ThisAddIn.Application.Selection
        If txtTitlesRange.Text <> "" Then
            Dim addr1 As String = txtTitlesRange.Text
            Dim rng1 As Range = Globals.ThisAddIn.Application.Range(addr1)
            Dim s1 As Object = rng1.Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle)
            rng = Globals.ThisAddIn.Application.InputBox("Range", "Dose for Excel", s1, Missing.Value, Missing.Value, Missing.Value, Missing.Value, 8)
        Else
            rng = Globals.ThisAddIn.Application.InputBox("Range", "Dose for Excel", rng.Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle), Missing.Value, Missing.Value, Missing.Value, Missing.Value, 8)
        End If
        ' Stores a relative A1 address in external form, which includes the workbook and sheet, so
        ' the OK handler can find the range from any active sheet.
        txtTitlesRange.Text = rng.Address(0, 0, XlReferenceStyle.xlA1, True)
L0:
    End Sub
    Private Sub rBefore_CheckedChanged(sender As Object, e As EventArgs) Handles rBefore.CheckedChanged
        If rBefore.Checked Then
            txtBefore.Enabled = True
        Else
            txtBefore.Enabled = False
        End If
    End Sub

    Private Sub rAfter_CheckedChanged(sender As Object, e As EventArgs) Handles rAfter.CheckedChanged
        If rAfter.Checked Then
            txtAfter.Enabled = True
        Else
            txtAfter.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' When between mode is turned off, its options are disabled. The occurrence spinner and the
    ''' delimiter box are switched only when their checkbox is checked, because otherwise their own
    ''' checkbox handlers keep them disabled.
    ''' </summary>
    Private Sub rBetween_CheckedChanged(sender As Object, e As EventArgs) Handles rBetween.CheckedChanged
        If rBetween.Checked Then
            txtBetween1.Enabled = True
            txtBetween2.Enabled = True
            chkOccurrence.Enabled = True
            If chkOccurrence.Checked Then
                UDOccurrence.Enabled = True
            End If
            chkExractDelimeter.Enabled = True
            If chkExractDelimeter.Checked Then
                txtExractDelimeter.Enabled = True
            End If
            chkIgnoreDuplicates.Enabled = True
        Else
            txtBetween1.Enabled = False
            txtBetween2.Enabled = False
            chkOccurrence.Enabled = False
            If chkOccurrence.Checked Then
                UDOccurrence.Enabled = False
            End If
            chkExractDelimeter.Enabled = False
            If chkExractDelimeter.Checked Then
                txtExractDelimeter.Enabled = False
            End If
            chkIgnoreDuplicates.Enabled = False
        End If
    End Sub

    Private Sub chkOccurrence_CheckedChanged(sender As Object, e As EventArgs) Handles chkOccurrence.CheckedChanged
        If chkOccurrence.Checked Then
            UDOccurrence.Enabled = True
        Else
            UDOccurrence.Enabled = False
        End If
    End Sub

    Private Sub chkExractDelimeter_CheckedChanged(sender As Object, e As EventArgs) Handles chkExractDelimeter.CheckedChanged
        If chkExractDelimeter.Checked Then
            txtExractDelimeter.Enabled = True
        Else
            txtExractDelimeter.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The shared reference is set before anything else. Localization, tooltips and loading saved
    ''' settings then run under On Error Resume Next, so a failure does not stop the pane from
    ''' opening.
    ''' </summary>
    Private Sub UCextracttext_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        f = Me
        On Error Resume Next
        LocalizationService.Instance.ApplyTo(Me)
        ToolTip1.SetToolTip(Me.pOccurrencetoExtract, LocalizationService.T("Specify what position matched to extract"))
        ToolTip1.SetToolTip(Me.PExtractDelimeter, LocalizationService.T("Specify a delimeter which separate the extracted text like '-'"))
        ToolTip1.SetToolTip(Me.pIgnoreDuplicates, LocalizationService.T("Ignore the duplicates of extracted text occurrences"))
        LoadRememberedSettings()
    End Sub
    ''' <summary>
    ''' Reads values stored under the pane name followed by the control name, which is the same
    ''' layout that the remember command writes. If the settings key does not exist, nothing
    ''' changes.
    ''' </summary>
    Private Sub LoadRememberedSettings()
        On Error Resume Next
        Dim rkOpened As Microsoft.Win32.RegistryKey = Nothing
        rkOpened = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        If Not rkOpened Is Nothing Then
            ' When the stored value for rBefore reads as empty, every field is reset to its
            ' defaults instead of being restored.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "rBefore", True) = "" Then
                txtTitlesRange.Text = Nothing
                txtResultRange.Text = Nothing
                txtBefore.Text = Nothing
                txtAfter.Text = Nothing
                txtBetween1.Text = Nothing
                txtBetween2.Text = Nothing
                UDOccurrence.Value = 0
                txtExractDelimeter.Text = Nothing
                rBefore.Checked = True
                chkOccurrence.Checked = False
                chkExractDelimeter.Checked = False
                chkIgnoreDuplicates.Checked = False
                chkbackupsheet.Checked = False
                txtBetween1.Enabled = False
                txtBetween2.Enabled = False
                chkOccurrence.Enabled = False
                UDOccurrence.Enabled = False
                chkExractDelimeter.Enabled = False
                txtExractDelimeter.Enabled = False
                chkIgnoreDuplicates.Enabled = False
            Else
                ' Restores the children of each group box. For a top-level checkbox, radio button,
                ' text box or spinner, it runs a pass over all top-level controls of that kind,
                ' and that pass is repeated once for each such control.
                For Each c As System.Windows.Forms.Control In Me.Controls
                    If TypeOf (c) Is System.Windows.Forms.GroupBox Then
                        Dim gb As System.Windows.Forms.GroupBox = c
                        For Each chkb1 As System.Windows.Forms.CheckBox In gb.Controls.OfType(Of System.Windows.Forms.CheckBox)()
                            chkb1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chkb1.Name, True)
                        Next
                        For Each rb1 As RadioButton In gb.Controls.OfType(Of RadioButton)()
                            rb1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rb1.Name, True)
                        Next
                        For Each txtb1 As System.Windows.Forms.TextBox In gb.Controls.OfType(Of System.Windows.Forms.TextBox)()
                            txtb1.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txtb1.Name, "")
                        Next
                        For Each nmr1 As NumericUpDown In gb.Controls.OfType(Of NumericUpDown)()
                            nmr1.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & nmr1.Name, nmr1.Value)
                        Next
                    End If
                    If TypeOf (c) Is System.Windows.Forms.CheckBox Then
                        For Each chkb2 As System.Windows.Forms.CheckBox In Me.Controls.OfType(Of System.Windows.Forms.CheckBox)()
                            chkb2.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chkb2.Name, True)
                        Next
                    End If
                    If TypeOf (c) Is RadioButton Then
                        For Each rb2 As RadioButton In Me.Controls.OfType(Of RadioButton)()
                            rb2.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rb2.Name, True)
                        Next
                    End If
                    If TypeOf (c) Is System.Windows.Forms.TextBox Then
                        For Each txtb2 As System.Windows.Forms.TextBox In Me.Controls.OfType(Of System.Windows.Forms.TextBox)()
                            txtb2.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txtb2.Name, "")
                        Next
                    End If
                    If TypeOf (c) Is NumericUpDown Then
                        For Each nmr2 As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)()
                            nmr2.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & nmr2.Name, nmr2.Value)
                        Next
                    End If
                Next c
            End If
            rkOpened.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same picker as btnselect1, but for the result cell box.
    ''' </summary>
    Private Sub btnselect2_Click(sender As Object, e As EventArgs) Handles btnselect.Click
        On Error GoTo L0
        Dim rng As Range = Globals.ThisAddIn.Application.Selection
        If txtResultRange.Text <> "" Then
            Dim addr1 As String = txtResultRange.Text
            Dim rng1 As Range = Globals.ThisAddIn.Application.Range(addr1)
            Dim s1 As Object = rng1.Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle)
            rng = Globals.ThisAddIn.Application.InputBox("Result Range", "Dose for Excel", s1, Missing.Value, Missing.Value, Missing.Value, Missing.Value, 8)
        Else
            rng = Globals.ThisAddIn.Application.InputBox("Result Range", "Dose for Excel", rng.Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle), Missing.Value, Missing.Value, Missing.Value, Missing.Value, 8)
        End If
        txtResultRange.Text = rng.Address(0, 0, XlReferenceStyle.xlA1, True)
L0:
    End Sub

    ''' <summary>
    ''' Saves the pane width to the registry after each resize, unless PaneChrome.SuppressSave
    ''' reports that saving should be skipped.
    ''' </summary>
    Private Sub UCextracttext_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        On Error Resume Next
        If PaneChrome.SuppressSave(Me) Then Exit Sub
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCextracttext", CTP_extracttext.Width)
    End Sub

    ''' <summary>
    ''' A left click on the button opens the settings menu at the click point.
    ''' </summary>
    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown
        If e.Button = MouseButtons.Left Then
            ContextMenuStrip1.Show(btnslide, e.Location)
        End If
    End Sub

    ''' <summary>
    ''' Creates the settings key if needed, then writes the checked state, text or number of each
    ''' control. The value names follow the same layout that LoadRememberedSettings reads.
    ''' </summary>
    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF").Close()
        Dim rkOpened As Microsoft.Win32.RegistryKey
        rkOpened = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        If Not rkOpened Is Nothing Then rkOpened.Close()
        For Each c As System.Windows.Forms.Control In Me.Controls
            If TypeOf (c) Is System.Windows.Forms.GroupBox Then
                Dim gb As System.Windows.Forms.GroupBox = c
                For Each chkb1 As System.Windows.Forms.CheckBox In gb.Controls.OfType(Of System.Windows.Forms.CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chkb1.Name, chkb1.Checked)
                Next
                For Each rb1 As RadioButton In gb.Controls.OfType(Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rb1.Name, rb1.Checked)
                Next
                For Each txtb1 As System.Windows.Forms.TextBox In gb.Controls.OfType(Of System.Windows.Forms.TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txtb1.Name, txtb1.Text)
                Next
                For Each nmr1 As NumericUpDown In gb.Controls.OfType(Of NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & nmr1.Name, nmr1.Value)
                Next
            End If
            If TypeOf (c) Is System.Windows.Forms.CheckBox Then
                For Each chkb2 As System.Windows.Forms.CheckBox In Me.Controls.OfType(Of System.Windows.Forms.CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chkb2.Name, chkb2.Checked)
                Next
            End If
            If TypeOf (c) Is RadioButton Then
                For Each rb2 As RadioButton In Me.Controls.OfType(Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rb2.Name, rb2.Checked)
                Next
            End If
            If TypeOf (c) Is System.Windows.Forms.TextBox Then
                For Each txtb2 As System.Windows.Forms.TextBox In Me.Controls.OfType(Of System.Windows.Forms.TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txtb2.Name, txtb2.Text)
                Next
            End If
            If TypeOf (c) Is NumericUpDown Then
                For Each nmr2 As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & nmr2.Name, nmr2.Value)
                Next
            End If
        Next c
    End Sub

    ''' <summary>
    ''' Resets the controls to their defaults, then deletes each stored value for this pane. A value
    ''' that does not exist raises an error, which On Error Resume Next skips.
    ''' </summary>
    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next
        txtTitlesRange.Text = Nothing
        txtResultRange.Text = Nothing
        txtBefore.Text = Nothing
        txtAfter.Text = Nothing
        txtBetween1.Text = Nothing
        txtBetween2.Text = Nothing
        UDOccurrence.Value = 0
        txtExractDelimeter.Text = Nothing
        rBefore.Checked = True
        chkOccurrence.Checked = False
        chkExractDelimeter.Checked = False
        chkIgnoreDuplicates.Checked = False
        chkbackupsheet.Checked = False
        txtBetween1.Enabled = False
        txtBetween2.Enabled = False
        chkOccurrence.Enabled = False
        UDOccurrence.Enabled = False
        chkExractDelimeter.Enabled = False
        txtExractDelimeter.Enabled = False
        chkIgnoreDuplicates.Enabled = False

        For Each c As System.Windows.Forms.Control In Me.Controls
            If TypeOf (c) Is System.Windows.Forms.GroupBox Then
                Dim gb As System.Windows.Forms.GroupBox = c
                For Each chks1 As System.Windows.Forms.Control In gb.Controls.OfType(Of System.Windows.Forms.Control)()
                    Dim rkOpened As Microsoft.Win32.RegistryKey
                    rkOpened = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                    rkOpened.DeleteValue(Me.Name & chks1.Name)
                    rkOpened.Close()
                Next
            End If
            ' Runs for every top-level control, so each deletion of the top-level values is
            ' repeated once per control. Repeats fail and are skipped.
            For Each chks2 As System.Windows.Forms.Control In Me.Controls.OfType(Of System.Windows.Forms.Control)()
                Dim rkOpened As Microsoft.Win32.RegistryKey
                rkOpened = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                rkOpened.DeleteValue(Me.Name & chks2.Name)
                rkOpened.Close()
            Next
        Next c
    End Sub

    ''' <summary>
    ''' Opens the help page for this tool through Navigate1.
    ''' </summary>
    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        Navigate1("https://symetra.com/excel-extract-text/")
    End Sub
End Class
