' Converts the numbers in a one-column worksheet range into English amount wording and writes the
' words down the column of a chosen result cell, one row per source row. The write button checks
' the inputs and walks the source areas cell by cell or block by block. Each value goes through
' oneCell, which hands numbers to SpellNumber, and SpellNumber builds the words from three-digit
' groups with GetHundreds, GetTens and GetDigit. Excel events and automatic calculation are
' switched off for the run and switched back on before each return. The unit words and other
' inputs can be saved to per-user registry values named after each control and reloaded later, and
' the pane width is saved on resize.
Imports Microsoft.Office.Interop
Imports Microsoft.Win32


Public Class UCwrite_out_amounts
    Private fnt As Font
    Public Shared f As UCwrite_out_amounts
    Public Ws1 As String
    ''' <summary>
    ''' Set on each run of btnwrite_Click from the result cell, and used by every write in that run.
    ''' </summary>
    Public Ws2 As String
    Public Wb1 As String
    Public Wb2 As String
    Public WbCurrentName As String
    Public WsCurrentName As String

    ''' <summary>
    ''' Returns the whole part and two decimal places in words, followed by the unit texts from
    ''' txtdollar and txtcent, with "s" added unless the count is exactly One.
    ''' </summary>
    Public Function SpellNumber(ByVal MyNumber)
        Dim Dollars, Cents, Temp
        Dim DecimalPlace, Count
        ' The index is the three-digit group counted from the right. Group 1 has no scale word, so
        ' Place(1) stays unset and adds nothing.
        Dim Place(9) As String
        Place(2) = " Thousand "
        Place(3) = " Million "
        Place(4) = " Billion "
        Place(5) = " Trillion "
        ' The digits are read without their sign, so a negative amount is worded as "Minus" and
        ' its size.
        If MyNumber < 0 Then Return "Minus " & SpellNumber(-MyNumber)
        ' String representation of amount.
        MyNumber = Trim(Str(MyNumber))
        ' Position of decimal place 0 if none.
        DecimalPlace = InStr(MyNumber, ".")
        ' Convert Cents and set MyNumber to Dollar amount.
        If DecimalPlace > 0 Then
            ' The decimal digits are padded with "00" and cut to two, so 1.5 gives "50" (Fifty)
            ' and 1.999 gives "99": extra places are dropped, not rounded.
            Cents = GetTens(Strings.Left(Mid(MyNumber, DecimalPlace + 1) _
                    & "00", 2))
            MyNumber = Trim(Strings.Left(MyNumber, DecimalPlace - 1))
        End If
        Count = 1
        ' Groups of three digits are taken from the right, and each new group's words go in front
        ' of those built so far. For 1234, "234" gives Two Hundred Thirty Four with no scale word,
        ' then "1" gives One plus Place(2), giving One Thousand Two Hundred Thirty Four.
        Do While MyNumber <> ""
            Temp = GetHundreds(Strings.Right(MyNumber, 3))
            ' GetHundreds returns nothing for an all-zero group, so 1000000 words only its Million
            ' group and adds no empty Thousand.
            If Temp <> "" Then Dollars = Temp & Place(Count) & Dollars
            If Len(MyNumber) > 3 Then
                MyNumber = Strings.Left(MyNumber, Len(MyNumber) - 3)
            Else
                MyNumber = ""
            End If
            Count = Count + 1
        Loop
        ' When every group was zero, Dollars was never set and falls into the empty case, so 0.25
        ' reads No Dollars followed by the cents.
        Select Case Dollars
            Case ""
                Dollars = "No " + txtdollar.Text & "s"
            Case "One"
                Dollars = "One " + txtdollar.Text
            Case Else
                ' The plural only appends "s" to the unit text, so the unit boxes are meant to
                ' hold the singular form.
                Dollars = Dollars & " " & txtdollar.Text & "s"
        End Select
        ' With no decimal point Cents is never set, so whole numbers end in "and No" plus the cent
        ' unit.
        Select Case Cents
            Case ""
                Cents = " and No " + txtcent.Text & "s"
            Case "One"
                Cents = " and One " + txtcent.Text
            Case Else
                Cents = " and " & Cents & " " & txtcent.Text & "s"
        End Select
        SpellNumber = Dollars & Cents
    End Function

    ' Converts a number from 100-999 into text
    Public Function GetHundreds(ByVal MyNumber)
        Dim Result As String
        ' An all-zero or empty group exits without assigning a result, which SpellNumber treats as
        ' empty and skips.
        If Val(MyNumber) = 0 Then Exit Function
        ' Left-padding to three characters fixes the digit positions used below: "5" becomes
        ' "005", with hundreds and tens both zero.
        MyNumber = Strings.Right("000" & MyNumber, 3)
        ' Convert the hundreds place.
        If Mid(MyNumber, 1, 1) <> "0" Then
            Result = GetDigit(Mid(MyNumber, 1, 1)) & " Hundred "
        End If
        ' Convert the tens and ones place.
        If Mid(MyNumber, 2, 1) <> "0" Then
            Result = Result & GetTens(Mid(MyNumber, 2))
        Else
            Result = Result & GetDigit(Mid(MyNumber, 3))
        End If
        GetHundreds = Result
    End Function

    ' Converts a number from 10 to 99 into text.
    Public Function GetTens(ByVal TensText)
        Dim Result As String
        Result = ""           ' Null out the temporary function value.
        ' Only the first two characters matter. A leading 1 picks one teen word for the pair, any
        ' other leading digit gives a tens word plus the ones digit, and a leading 0 gives only
        ' the ones digit, so cents "07" read Seven.
        If Val(Strings.Left(TensText, 1)) = 1 Then   ' If value between 10-19...
            Select Case Val(TensText)
                Case 10 : Result = "Ten"
                Case 11 : Result = "Eleven"
                Case 12 : Result = "Twelve"
                Case 13 : Result = "Thirteen"
                Case 14 : Result = "Fourteen"
                Case 15 : Result = "Fifteen"
                Case 16 : Result = "Sixteen"
                Case 17 : Result = "Seventeen"
                Case 18 : Result = "Eighteen"
                Case 19 : Result = "Nineteen"
                Case Else
            End Select
        Else                                 ' If value between 20-99...
            Select Case Val(Strings.Left(TensText, 1))
                ' The tens words carry a trailing space so the ones digit can follow. For round
                ' tens such as "50", GetDigit returns "" and the space stays at the end.
                Case 2 : Result = "Twenty "
                Case 3 : Result = "Thirty "
                Case 4 : Result = "Forty "
                Case 5 : Result = "Fifty "
                Case 6 : Result = "Sixty "
                Case 7 : Result = "Seventy "
                Case 8 : Result = "Eighty "
                Case 9 : Result = "Ninety "
                Case Else
            End Select
            Result = Result & GetDigit _
                (Strings.Right(TensText, 1))  ' Retrieve ones place.
        End If
        GetTens = Result
    End Function

    ' Converts a number from 1 to 9 into text.
    Public Function GetDigit(ByVal Digit)
        ' Val turns "0", empty or non-digit input into 0, which falls to the empty result, so a
        ' zero digit adds no word.
        Select Case Val(Digit)
            Case 1 : GetDigit = "One"
            Case 2 : GetDigit = "Two"
            Case 3 : GetDigit = "Three"
            Case 4 : GetDigit = "Four"
            Case 5 : GetDigit = "Five"
            Case 6 : GetDigit = "Six"
            Case 7 : GetDigit = "Seven"
            Case 8 : GetDigit = "Eight"
            Case 9 : GetDigit = "Nine"
            Case Else : GetDigit = ""
        End Select
    End Function
    Private Sub btnwrite_Click(sender As Object, e As EventArgs) Handles btnwrite.Click
        ' Errors do not stop the run, so the restore steps at Finish and before each early exit
        ' are what turn events and automatic calculation back on.
        On Error Resume Next
        Globals.ThisAddIn.Application.EnableEvents = False
        Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationManual
        Dim rng1 As Excel.Range
        Dim check As Boolean
        Dim ws As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet
        ' Compares the address of the whole sheet with the current selection. When the whole sheet
        ' is selected, the used range is taken in place of the typed source range, so the run does
        ' not cover every row.
        check = ws.Range(ws.Cells(1), ws.Cells(ws.Rows.Count, ws.Columns.Count)).Address = Globals.ThisAddIn.Application.ActiveWindow.Selection.address
        If check Then ' check if it's selected the entire sheet
            rng1 = ws.Range(Globals.ThisAddIn.Application.ActiveSheet.UsedRange.address) ' if it's selected the entire sheet the this procedure set the rng1 as the usedrange of the worksheet
        Else
            rng1 = ws.Range(txtSourceRange.Text) 'if it's not selected the entire sheet
        End If
        If txtResultRange.Text = "" Then
            ' Each early exit turns calculation and events back on, since they were switched off
            ' above and this path never reaches Finish.
            MsgBox(LocalizationService.T("-Result range is missing."), MsgBoxStyle.Critical, LocalizationService.T("Write out amounts")) : Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
            Globals.ThisAddIn.Application.EnableEvents = True : Exit Sub
        End If
        Dim rng As Excel.Range = Globals.ThisAddIn.Application.Range(txtResultRange.Text)
        If rng.Cells.Count <> 1 Then
            MsgBox(LocalizationService.T("-Please select one cell."), MsgBoxStyle.Critical, LocalizationService.T("Write out amounts")) : Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
            Globals.ThisAddIn.Application.EnableEvents = True : Exit Sub
        End If
        ' The source must be one column, since every value is written into the single column of
        ' the result cell.
        If rng1.Columns.Count <> 1 Then
            MsgBox(LocalizationService.T("-Please select single column only."), MsgBoxStyle.Critical, LocalizationService.T("Write out amounts")) : Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
            Globals.ThisAddIn.Application.EnableEvents = True : Exit Sub
        End If
        If txtdollar.Text = "" Then
            MsgBox(LocalizationService.T("-1 is: Missing"), MsgBoxStyle.Critical, LocalizationService.T("Write out amounts")) : Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
            Globals.ThisAddIn.Application.EnableEvents = True : Exit Sub
        End If
        If txtcent.Text = "" Then
            MsgBox(LocalizationService.T("-1/100 is: Missing"), MsgBoxStyle.Critical, LocalizationService.T("Write out amounts")) : Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
            Globals.ThisAddIn.Application.EnableEvents = True : Exit Sub
        End If
        ' CountA counts non-blank cells, so a source holding only blanks stops here.
        If Globals.ThisAddIn.Application.WorksheetFunction.CountA(rng1) = 0 Then
            MsgBox(LocalizationService.T("-Please select NON-Blank cells."), MsgBoxStyle.Critical, LocalizationService.T("Write out amounts"))
            Globals.ThisAddIn.Application.EnableEvents = True
            Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
            Exit Sub
        End If
        ' The optional backup is made before anything is written.
        If chkbackupsheet.Checked = True Then Call CopySheet()

        ' Taken from the result cell, so the result column may be on another sheet or workbook
        ' than the source.
        Ws2 = rng.Worksheet.Name
        Wb2 = rng.Worksheet.Parent.Name

        ' These Static locals keep their values between clicks. The counters are zeroed at Finish,
        ' and StartRowSource is set to 0 here and never changed, so it adds nothing to the row
        ' offsets below.
        Static StartRow As Integer, StartColumn As Integer, StartRowSource As Integer
        Static Candidate As Integer, PreviousCandidate As Integer, ValCount As Integer
        StartRow = 0 : StartColumn = 0 : StartRowSource = 0

        Dim rng2 As Excel.Range
        Dim OneCellOnly As Boolean = False
        ' Multiplier is only ever 0 or 1: 0 until the first area is reached in a run, then 1, and
        ' back to 0 at Finish.
        Static Multiplier As Integer = 0

        Dim SumRange As Excel.Range = Nothing
        Dim r As Long, rowsCount As Long
        Dim SumVals As Array
        Dim Rate As Excel.Range
        ' Only the part of the source inside the used range is kept and passed through
        ' VisibleCellsOf. The areas of the result drive the loops below.
        SumRange = VisibleCellsOf(Globals.ThisAddIn.Application.Intersect(rng1, Globals.ThisAddIn.Application.ActiveSheet.UsedRange))

        If SumRange.Areas.Count = 1 And SumRange.Cells.Count = 1 Then OneCellOnly = True ' If only one non blank cell in selected range then OneCellOnly = True
        ' When no cells remain, each selected cell is converted and written to the same result
        ' cell, so that cell ends up holding the wording of the last one.
        If SumRange.Areas.Count = 0 Or SumRange.Cells.Count = 0 Then ' if the user selection contains only blank cells
            Dim c As Object
            For Each c In Globals.ThisAddIn.Application.Selection
                rng(1, 1).value = oneCell(c.Value)
            Next
            SumRange = Nothing
            Globals.ThisAddIn.Application.EnableEvents = True
            Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
            Exit Sub
        End If

        ' A single cell is converted and written directly to the result cell, with no progress
        ' display.
        If OneCellOnly = True Then 'if only one cell is utilized in the selected range
            rng(1, 1).value = oneCell(SumRange.Value)
        Else
            Candidate = 0
            PreviousCandidate = 0
            Rate = Nothing
            Static areaCellsCount As Long = 0
            If OneCellOnly = False Then
                Label5.Visible = True
                Label5.Text = "Preparing..."
                Label5.Refresh()
                Dim totalCells As Long = 0
                totalCells = SumRange.Cells.Count
                Dim areaNo As Long, ColumnsCount As Long
                With SumRange
                    ' StartRow is the top row of the first area and is the origin for all row
                    ' offsets: a source cell on row r goes to row r - StartRow + rng.Row of the
                    ' result column.
                    StartRow = SumRange.Row
                    StartColumn = SumRange.Column
                    For areaNo = 1 To .Areas.Count 'start the loops
                        ' The label tells the user that ESC cancels. out is read after each
                        ' ScanKeyboard call, and when it is True the run jumps to Finish, keeping
                        ' what was already written.
                        ScanKeyboard("")
                        If out = True Then
                            Label5.Visible = False
                            GoTo Finish
                        End If
                        Rate = .Areas(areaNo)
                        SumVals = Nothing 'Will be reset in every loop 
                        If Rate.Cells.Count = 1 Then 'this condition may cause because of an interseected defined name in the sheet. Example: an with "SalAcct" name (which represents a range of one cell) and in the sheet we've selected an entire column. if the row address of defined name is the same with the row address of the selected column's cell then a multi area selection occurred (because of the selection of the specific cell within another selection) error 1004 or 91. To resolve this matter we chose the LastCell to be set to this cell.
                            If Multiplier = 0 Then
                                Label5.Text = "0 % (Press 'ESC' to Cancel)" : Label5.Refresh()
                            End If
                            Multiplier = 1
                            ' Example: the source starts on row 5, this cell is on row 8 and the
                            ' result cell is C2, so the wording goes to C5.
                            Globals.ThisAddIn.Application.Workbooks(Wb2).Worksheets(Ws2).Range(Globals.ThisAddIn.Application.Workbooks(Wb2).Worksheets(Ws2).Cells(Rate.Row - StartRow + rng.Row, rng.Column), Globals.ThisAddIn.Application.Workbooks(Wb2).Worksheets(Ws2).Cells(Rate.Row - StartRow + rng.Row, rng.Column)).Value = oneCell(Rate.Value)

                            ValCount += 1
                            ' Candidate is an Integer, so the percentage is rounded. The label is
                            ' redrawn only after it has moved 5 points or reached 100, so with 200
                            ' cells it changes about every 10 cells.
                            Candidate = ValCount / totalCells * 100
                            If Candidate - PreviousCandidate >= 5 Or Candidate = 100 Then
                                Label5.Text = CStr(CInt(ValCount / totalCells * 100)) & " % (Press 'ESC' to cancel)" : Label5.Refresh()
                                PreviousCandidate = Candidate
                            End If
                        Else
                            ' areaCellsCount holds the area's column count and rowsCount steps
                            ' through those columns, so with a one-column source this loop runs
                            ' once.
                            areaCellsCount = Rate.Columns.Count
                            For rowsCount = 1 To areaCellsCount 'we start the second loop if column has more than one cells with value
                                ScanKeyboard("")
                                If out = True Then
                                    Label5.Text = "Finalizing..." : Label5.Refresh()
                                    GoTo Finish
                                End If
                                SumVals = Nothing
                                If Rate.Columns(rowsCount).Cells.Count <> 1 Then
                                    ' A column can split into several areas of its own, and each
                                    ' is written separately at its own row offset.
                                    For ColumnsCount = 1 To Rate.Columns(rowsCount).Areas.Count
                                        ScanKeyboard("")
                                        If out = True Then
                                            Label5.Text = "Finalizing..." : Label5.Refresh()
                                            GoTo Finish
                                        End If
                                        rng2 = Rate.Columns(rowsCount).Areas(ColumnsCount)
                                        If rng2.Cells.Count = 1 Then
                                            Globals.ThisAddIn.Application.Workbooks(Wb2).Worksheets(Ws2).Range(Globals.ThisAddIn.Application.Workbooks(Wb2).Worksheets(Ws2).Cells(StartRowSource + rng2.Row - StartRow + rng.Row, rng.Column), Globals.ThisAddIn.Application.Workbooks(Wb2).Worksheets(Ws2).Cells(rng2.Row - StartRow + rng.Row, rng.Column)).Value = oneCell(Rate.Columns(rowsCount).Value)
                                        Else
                                            SumVals = Nothing
                                            ' Reading a multi-cell range's Value gives a 1-based
                                            ' two-dimensional array. The conversion runs in memory
                                            ' and the block is written back in one assignment, not
                                            ' one call per cell.
                                            SumVals = rng2.Value 'This statement only is the define the upper bound of every sumvals dimension.
                                            If Multiplier = 0 Then
                                                Label5.Text = "0 % (Press 'ESC' to Cancel)" : Label5.Refresh()
                                            End If
                                            Multiplier = 1
                                            For r = LBound(SumVals) To UBound(SumVals)
                                                ScanKeyboard("")
                                                If out = True Then
                                                    Label5.Text = "Finalizing..." : Label5.Refresh()
                                                    ' On cancel the array is written back as it stands:
                                                    ' rows already done get their wording and the rest
                                                    ' get their original values. Finish then restores
                                                    ' events and calculation.
                                                    Globals.ThisAddIn.Application.Workbooks(Wb2).Worksheets(Ws2).Range(Globals.ThisAddIn.Application.Workbooks(Wb2).Worksheets(Ws2).Cells(StartRowSource + rng2.Row - StartRow + rng.Row, rng.Column), Globals.ThisAddIn.Application.Workbooks(Wb2).Worksheets(Ws2).Cells(StartRowSource + rng2.Row - StartRow + rng.Row + SumVals.GetLength(0) - 1, rng.Column)).Value = SumVals
                                                    Application.DoEvents()
                                                    Globals.ThisAddIn.Application.EnableEvents = False
                                                    Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationManual
                                                    GoTo Finish
                                                End If
                                                ' Column index 1 is the only column, since each area
                                                ' here comes from a single column.
                                                SumVals(r, 1) = oneCell(SumVals(r, 1))
                                                ValCount += 1
                                                Candidate = ValCount / totalCells * 100
                                                If Candidate - PreviousCandidate >= 5 Or Candidate = 100 Then
                                                    Label5.Text = CStr(CInt(ValCount / totalCells * 100)) & " % (Press 'ESC' to cancel)" : Label5.Refresh()
                                                    PreviousCandidate = Candidate
                                                End If
                                            Next
                                            ' The block spans GetLength(0) rows, starting at the
                                            ' first row's offset. For example, a 4-row area on
                                            ' rows 10 to 13 with StartRow 5 and result cell C2
                                            ' fills C7:C10.
                                            Globals.ThisAddIn.Application.Workbooks(Wb2).Worksheets(Ws2).Range(Globals.ThisAddIn.Application.Workbooks(Wb2).Worksheets(Ws2).Cells(StartRowSource + rng2.Row - StartRow + rng.Row, rng.Column), Globals.ThisAddIn.Application.Workbooks(Wb2).Worksheets(Ws2).Cells(StartRowSource + rng2.Row - StartRow + rng.Row + SumVals.GetLength(0) - 1, rng.Column)).Value = SumVals
                                            SumVals = Nothing
                                        End If
                                    Next
                                Else
                                    Globals.ThisAddIn.Application.Workbooks(Wb2).Worksheets(Ws2).Range(Globals.ThisAddIn.Application.Workbooks(Wb2).Worksheets(Ws2).Cells(Rate.Row - StartRow + rng.Row, rng.Column), Globals.ThisAddIn.Application.Workbooks(Wb2).Worksheets(Ws2).Cells(Rate.Row - StartRow + rng.Row, rng.Column)).Value = oneCell(Rate.Columns(rowsCount).Value)
                                End If
                            Next
                            If Multiplier = 0 Then
                                Label5.Text = "0 % (Press 'ESC' to Cancel)" : Label5.Refresh() 'When no value to paste in this reserved column of data range then label5= 0% if user press ESC.
                            End If
                            ' Since Multiplier is only 0 or 1, this matches only when SumRange has
                            ' a single area.
                            If Multiplier = SumRange.Areas.Count Then
                                Label5.Text = "Finalizing..." : Label5.Refresh()
                            End If
                            Multiplier = 1
                        End If
                    Next
                    Label5.Visible = False
                End With
                SumRange = Nothing
                ValCount = 0
                Candidate = 0
                PreviousCandidate = 0
                Label5.Visible = False
                SumVals = Nothing
            End If
        End If
' Reached both by the cancel jumps and by falling through after a normal run. It resets the static
' counters for the next click and turns calculation and events back on.
Finish:
        Multiplier = 0
        SumRange = Nothing
        rng1 = Nothing
        Rate = Nothing
        rng2 = Nothing
        ValCount = 0 : Candidate = 0 : PreviousCandidate = 0
        Label5.Visible = False
        SumVals = Nothing
        Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
        Globals.ThisAddIn.Application.EnableEvents = True

    End Sub

    Function ColumnLetter(ByRef Rng As Excel.Range) As String
        Dim strAdr As String
        Dim strCol As String
        ' Takes the first letter of the relative address, and adds the second character when Val
        ' reads it as 0, meaning it is a letter. "Z6" gives Z and "AB12" gives AB; at most two
        ' letters are returned.
        strAdr = Rng.Address(False, False) ' eg Z6
        ColumnLetter = Strings.Left(strAdr, 1)
        strCol = Mid(strAdr, 2, 1)
        If Val(strCol) = 0 Then ' it's got two chars
            ColumnLetter = ColumnLetter & strCol
        End If
    End Function

    ''' <summary>
    ''' Empty cells, text and errors come back unchanged, and numbers are replaced by their
    ''' wording. Text that also reads as a date is left as is.
    ''' </summary>
    Private Function oneCell(ByVal cellValue As Object)
        ' Errors are ignored, so if wording a value fails, the assignment is skipped and the
        ' original value is returned.
        On Error Resume Next
        ' Excel hands an error value (#N/A and the like) over as an Integer code. It is written back
        ' as the same error, as text is, and not worded as a number.
        If TypeOf cellValue Is Integer Then Return New Runtime.InteropServices.ErrorWrapper(cellValue)
        ' CStr of an empty cell gives an empty string, which equals Nothing in a VB string
        ' comparison, so empty cells are returned as they came.
        If CStr(cellValue) = Nothing Then
            oneCell = cellValue
        Else
            ' And binds tighter than OrElse, so a Double is always worded, while other values are
            ' worded only when numeric and not a date. Numeric text such as "12" is worded too.
            If TypeOf cellValue Is Double OrElse IsNumeric(cellValue) And Not IsDate(cellValue) Then
                cellValue = SpellNumber(cellValue)
            End If
            oneCell = cellValue
        End If
    End Function

    Private Sub UCwrite_out_amounts_Load(sender As Object, e As EventArgs) Handles Me.Load
        f = Me
        LocalizationService.Instance.ApplyTo(Me)
        ' LoadRememberedSettings may refill this from the registry, but the saved value is always "" because saving
        ' clears it first.
        txtResultRange.Text = ""
        LoadRememberedSettings()

    End Sub

    ''' <summary>
    ''' Restores the control values saved by RememberMySettingsToolStripMenuItem_Click. Each value
    ''' is named by the form name plus the control name, so the two methods must use the same names.
    ''' </summary>
    Private Sub LoadRememberedSettings()
        On Error Resume Next
        Dim Key1 As RegistryKey
        Key1 = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        If Not Key1 Is Nothing Then
            ' An empty saved txtdollar value is taken as the sign to use the default unit words
            ' and leave the backup unchecked.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "txtdollar", True) = ("") Then
                txtdollar.Text = "Dollar"
                txtcent.Text = "Cent"
                chkbackupsheet.Checked = False
                txtResultRange.Text = ""

            Else
                Dim c As Control
                For Each c In Me.Controls
                    If TypeOf c Is GroupBox Then
                        For Each chk As CheckBox In c.Controls.OfType(Of CheckBox)()
                            ' A missing checkbox or radio value defaults to True, a missing text
                            ' to an empty string and a missing number to the control's current
                            ' value.
                            chk.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, True)
                        Next

                        For Each rb As RadioButton In c.Controls.OfType(Of RadioButton)()
                            rb.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rb.Name, True)
                        Next

                        For Each tb As TextBox In c.Controls.OfType(Of TextBox)()
                            tb.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & tb.Name, "")
                        Next
                        For Each nud As NumericUpDown In c.Controls.OfType(Of NumericUpDown)()
                            nud.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & nud.Name, nud.Value)
                        Next
                    End If
                    'Loop through all checkboxes on the form.
                    If TypeOf c Is CheckBox Then
                        ' Each top-level checkbox met in the outer loop reloads all top-level
                        ' checkboxes. Repeating this gives the same values, and the same holds for
                        ' the radio, text and number branches below.
                        For Each chk As CheckBox In Me.Controls.OfType(Of CheckBox)()
                            chk.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, True)
                        Next
                    End If


                    If TypeOf c Is RadioButton Then
                        For Each rb As RadioButton In Me.Controls.OfType(Of RadioButton)()
                            rb.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rb.Name, True)
                        Next
                    End If
                    If TypeOf c Is TextBox Then
                        For Each tb As TextBox In Me.Controls.OfType(Of TextBox)()
                            tb.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & tb.Name, "")
                        Next
                    End If
                    If TypeOf c Is NumericUpDown Then
                        For Each nud As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)()
                            nud.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & nud.Name, nud.Value)
                        Next
                    End If

                Next

            End If
        End If
    End Sub

    Private Sub txtdollar_KeyDown(sender As Object, e As KeyEventArgs) Handles txtdollar.KeyDown
        ' Pressing Enter in either unit box runs the conversion as if the write button were
        ' clicked.
        If e.KeyCode = Keys.Enter Then
            btnwrite_Click(Nothing, EventArgs.Empty)
        End If

    End Sub

    Private Sub txtcent_KeyDown(sender As Object, e As KeyEventArgs) Handles txtcent.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnwrite_Click(Nothing, EventArgs.Empty)
        End If

    End Sub

    Private Sub UCwrite_out_amounts_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        On Error Resume Next
        ' When PaneChrome.SuppressSave returns True the width is not stored. Otherwise the width
        ' of CTP_write_out_amounts is saved to the user's registry on every resize.
        If PaneChrome.SuppressSave(Me) Then Exit Sub
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCwrite_out_amounts", CLng(CTP_write_out_amounts.Width))
    End Sub


    Private Sub btnSelectSource_Click(sender As Object, e As EventArgs) Handles btnSelectSource.Click
        ' Application.InputBox with Type 8 returns a Range. On cancel it returns False, the
        ' assignment fails and control jumps to L0, leaving the text box unchanged.
        On Error GoTo L0
        Dim rng As Excel.Range
        rng = Globals.ThisAddIn.Application.Selection
        If txtSourceRange.Text <> "" Then
            ' An existing source address is offered as the default, and otherwise the current
            ' selection is.
            rng = Globals.ThisAddIn.Application.InputBox("Select your range:", "Dose for Excel", Globals.ThisAddIn.Application.Range(txtSourceRange.Text).Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle), , , , , 8)
        Else
            rng = Globals.ThisAddIn.Application.InputBox("Place the results to:", "Dose for Excel", rng.Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle), , , , , 8)
        End If

        ' The address is stored in relative A1 style as an external reference, carrying the
        ' workbook and sheet names.
        txtSourceRange.Text = rng.Address(0, 0, Excel.XlReferenceStyle.xlA1, True)
L0:
    End Sub

    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then

            ' The settings menu opens at the point where the button was clicked.
            ContextMenuStrip1.Show(btnslide, e.Location)
        End If
    End Sub

    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next
        ' The result range is cleared first, so it is saved empty and a reload never brings back
        ' an old target cell.
        txtResultRange.Text = ""

        ' Creates the key if missing; LoadRememberedSettings reads nothing while the key does not exist.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF")
        Dim Key As RegistryKey
        Key = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)

        Dim c As Control
        For Each c In Me.Controls
            ' Values are written under the form name plus the control name, the same names
            ' LoadRememberedSettings reads. Controls inside group boxes and controls placed
            ' directly on the form are both covered.
            If TypeOf c Is GroupBox Then
                For Each chk As CheckBox In c.Controls.OfType(Of CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, chk.Checked)
                Next

                For Each rb As RadioButton In c.Controls.OfType(Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rb.Name, rb.Checked)
                Next
                For Each tb As TextBox In c.Controls.OfType(Of TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & tb.Name, tb.Text)
                Next
                For Each nud As NumericUpDown In c.Controls.OfType(Of NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & nud.Name, nud.Value)
                Next
            End If
            'Loop through all checkboxes on the form.
            If TypeOf c Is CheckBox Then
                For Each chk As CheckBox In Me.Controls.OfType(Of CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, chk.Checked)
                Next
            End If
            If TypeOf c Is RadioButton Then
                For Each rb As RadioButton In Me.Controls.OfType(Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rb.Name, rb.Checked)
                Next
            End If
            If TypeOf c Is TextBox Then
                For Each tb As TextBox In Me.Controls.OfType(Of TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & tb.Name, tb.Text)
                Next
            End If
            If TypeOf c Is NumericUpDown Then
                For Each nud As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & nud.Name, nud.Value)
                Next
            End If


        Next
    End Sub

    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next
        ' The defaults are put back on screen, and then the saved value of each control is
        ' deleted.
        txtdollar.Text = "Dollar"
        txtcent.Text = "Cent"
        chkbackupsheet.Checked = False
        Dim c As Control
        For Each c In Me.Controls
            If TypeOf c Is GroupBox Then
                For Each ctl As Control In c.Controls.OfType(Of Control)()
                    Dim regKey As Microsoft.Win32.RegistryKey
                    regKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                    ' DeleteValue raises an error when the value does not exist, and On Error
                    ' Resume Next moves on to the next control.
                    regKey.DeleteValue(Me.Name & ctl.Name)
                    regKey.Close()

                Next
            End If

            ' This pass runs once per top-level control, so the form's own values are deleted
            ' repeatedly. Later passes meet values that are already gone, and their errors are
            ' skipped.
            For Each ctl As Control In Me.Controls.OfType(Of Control)()
                Dim regKey As Microsoft.Win32.RegistryKey
                regKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                regKey.DeleteValue(Me.Name & ctl.Name)
                regKey.Close()
            Next
        Next
    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        Navigate1("https://symetra.com/excel-write-out-amounts/")
    End Sub

    Private Sub btnselect2_Click(sender As Object, e As EventArgs) Handles btnselect.Click
        On Error GoTo L0
        Dim rng As Excel.Range
        rng = Globals.ThisAddIn.Application.Selection
        ' Uses the same selection flow as btnSelectSource_Click, but for the result cell, which
        ' btnwrite_Click later requires to be a single cell.
        If txtResultRange.Text <> "" Then
            rng = Globals.ThisAddIn.Application.InputBox("Result Range", "Dose for Excel", Globals.ThisAddIn.Application.Range(txtResultRange.Text).Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle), , , , , 8)
        Else
            rng = Globals.ThisAddIn.Application.InputBox("Result Range", "Dose for Excel", rng.Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle), , , , , 8)

        End If
        txtResultRange.Text = rng.Address(0, 0, Excel.XlReferenceStyle.xlA1, True)
L0:
    End Sub

End Class
