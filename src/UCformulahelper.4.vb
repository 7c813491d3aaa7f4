' Builds an Excel worksheet formula from the entry picked in ListBox1 and the text typed into up
' to four argument boxes, then writes it into the top-left cell of the result range named in
' txtFormulaCell. btngenerate_Click finds the picked text's position in the items array and uses
' that position to choose a Case. Each Case calls one of msg1 to msg4 to require its argument
' boxes, passes each argument through range_check, and concatenates the pieces. References go into
' the formula bare and other text is wrapped in double quotes. The shared msg field carries the
' check result back to the handler, and Ws2/Wb2/Ws3/Wb3 hold the result cell's sheet and workbook
' names so argument cells can be read on that sheet. Runtime errors after the result address is
' read land at err1, which shows one generic message.
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class UCformulahelper
    Inherits UserControl

    ''' <summary>
    ''' Runs when the generate button is clicked; every path ends after at most one formula is
    ''' written, so clicking again simply overwrites the same cell.
    ''' </summary>
    Private Sub btngenerate_Click(sender As Object, e As EventArgs) Handles btngenerate.Click
        ' An empty result box is rejected before anything in the workbook is touched, because
        ' every later step needs a cell to write into.
        If txtFormulaCell.Text = "" Then
            MsgBox(LocalizationService.T(ChrW(45) & "Result range is missing."), vbCritical, LocalizationService.T("Formula Helper"))
            ' Before leaving on this early exit, Excel is set to automatic calculation and events
            ' are re-enabled, so the application is not left in a suspended state by this path.
            Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
            Globals.ThisAddIn.Application.EnableEvents = True
            Exit Sub
        Else

            ' rng holds the resolved result range; only its first cell ever receives a formula.
            Dim rng As Excel.Range
            ' From here on any runtime error, such as an unresolvable address or a formula Excel
            ' refuses, jumps to err1 instead of escaping the handler.
            On Error GoTo err1
            ' The address is resolved through Application.Range, so an unqualified address such as
            ' "D2" refers to the active sheet, while a sheet-qualified address resolves on that
            ' sheet.
            rng = Globals.ThisAddIn.Application.Range(txtFormulaCell.Text)
            ' The sheet and workbook that actually hold the result cell are recorded in the shared
            ' fields; Worksheet.Parent is the workbook, so Wb2 is a workbook name.
            Ws2 = rng.Worksheet.Name
            Wb2 = rng.Worksheet.Parent.Name
            ' Ws3/Wb3 get the same names as Ws2/Wb2; the date check in Case 7 and the length count
            ' in Case 19 read argument cells through these two fields, so argument addresses are
            ' looked up on the result cell's sheet.
            Ws3 = rng.Worksheet.Name
            Wb3 = rng.Worksheet.Parent.Name
            'formula starts here

            Dim form As String = ""
            Dim arg1 As String
            Dim arg2 As String
            Dim arg3 As String
            Dim arg4 As String
            ' msg is cleared so a message left by an earlier click cannot make a Case stop early;
            ' msg1 to msg4 also reset it themselves.
            msg = ""
            ' The result address is resolved a second time through the named workbook and sheet;
            ' if that lookup fails, control goes to err1 before any formula is built.
            Dim r1 As Excel.Range = Globals.ThisAddIn.Application.Workbooks(Wb2).Worksheets(Ws2).Range(txtFormulaCell.Text)
            ' No selection gets its own message and skips the whole formula block, including the
            ' err1 message, because err1 sits inside the Else branch.
            If ListBox1.SelectedItem Is Nothing Then
                MsgBox(LocalizationService.T("Please select a formula"), vbCritical, LocalizationService.T("Formula Helper"))
            Else
                ' Cases are keyed on the picked text's position in the items array, not on the
                ' ListBox position, so the list order can differ from items. For example, if the
                ' selected text sits at index 9 of items, Case 9 runs. Text not found in items
                ' gives -1, which matches no Case.
                Dim itemidx As Integer = Array.IndexOf(items, ListBox1.SelectedItem.ToString)
                ' Guards against a list with no current index even though an item object exists;
                ' that state gets the "select a formula from the list" message.
                If ListBox1.SelectedIndex >= 0 Then
                    ' Re-arms the same err1 handler before the formula builders run, so a failed
                    ' cell read or formula assignment inside any Case shows the generic message.
                    On Error GoTo err1
                    ' Each Case follows the same pattern. It validates the needed boxes, stops if
                    ' msg is non-empty, converts each box with range_check, builds form, assigns
                    ' it to the first result cell, and exits. The Exit Sub at the end of a Case
                    ' keeps control from falling through to err1.
                    Select Case itemidx
                        ' Counts dates in arg1 that fall between a lower bound from arg2 and an
                        ' upper bound from arg3, both inclusive. The bounds are built either from
                        ' two date cells or from two years.
                        Case 7 'COUNTIFs function
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            ' First use of the common conversion: range_check("A2:A50") is True,
                            ' so the text goes in bare as A2:A50. range_check("apple") is False,
                            ' so it becomes "apple" in quotes and Excel reads it as a text
                            ' constant instead of an invalid name.
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = txtarg2.Text
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = txtarg3.Text
                            End If
                            ' AndAlso short-circuits, so the cell values are only read when both
                            ' boxes are references; reading Range() on plain text like 2020 would
                            ' throw and jump to err1. The date branch needs both referenced cells
                            ' to hold dates. For example, B1 and C1 with dates give
                            ' DATE(YEAR(B1),MONTH(B1),DAY(B1)) as the lower bound.
                            If range_check(txtarg2.Text) = True AndAlso range_check(txtarg3.Text) = True AndAlso IsDate(Globals.ThisAddIn.Application.Workbooks(Wb3).Worksheets(Ws3).Range(txtarg2.Text).Value) = True AndAlso IsDate(Globals.ThisAddIn.Application.Workbooks(Wb3).Worksheets(Ws3).Range(txtarg3.Text).Value) = True Then
                                ' Rebuilding each bound with DATE(YEAR,MONTH,DAY) keeps only the
                                ' calendar day of the referenced value, so a time of day stored in
                                ' B1 or C1 does not shift the bound.
                                form = "=COUNTIFS(" & arg1 & "," & Chr(34) & ">=" & Chr(34) & "&DATE(YEAR(" & arg2 & "),MONTH(" & arg2 & "),DAY(" & arg2 & "))," & arg1 & "," & Chr(34) & "<=" & Chr(34) & "&DATE(YEAR(" & arg3 & "),MONTH(" & arg3 & "),DAY(" & arg3 & ")))"
                            Else
                                ' Otherwise arg2 and arg3 are treated as years. Typing 2020 and
                                ' 2021 gives
                                ' =COUNTIFS(A2:A50,">="&DATE(2020,1,1),A2:A50,"<="&DATE(2021,12,31)),
                                ' which covers both whole years. A referenced cell holding a year
                                ' number also lands here.
                                form = "=COUNTIFS(" & arg1 & "," & Chr(34) & ">=" & Chr(34) & "&DATE(" & arg2 & ",1,1)," & arg1 & "," & Chr(34) & "<=" & Chr(34) & "&DATE(" & arg3 & ",12,31))"
                            End If
                            ' rng(1, 1) is the top-left cell of the result range. Range.Formula
                            ' expects English function names and comma separators, which is why
                            ' every builder joins arguments with ",".
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Counts arg1 values between arg2 and arg3 inclusive. With A2:A50, typed
                        ' 10 and typed 20, the quoted bounds give
                        ' =COUNTIFS(A2:A50,">="&"10",A2:A50,"<="&"20"). Excel joins these into the
                        ' criteria ">=10" and "<=20".
                        Case 8 'COUNTIFS
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If

                            ' The comparison operator is a quoted string joined with & to the
                            ' bound, so a bound can be either a cell reference or a quoted
                            ' constant.
                            form = "=COUNTIFS(" & arg1 & "," & Chr(34) & ">=" & Chr(34) & "&" & arg2 & "," & arg1 & "," & Chr(34) & "<=" & Chr(34) & "&" & arg3 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Plain COUNTIF of arg1 against arg2. With A2:A50 and typed "yes", the
                        ' result is =COUNTIF(A2:A50,"yes"). With B1 as the second argument, the
                        ' criterion is whatever B1 holds.
                        Case 9 'COUNTIF
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If

                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            form = "=COUNTIF(" & arg1 & "," & arg2 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' Case-sensitive count. EXACT compares arg2 with every cell of arg1 and
                        ' returns TRUE/FALSE, -- turns those into 1/0, and SUMPRODUCT adds them.
                        ' Searching "Apple" among Apple, apple and APPLE gives 1, where COUNTIF
                        ' would give 3.
                        Case 10 'COUNTING EXACT matching
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            ' SUMPRODUCT evaluates the EXACT array itself, so plain Formula is
                            ' enough here and no array entry is needed.
                            form = "=SUMPRODUCT((--EXACT(" & arg2 & "," & arg1 & ")))"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Adds two separate COUNTIFs over the same range, so the result is the
                        ' number of cells equal to arg2 plus the number equal to arg3. With "red"
                        ' and "blue" over cells red, blue, red the result is 2+1 = 3.
                        Case 11 'COUNTING two values
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If

                            form = "=COUNTIF(" & arg1 & "," & arg2 & ") + COUNTIF(" & arg1 & "," & arg3 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' Counts arg1 cells greater than arg2. Typed 100 becomes ">"&"100", which
                        ' Excel evaluates as the criterion ">100". A reference such as B1 becomes
                        ' ">"&B1 and follows B1's value.
                        Case 12 'COUNTIF >
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            form = "=COUNTIF(" & arg1 & "," & Chr(34) & ">" & Chr(34) & "&" & arg2 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' Same construction as the greater-than count, with "<" joined to arg2.
                        ' Typed 0 gives the criterion "<0", which counts negative numbers.
                        Case 13 'COUNTIF <
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            form = "=COUNTIF(" & arg1 & "," & Chr(34) & "<" & Chr(34) & "&" & arg2 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' Counts arg1 cells not equal to arg2. A range of ten cells with three
                        ' holding "x" gives 7 for "<>"&"x", and blank cells are included in those
                        ' seven.
                        Case 14 'COUNTIF <>
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            form = "=COUNTIF(" & arg1 & "," & Chr(34) & "<>" & Chr(34) & "&" & arg2 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' Counts arg1 cells that differ from both arg2 and arg3. COUNTIFS requires
                        ' every pair to hold, so with x, y, z, x and criteria x and y only z is
                        ' counted, giving 1.
                        Case 15 'COUNTIFs  <> with two conditions
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If

                            form = "=COUNTIFS(" & arg1 & "," & Chr(34) & "<>" & Chr(34) & "&" & arg2 & "," & arg1 & "," & Chr(34) & "<>" & Chr(34) & "&" & arg3 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' COUNTBLANK over the single range argument; only txtarg1 is required.
                        Case 16 'Countblank
                            msg1()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            form = "=COUNTBLANK(" & arg1 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' COUNTA counts every non-empty cell in arg1, whatever kind of value it
                        ' holds.
                        Case 17 'CountA
                            msg1()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            form = "=COUNTA(" & arg1 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' Counts cells that begin with arg2 by adding a trailing "*" wildcard. The
                        ' criterion shape depends on the argument kind.
                        Case 18 'COUNTIF *
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                ' For a reference the wildcard is joined in the formula, as
                                ' B1&"*", so the prefix follows the cell.
                                arg2 = txtarg2.Text & "&" & Chr(34) & "*" & Chr(34)
                            Else
                                ' For typed text the star goes inside the quotes. "ab" becomes
                                ' "ab*", which matches "ab" and "abc" but not "cab".
                                arg2 = Chr(34) & txtarg2.Text & "*" & Chr(34)
                            End If
                            form = "=COUNTIF(" & arg1 & "," & arg2 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Counts arg1 cells that contain arg2 or arg3 anywhere, case-sensitively,
                        ' because FIND is used. For the cell "red blue" with red and blue, the two
                        ' ISNUMBER results add to 2, and >0 turns that into TRUE, so the cell
                        ' counts once.
                        Case 20 'Sum product to count many occurances in one celll
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If
                            form = "=SUMPRODUCT(--((ISNUMBER(FIND(" & arg2 & "," & arg1 & ")) +  ISNUMBER(FIND(" & arg3 & "," & arg1 & ")))>0))"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' ISERR is TRUE for every error value except #N/A, so SUMPRODUCT of the
                        ' 1/0 array counts error cells other than #N/A.
                        Case 21 'COUNTing errors
                            msg1()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            form = "=SUMPRODUCT(--ISERR(" & arg1 & "))"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Counts arg1 cells whose text is exactly N characters long by building a
                        ' pattern of N "?" wildcards. Typing 3 gives "???", so "abc" counts and
                        ' "ab" does not.
                        Case 19 ' Countifing more than condition in a range is selected by the user manually
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                ' When arg2 is a reference, N is read from that cell on the result
                                ' cell's sheet (Wb3/Ws3). A non-numeric cell adds no "?"
                                ' characters.
                                If IsNumeric(Globals.ThisAddIn.Application.Workbooks(Wb3).Worksheets(Ws3).Range(txtarg2.Text).Value) Then
                                    ' CInt rounds a fractional count to the nearest integer, with
                                    ' .5 going to the even neighbour, so 2.5 gives 2 wildcards and
                                    ' 3.5 gives 4.
                                    For n = 1 To CInt(Globals.ThisAddIn.Application.Workbooks(Wb3).Worksheets(Ws3).Range(txtarg2.Text).Value)
                                        arg2 = arg2 & "?"
                                    Next
                                End If
                                ' Either way arg2 ends up as a quoted literal pattern, so the
                                ' formula does not follow later changes to the referenced cell.
                                arg2 = Chr(34) & arg2 & Chr(34)
                            Else
                                If IsNumeric(txtarg2.Text) Then

                                    ' Typed text is used directly as the count; the IsNumeric
                                    ' check above means text like "abc" adds no wildcards and so
                                    ' cannot reach CInt.
                                    For n = 1 To CInt(txtarg2.Text)
                                        arg2 = arg2 & "?"
                                    Next
                                End If
                                arg2 = Chr(34) & arg2 & Chr(34)
                            End If

                            form = "=COUNTIF(" & arg1 & "," & arg2 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Counts negative numbers in arg1 with the fixed criterion "<0".
                        Case 22 ' COUNTIF <0
                            msg1()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            form = "=COUNTIF(" & arg1 & "," & Chr(34) & "<0" & Chr(34) & ")"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' COUNT counts only cells holding numbers; text and blanks are skipped.
                        Case 23 'Count
                            msg1()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            form = "=COUNT(" & arg1 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Counts odd numbers. MOD(x,2)=1 is TRUE for 1, 3, 5 and -1, and
                        ' SUMPRODUCT adds the 1/0 results. Cells that are text make MOD return an
                        ' error.
                        Case 24 ' countif odd index
                            msg1()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            form = "=SUMPRODUCT(--(MOD(" & arg1 & ",2)=1))"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Counts strictly positive numbers with the fixed criterion ">0"; zero is
                        ' not counted.
                        Case 25 'count if >0
                            msg1()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            form = "=COUNTIF(" & arg1 & "," & Chr(34) & ">0" & Chr(34) & ")"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Counts cells that contain arg2 anywhere by wrapping it in "*" wildcards
                        ' on both sides.
                        Case 26 'Count wildcard
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                ' A reference is joined between two quoted stars, as "*"&B1&"*",
                                ' so the cell's value becomes the middle of the pattern.
                                arg2 = Chr(34) & "*" & Chr(34) & "&" & txtarg2.Text & "&" & Chr(34) & "*" & Chr(34)
                            Else
                                ' Typed text is placed inside one quoted pattern, so "ab" becomes
                                ' "*ab*".
                                arg2 = Chr(34) & "*" & txtarg2.Text & "*" & Chr(34)
                            End If
                            form = "=COUNTIF(" & arg1 & "," & arg2 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' COUNTIF with "*" matches any text value, so this counts text cells.
                        ' Numbers and true blanks are not matched.
                        Case 27 'COUNTIF *
                            msg1()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            form = "=COUNTIF(" & arg1 & "," & Chr(34) & "*" & Chr(34) & ")"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Counts cells that do not contain arg2. "<>*ab*" excludes every cell with
                        ' "ab" somewhere in it, and blank cells pass the test.
                        Case 28 'Countif does not contain
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = Chr(34) & "<>*" & Chr(34) & "&" & txtarg2.Text & "&" & Chr(34) & "*" & Chr(34)
                            Else
                                arg2 = Chr(34) & "<>*" & txtarg2.Text & "*" & Chr(34)
                            End If
                            form = "=COUNTIF(" & arg1 & "," & arg2 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' Counts arg1 cells that are not error values other than #N/A.
                        ' NOT(ISERR(...)) is TRUE for numbers, text, blanks and #N/A, and -- turns
                        ' each TRUE into 1 for SUMPRODUCT.
                        Case 29 'Countif number
                            msg1()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            form = "=SUMPRODUCT(--NOT(ISERR(" & arg1 & ")))"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Counts cells ending with arg2 by putting one "*" in front. Typed "ing"
                        ' becomes "*ing", so "going" matches and "ingot" does not.
                        Case 30 'Countif ends with
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = Chr(34) & "*" & Chr(34) & "&" & txtarg2.Text
                            Else
                                arg2 = Chr(34) & "*" & txtarg2.Text & Chr(34)
                            End If
                            form = "=COUNTIF(" & arg1 & "," & arg2 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' COUNTIFS with two range/criterion pairs in box order: range1,
                        ' criterion1, range2, criterion2. A row counts only when both pairs match.
                        Case 31 'Countifs and
                            msg4()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If
                            If range_check(txtarg4.Text) = True Then
                                arg4 = txtarg4.Text
                            Else
                                arg4 = Chr(34) & txtarg4.Text & Chr(34)
                            End If
                            form = "=COUNTIFS(" & arg1 & "," & arg2 & "," & arg3 & "," & arg4 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' Counts cells of arg1 equal to arg2 through an array comparison. arg2 may
                        ' be a single value or a range of the same shape compared cell by cell.
                        Case 32 'COUNT MATCH
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If

                            form = "=SUMPRODUCT(--(" & arg1 & "=" & arg2 & "))"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' Counts rows where arg1 equals arg2 and the arg3 value is not found in
                        ' arg4. ISNA(MATCH(...,0)) is TRUE for values absent from arg4, and the
                        ' product keeps rows where both parts are 1.
                        Case 34 'Countifs to match two value in range less effecint just to count and compare results
                            msg4()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If
                            If range_check(txtarg4.Text) = True Then
                                arg4 = txtarg4.Text
                            Else
                                arg4 = Chr(34) & txtarg4.Text & Chr(34)
                            End If

                            form = "=SUMPRODUCT((" & arg1 & "=" & arg2 & ")*ISNA(MATCH(" & arg3 & "," & arg4 & ",0)))"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Counts rows where arg1=arg2 or arg3=arg4. The two TRUE/FALSE arrays are
                        ' added, and >0 keeps a row matching both from counting twice.
                        Case 35 'Count or
                            msg4()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If
                            If range_check(txtarg4.Text) = True Then
                                arg4 = txtarg4.Text
                            Else
                                arg4 = Chr(34) & txtarg4.Text & Chr(34)
                            End If

                            form = "=SUMPRODUCT(--((" & arg1 & "=" & arg2 & ")+(" & arg3 & "=" & arg4 & ")>0))"
                            rng(1, 1).Formula = form
                            Exit Sub


                        ' SUMPRODUCT over COUNTIF with a list of criteria returns the total
                        ' matches for every criterion. With arg2 holding red and blue, and arg1
                        ' holding red, red, blue, the result is 2+1 = 3.
                        Case 36 'Count many matches
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            form = "=SUMPRODUCT(COUNTIF(" & arg1 & "," & arg2 & "))"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Counts distinct numbers. FREQUENCY(data,data) puts each number's
                        ' occurrences into the bin of its first copy and 0 into the other copies'
                        ' bins, so >0 marks one bin per distinct value. For {1,1,2,5} the result
                        ' is 3. Text and blanks are ignored by FREQUENCY.
                        Case 37 'Count distinct values with/ without blanks
                            msg1()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If

                            form = "=SUM(--(FREQUENCY(" & arg1 & "," & arg1 & ")>0))"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Counts distinct numbers of arg1 among rows where arg2 equals arg3. IF
                        ' returns FALSE for other rows, and FREQUENCY skips those.
                        Case 38 'Count distinct values with ifs check
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If
                            form = "=SUM(--(FREQUENCY(IF(" & arg2 & "=" & arg3 & "," & arg1 & ")," & arg1 & ")>0))"
                            ' IF over a range inside FREQUENCY has to be evaluated as an array, so
                            ' the formula is entered with FormulaArray, the property that enters
                            ' an array formula into the cell.
                            rng(1, 1).Formulaarray = form
                            Exit Sub

                        ' Counts distinct values, including text. MATCH(r,r,0) turns each value
                        ' into the position of its first copy, and FREQUENCY counts those
                        ' positions in bins 1..n. arg2 should be the first cell of arg1 so
                        ' ROW(arg1)-ROW(arg2)+1 starts at 1. For example, A2:A6 with A2 gives bins
                        ' 1..5.
                        Case 39 'COunt distinct without blank
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            form = "=SUMPRODUCT(--(FREQUENCY(MATCH(" & arg1 & "," & arg1 & ",0),ROW(" & arg1 & ")-ROW(" & arg2 & ")+1)>0))"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' Distinct count like the previous case, but only for rows where arg3
                        ' equals the condition in arg4. Rows failing the IF give FALSE and fall
                        ' out of FREQUENCY.
                        Case 40 'COunt distinct mWith IF condition value is not a range it's an static condition
                            msg4()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If
                            ' arg4 is inserted unquoted, so a number or reference works as is, but
                            ' a text condition must be typed with its own double quotes, for
                            ' example "East".
                            arg4 = txtarg4.Text
                            form = "=SUM(--(FREQUENCY(IF(" & arg3 & "=" & arg4 & ",MATCH(" & arg1 & "," & arg1 & ",0)),ROW(" & arg1 & ")-ROW(" & arg2 & ")+1)>0))"
                            rng(1, 1).Formulaarray = form
                            Exit Sub

                        ' Counts distinct values. Each value with k copies contributes k times
                        ' 1/k, which adds to 1. For {a,a,b}: 1/2+1/2+1 = 2.
                        Case 41 'Count unque various values
                            msg1()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If

                            form = "=SUMPRODUCT(1/COUNTIF(" & arg1 & "," & arg1 & "))"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' SUBTOTAL function 3 is COUNTA that skips rows hidden by a filter, so
                        ' only the visible non-empty cells of arg1 are counted.
                        Case 42 ' Count visible rows
                            msg1()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            form = "=SUBTOTAL(3," & arg1 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' Counts visible rows where arg1 equals arg3. OFFSET(arg2, i, 0) yields
                        ' one cell per row of arg1, starting at arg2, and SUBTOTAL(103, that cell)
                        ' is 1 only when the row is visible and the cell is non-empty. arg2 should
                        ' therefore be the first cell of a column filled in every row, for example
                        ' A2 for A2:A100.
                        Case 43 ' COunif visible rows
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If

                            form = "=SUMPRODUCT((" & arg1 & "=" & arg3 & ")*(SUBTOTAL(103,OFFSET(" & arg2 & ",ROW(" & arg1 & ")-MIN(ROW(" & arg1 & ")),0))))"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' Counts dates in arg1 that fall on weekday number arg2. WEEKDAY with type
                        ' 2 numbers Monday as 1 through Sunday as 7, so typing 1 counts Mondays.
                        ' arg2 is inserted unquoted in both branches because it is compared as a
                        ' number.
                        Case 44 'WEekday count
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = txtarg2.Text
                            End If
                            form = "=SUMPRODUCT(--(WEEKDAY(" & arg1 & ",2)=" & arg2 & "))"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' Counts arg1 values between two typed bounds, inclusive. Here the bounds
                        ' are written inside the criteria strings, so typing 100 and 200 gives
                        ' ">=100" and "<=200".
                        Case 57 'COUNTIFs betewwn dates
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            arg2 = txtarg2.Text
                            arg3 = txtarg3.Text
                            ' Because txtarg2 and txtarg3 end up inside the quotes, the boxes must
                            ' hold literal values. Text such as B1 typed here becomes part of the
                            ' criterion string and is not replaced by the cell's value.
                            form = "=COUNTIFS(" & arg1 & "," & Chr(34) & ">=" & arg2 & Chr(34) & "," & arg1 & "," & Chr(34) & "<=" & arg3 & Chr(34) & ")"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Returns COUNTIF(arg1,arg2) when arg1 equals arg2; otherwise the cell
                        ' shows empty text, written as two double quotes side by side in the
                        ' formula.
                        Case 68
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            form = "=IF(" & arg1 & "=" & arg2 & ",COUNTIF(" & arg1 & "," & arg2 & ")," & Chr(34) & Chr(34) & ")"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Counts dates in the month-long window starting at arg2. The criteria are
                        ' >= arg2 and < EDATE(arg2,1), which is the same day one month later. A
                        ' start on the first of a month therefore covers exactly that calendar
                        ' month.
                        Case 95 'COUNTIFs between dates as criteria
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            form = "=COUNTIFS(" & arg1 & "," & Chr(34) & ">=" & Chr(34) & "&" & arg2 & "," & arg1 & "," & Chr(34) & "<" & Chr(34) & "&EDATE(" & arg2 & ",1))"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Builds the same plain COUNTIF as Case 9, only under a different list
                        ' position.
                        Case 96 'COUNTIF(similar to case 9 )
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            form = "=COUNTIF(" & arg1 & "," & arg2 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Share of non-empty cells in arg1 that match arg2: COUNTIF divided by
                        ' COUNTA. If 3 of 12 filled cells match, the cell shows 25%.
                        Case 97
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            form = "=COUNTIF(" & arg1 & "," & arg2 & ")/COUNTA(" & arg1 & ")"
                            rng(1, 1).Formula = form
                            ' The result cell gets a whole-percent number format, so the 0.25
                            ' above is displayed as 25%.
                            rng(1, 1).numberformat = "0%"
                            Exit Sub
                        ' The same two-pair COUNTIFS as Case 31, in box order range1, criterion1,
                        ' range2, criterion2.
                        Case 98 ' countifs with static dates instead of range 
                            msg4()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If
                            If range_check(txtarg4.Text) = True Then
                                arg4 = txtarg4.Text
                            Else
                                arg4 = Chr(34) & txtarg4.Text & Chr(34)
                            End If
                            form = "=COUNTIFS(" & arg1 & "," & arg2 & "," & arg3 & "," & arg4 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' SUM over the single range argument.
                        Case 6 'SUM
                            msg1()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            form = "=SUM(" & arg1 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' SUMIF with the boxes in Excel's own order: criteria range, criterion,
                        ' sum range.
                        Case 71 'SumIF
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If

                            form = "=SUMIF(" & arg1 & "," & arg2 & "," & arg3 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Sums arg1 where the dates in arg2 fall in arg3's month, from arg3 itself
                        ' up to EOMONTH(arg3,0), the last day of that month. With arg3 on the
                        ' first of a month, the whole month is summed.
                        Case 72
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If

                            form = "=SUMIFS(" & arg1 & "," & arg2 & "," & Chr(34) & ">=" & Chr(34) & "&" & arg3 & "," & arg2 & "," & Chr(34) & "<=" & Chr(34) & "&EOMONTH(" & arg3 & ",0))"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Sums arg1 where MONTH of the arg2 dates equals arg3. arg3 stays unquoted
                        ' because MONTH returns a number, so typing 3 sums the March rows.
                        ' Multiplying by the TRUE/FALSE array zeroes the rows of other months.
                        Case 73 ' SumProduct for month
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = txtarg3.Text
                            End If

                            form = "=SUMPRODUCT((MONTH(" & arg2 & ")=" & arg3 & ")*" & arg1 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Sums arg1 over the seven-day window starting at arg3: >= arg3 and <
                        ' arg3+7. A start date plus 7 is the same weekday one week later, which
                        ' the strict < excludes.
                        Case 74 'Sumifs one week dates
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If

                            form = "=SUMIFS(" & arg1 & "," & arg2 & "," & Chr(34) & ">=" & Chr(34) & "&" & arg3 & "," & arg2 & "," & Chr(34) & "<" & Chr(34) & "&" & arg3 & "+7)"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Sums arg1 where the weekday of the arg2 dates equals arg3. With type 2
                        ' numbering (Monday=1 .. Sunday=7), typing 5 sums the Friday rows. arg3 is
                        ' kept unquoted so it compares as a number.
                        Case 75 ' SumProduct for week day
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = txtarg3.Text
                            End If

                            form = "=SUMPRODUCT((WEEKDAY(" & arg2 & ",2)=" & arg3 & ")*" & arg1 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' SUMIF with a begins-with criterion: the arg2 value followed by "*".
                        ' Typed "ab" becomes "ab"&"*", which matches "abc". The third box is the
                        ' sum range.
                        Case 77 ' sumif begins with 
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If

                            form = "=SUMIF(" & arg1 & "," & arg2 & "&" & Chr(34) & "*" & Chr(34) & "," & arg3 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' Sums arg1 values strictly between arg2 and arg3, using arg1 both as sum
                        ' range and as criteria range. With bounds 10 and 20, the values 10 and 20
                        ' themselves are left out.
                        Case 78 'SUmifs
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If

                            form = "=SUMIFS(" & arg1 & "," & arg1 & "," & Chr(34) & ">" & Chr(34) & "&" & arg2 & "," & arg1 & "," & Chr(34) & "<" & Chr(34) & "&" & arg3 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Sums arg1 where the arg2 dates fall in the year typed or referenced in
                        ' arg3, from DATE(year,1,1) through DATE(year,12,31) inclusive.
                        Case 76 'Sumifs for year
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If

                            form = "=SUMIFS(" & arg1 & "," & arg2 & "," & Chr(34) & ">=" & Chr(34) & "&DATE(" & arg3 & ",1,1)," & arg2 & "," & Chr(34) & "<=" & Chr(34) & "&DATE(" & arg3 & ",12,31))"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' SUMIF whose criterion is arg3 wrapped in "*" on both sides, applied to
                        ' arg1, with arg2 as the sum range. Note that the second box is the sum
                        ' range and the third is the criterion.
                        Case 79 ' sumif ends with 
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If

                            form = "=SUMIF(" & arg1 & "," & Chr(34) & "*" & Chr(34) & "&" & arg3 & "&" & Chr(34) & "*" & Chr(34) & "," & arg2 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' SUMIF with the sum range taken from the second box and the criterion
                        ' from the third. The formula swaps them into Excel's order: criteria
                        ' range, criterion, sum range.
                        Case 80 ' SUMIF
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If

                            form = "=SUMIF(" & arg1 & "," & arg3 & "," & arg2 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Sums arg2 where arg1 is not equal to arg3; the criterion "<>"&arg3 is
                        ' built the same way as the COUNTIF not-equal case.
                        Case 81 'SumIF <> 
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If

                            form = "=SUMIF(" & arg1 & "," & Chr(34) & "<>" & Chr(34) & "&" & arg3 & "," & arg2 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' Sums arg2 where arg1 contains arg3 and also contains arg4. Both criteria
                        ' apply to the same range, and SUMIFS requires each of them on a row.
                        Case 82 'Sumifs match two words  (Like case 34 ) 
                            msg4()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If
                            If range_check(txtarg4.Text) = True Then
                                arg4 = txtarg4.Text
                            Else
                                arg4 = Chr(34) & txtarg4.Text & Chr(34)
                            End If

                            ' Each criterion is "*"&value&"*", so typed text such as "red" becomes
                            ' "*"&"red"&"*" and matches anywhere in the cell.
                            form = "=SUMIFS(" & arg2 & "," & arg1 & "," & Chr(34) & "*" & Chr(34) & "&" & arg3 & "&" & Chr(34) & "*" & Chr(34) & "," & arg1 & "," & Chr(34) & "*" & Chr(34) & "&" & arg4 & "&" & Chr(34) & "*" & Chr(34) & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' Sums arg2 where arg1 contains arg3 or arg4. SEARCH is case-insensitive,
                        ' the two ISNUMBER arrays are added, and >0 counts a row holding both
                        ' words once.
                        Case 83 'SumIF(s) sum if cell contains two different values match like case 15 
                            msg4()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If
                            If range_check(txtarg4.Text) = True Then
                                arg4 = txtarg4.Text
                            Else
                                arg4 = Chr(34) & txtarg4.Text & Chr(34)
                            End If

                            form = "=SUMPRODUCT(--((ISNUMBER(SEARCH(" & arg3 & "," & arg1 & "))+ISNUMBER(SEARCH(" & arg4 & "," & arg1 & ")))>0)," & arg2 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub


                        ' Sums arg2 where arg1 contains arg3 anywhere; the criterion is arg3
                        ' wrapped in "*" on both sides, and the sum range is the second box.
                        Case 84 'SumIf contains
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If

                            form = "=SUMIF(" & arg1 & "," & Chr(34) & "*" & Chr(34) & "&" & arg3 & "&" & Chr(34) & "*" & Chr(34) & "," & arg2 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub


                        ' Sums arg2 where arg1 is strictly between arg3 and arg4. The order is sum
                        ' range, then two bounds on the same criteria range.
                        Case 85 'SUmifs greater than
                            msg4()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If
                            If range_check(txtarg4.Text) = True Then
                                arg4 = txtarg4.Text
                            Else
                                arg4 = Chr(34) & txtarg4.Text & Chr(34)
                            End If

                            form = "=SUMIFS(" & arg2 & "," & arg1 & "," & Chr(34) & ">" & Chr(34) & "&" & arg3 & "," & arg1 & "," & Chr(34) & "<" & Chr(34) & "&" & arg4 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' Sums arg2 where the arg1 date is after arg3's day. Rebuilding arg3 with
                        ' DATE(YEAR,MONTH,DAY) drops any time of day, so a bound of noon on a day
                        ' acts like midnight of that day.
                        Case 86 'SumIF greater than
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If


                            form = "=SUMIF(" & arg1 & "," & Chr(34) & ">" & Chr(34) & "&DATE(Year(" & arg3 & "),Month(" & arg3 & "),Day(" & arg3 & "))," & arg2 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' SUMIF whose criterion is "*" joined before arg3, so arg1 cells ending
                        ' with arg3 add their arg2 value. Typed "ing" becomes "*"&"ing".
                        Case 87 'SumIF contains 
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If

                            form = "=SUMIF(" & arg1 & "," & Chr(34) & "*" & Chr(34) & "&" & arg3 & "," & arg2 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub


                        ' Adds two SUMIFs over the same ranges, summing arg2 where arg1 equals
                        ' arg3 plus where it equals arg4. If arg3 and arg4 are the same, those
                        ' rows are summed twice.
                        Case 88 'SUMIFs or
                            msg4()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If
                            If range_check(txtarg4.Text) = True Then
                                arg4 = txtarg4.Text
                            Else
                                arg4 = Chr(34) & txtarg4.Text & Chr(34)
                            End If

                            form = "=SUMIF(" & arg1 & "," & arg3 & "," & arg2 & ")+SUMIF(" & arg1 & "," & arg4 & "," & arg2 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' Two-argument SUMIF: arg1 is both the tested and the summed range, so
                        ' only values above arg2 are added. With {5,15,25} and 10 the result is
                        ' 40.
                        Case 89 'sumif if greater than
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            form = "=SUMIF(" & arg1 & "," & Chr(34) & ">" & Chr(34) & "&" & arg2 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Two-argument SUMIF summing arg1 values below arg2; with {5,15,25} and 10
                        ' the result is 5.
                        Case 90 'sum if less than
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            form = "=SUMIF(" & arg1 & "," & Chr(34) & "<" & Chr(34) & "&" & arg2 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' The lone criterion "<>" matches non-empty cells, so this sums arg2
                        ' wherever arg1 is filled. The second box is used as the sum range.
                        Case 91 'sumif not equal
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            form = "=SUMIF(" & arg1 & "," & Chr(34) & "<>" & Chr(34) & "," & arg2 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Sums arg3 on rows where arg1 equals arg2. The comparison gives 1/0 and
                        ' multiplies the values row by row, so arg1 and arg3 need the same number
                        ' of rows.
                        Case 92 ' sumproduct column
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If
                            form = "=SUMPRODUCT((" & arg1 & "=" & arg2 & ")*(" & arg3 & "))"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' SUBTOTAL function 9 is SUM that skips rows hidden by a filter, so only
                        ' visible values are added.
                        Case 93 'Subtotal sum
                            msg1()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            form = "=SUBTOTAL(9," & arg1 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' Sums arg1 for either of two criteria on arg2 by giving SUMIFS an array
                        ' constant. SUMIFS returns one total per criterion and the outer SUM adds
                        ' them.
                        Case 94 'Sumifs
                            msg4()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If
                            If range_check(txtarg4.Text) = True Then
                                arg4 = txtarg4.Text
                            Else
                                arg4 = Chr(34) & txtarg4.Text & Chr(34)
                            End If

                            ' An array constant in braces holds only literal values, so arg3 and
                            ' arg4 work as typed text or numbers, for example {"x","y"}. A cell
                            ' reference inside the braces gives a formula Excel rejects, which
                            ' ends at err1.
                            form = "=SUM(SUMIFS(" & arg1 & "," & arg2 & ",{" & arg3 & "," & arg4 & "}))"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Averages arg1 where the arg2 dates fall between arg3 and the end of
                        ' arg3's month (EOMONTH(arg3,0)). The window matches the monthly SUMIFS
                        ' case, with an average in place of a sum.
                        Case 0 ' averageIFs between dates use EOMONTH
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If

                            form = "=AVERAGEIFS(" & arg1 & "," & arg2 & "," & Chr(34) & ">=" & Chr(34) & "&" & arg3 & "," & arg2 & "," & Chr(34) & "<=" & Chr(34) & "&EOMONTH(" & arg3 & ",0))"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' AVERAGEIF with "<>0" leaves zeros out of the average, so {0,4,8} gives 6
                        ' instead of 4.
                        Case 1 'average excluding zeroes
                            msg1()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            form = "=AVERAGEIF(" & arg1 & "," & Chr(34) & "<>0" & Chr(34) & ")"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' LARGE with {1,2,3} returns the three largest numbers and AVERAGE
                        ' combines them. For {1,5,9,7} the result is (9+7+5)/3 = 7. A range with
                        ' fewer than three numbers makes LARGE return #NUM!.
                        Case 2 'average of top value
                            msg1()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If

                            form = "=AVERAGE(LARGE(" & arg1 & ",{1,2,3}))"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' Weighted average: each value times its weight, divided by the total
                        ' weight. Values 10, 20 with weights 1, 3 give (10+60)/4 = 17.5.
                        Case 99 ' weighed average
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            form = "=SUMPRODUCT(" & arg1 & "*" & arg2 & ")/SUM(" & arg2 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub


                        ' Returns the arg4-th largest arg3 value among rows where arg1 equals
                        ' arg2. IF leaves FALSE for other rows and LARGE ignores those; array
                        ' entry is used because IF compares the whole range.
                        Case 58 ' last value in a selected ranges
                            msg4()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If
                            If range_check(txtarg4.Text) = True Then
                                arg4 = txtarg4.Text
                            Else
                                arg4 = Chr(34) & txtarg4.Text & Chr(34)
                            End If

                            form = "=LARGE(IF(" & arg1 & "=" & arg2 & "," & arg3 & ")," & arg4 & ")"
                            rng(1, 1).Formulaarray = form
                            Exit Sub

                        ' MAX of the two arguments, each of which may be a range or a constant.
                        Case 59 'Max value in column
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If

                            form = "=MAX(" & arg1 & "," & arg2 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' Largest arg3 value among rows where arg1 equals arg2. Non-matching rows
                        ' become FALSE, which MAX skips, and array entry lets IF test the whole
                        ' range.
                        Case 65 'MaxIFs
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If

                            form = "=MAX(IF(" & arg1 & "=" & arg2 & "," & arg3 & "))"
                            rng(1, 1).Formulaarray = form
                            Exit Sub
                        ' Smallest arg3 value among rows where arg1 equals arg2, built like the
                        ' MAX(IF) case and also array-entered.
                        Case 66 'MinIFs
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If

                            form = "=MIN(IF(" & arg1 & "=" & arg2 & "," & arg3 & "))"
                            rng(1, 1).Formulaarray = form
                            Exit Sub

                        ' The arg4-th smallest arg3 value among rows where arg1 equals arg2. With
                        ' matching values {8,3,5} and arg4 of 2 the result is 5.
                        Case Is = 69 'Smallifs
                            msg4()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If
                            If range_check(txtarg4.Text) = True Then
                                arg4 = txtarg4.Text
                            Else
                                arg4 = Chr(34) & txtarg4.Text & Chr(34)
                            End If

                            form = "=SMALL(IF(" & arg1 & "=" & arg2 & "," & arg3 & ")," & arg4 & ")"
                            rng(1, 1).Formulaarray = form
                            Exit Sub
                        ' The arg2-th smallest value of arg1. With {8,3,5} and 1 the result is 3.
                        ' A k larger than the number of values gives #NUM!.
                        Case 67 'small
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            form = "=SMALL(" & arg1 & "," & arg2 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' MIN of the two arguments, each of which may be a range or a constant.
                        Case 70 'min
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            form = "=MIN(" & arg1 & "," & arg2 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub


                        ' INDEX/MATCH with match type 1 returns the arg1 entry at the position of
                        ' the largest arg2 value not above arg3, so arg2 must be sorted ascending.
                        ' With thresholds {0,50,80} and 65, MATCH gives 2.
                        Case 3 'index match
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If

                            form = "=INDEX(" & arg1 & ",MATCH(" & arg3 & "," & arg2 & ",1))"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' Exact INDEX/MATCH (match type FALSE) returning column arg4 of arg1. The
                        ' column number in the fourth box is inserted unquoted in both branches so
                        ' it stays numeric.
                        Case 4 'index match exact
                            msg4()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If
                            If range_check(txtarg4.Text) = True Then
                                arg4 = txtarg4.Text
                            Else
                                arg4 = txtarg4.Text
                            End If

                            form = "=INDEX(" & arg1 & ",MATCH(" & arg3 & "," & arg2 & ",FALSE)," & arg4 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' VLOOKUP with approximate match (TRUE), so the table's first column must
                        ' be ascending. Both the lookup value and the column number are inserted
                        ' unquoted: typed text to look up needs its own double quotes, while a
                        ' number or a reference works as is.
                        Case 5 'vlookup
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = txtarg1.Text
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = txtarg3.Text
                            End If

                            form = "=VLOOKUP(" & arg1 & "," & arg2 & "," & arg3 & ",TRUE)"
                            rng(1, 1).Formula = form
                            Exit Sub


                        ' Counts how many entries of arg2 do not occur in arg1. COUNTIF with arg2
                        ' as criteria returns one count per entry, =0 marks the absent ones, and
                        ' SUMPRODUCT adds them.
                        Case Is = 33 'countif match formula
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            form = "=SUMPRODUCT(--(COUNTIF(" & arg1 & "," & arg2 & ")=0))"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' VLOOKUP with exact match (0) on a table named by text. Typed text such
                        ' as Sheet2!A:C is quoted and INDIRECT turns it into the range, while a
                        ' reference hands INDIRECT the address stored in that cell. The column
                        ' number is inserted unquoted.
                        Case Is = 45 ' Is = 45 vlookup indirect
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = txtarg3.Text
                            End If

                            form = "=VLOOKUP(" & arg2 & ",INDIRECT(" & arg1 & ")," & arg3 & ",0)"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' Case-sensitive exact lookup. EXACT compares arg3 with every arg2 cell,
                        ' MATCH(TRUE,...,0) finds the first exact hit, and INDEX returns column
                        ' arg4 of that row. Array entry is needed for EXACT over a range.
                        Case 46 'index match exact as array
                            msg4()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If
                            If range_check(txtarg4.Text) = True Then
                                arg4 = txtarg4.Text
                            Else
                                arg4 = txtarg4.Text
                            End If

                            form = "=INDEX(" & arg1 & ",MATCH(TRUE,EXACT(" & arg3 & "," & arg2 & "),0)," & arg4 & ")"
                            rng(1, 1).Formulaarray = form
                            Exit Sub
                        ' Sums arg3 where arg1 matches arg2 case-sensitively. The 1/0 array from
                        ' EXACT is multiplied by arg3 row by row inside SUMPRODUCT.
                        Case 47 'SUmproduct exact match
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If

                            form = "=SUMPRODUCT(--(EXACT(" & arg1 & "," & arg2 & ")),"
                            form = form & arg3 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Builds the same SMALL(range,k) formula as the plain SMALL case.
                        Case 48 'Small match
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            form = "=SMALL(" & arg1 & "," & arg2 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' Returns arg3 when arg2 occurs in arg1, otherwise arg4. IF reads any
                        ' non-zero COUNTIF result as TRUE, so one match or many give the same
                        ' answer.
                        Case 49 'IF
                            msg4()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If
                            If range_check(txtarg4.Text) = True Then
                                arg4 = txtarg4.Text
                            Else
                                arg4 = Chr(34) & txtarg4.Text & Chr(34)
                            End If

                            form = "=IF(COUNTIF(" & arg1 & "," & arg2 & ")," & arg3 & "," & arg4 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub


                        ' Returns the first arg1 entry that begins with arg2. MATCH with type 0
                        ' honours wildcards, so typed "ab" becomes "ab*" and finds "abc" as well.
                        Case 50 'INDEX , countif wild card
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text & "&" & Chr(34) & "*" & Chr(34)
                            Else
                                arg2 = Chr(34) & txtarg2.Text & "*" & Chr(34)
                            End If

                            form = "=INDEX(" & arg1 & ",MATCH(" & arg2 & "," & arg1 & ",0))"
                            rng(1, 1).Formula = form
                            Exit Sub


                        ' Returns the first entry of arg1 that appears inside the text in arg2.
                        ' SEARCH looks for every arg1 entry in arg2, and MATCH(TRUE,...,0) picks
                        ' the first hit. For the list {red,blue} and "blue sky" the result is
                        ' blue.
                        Case 51 'COUNTIF FOR MATCH ALL
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If

                            form = "=INDEX(" & arg1 & ",MATCH(TRUE,ISNUMBER(SEARCH(" & arg1 & "," & arg2 & ")),0))"
                            rng(1, 1).Formulaarray = form
                            Exit Sub

                        ' Returns the first non-blank value of arg1. ISBLANK gives a TRUE/FALSE
                        ' array, and MATCH(FALSE,...,0) finds the first cell that is filled.
                        Case 52 'Search for the first non-blank cell in range
                            msg1()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            form = "=INDEX(" & arg1 & ",MATCH(FALSE,ISBLANK(" & arg1 & "),0))"
                            rng(1, 1).Formulaarray = form
                            Exit Sub

                        ' VLOOKUP for "*" with exact match treats the star as a wildcard, so it
                        ' returns the first text value in the table's first column; numbers are
                        ' passed over.
                        Case 53 'Vlookup any text
                            msg1()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If

                            form = "=VLOOKUP(" & Chr(34) & "*" & Chr(34) & "," & arg1 & ",1,FALSE)"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' The row-wise version: HLOOKUP for "*" returns the first text value in
                        ' the first row of arg1.
                        Case 54 'Hlookup
                            msg1()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            form = "=HLOOKUP(" & Chr(34) & "*" & Chr(34) & "," & arg1 & ",1,FALSE)"
                            rng(1, 1).Formula = form
                            Exit Sub
                        ' Returns the position, counted from 1 within arg1, of the last cell equal
                        ' to arg2. Matches in A5:A10 at A7 and A9 give 3 and 5, and MAX returns 5.
                        Case 55 'Getting the highest sequence of numbers
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            form = "=MAX(IF(" & arg1 & "=" & arg2 & ",ROW(" & arg1 & ")-ROW(INDEX(" & arg1 & ",1,1))+1))"
                            rng(1, 1).Formulaarray = form
                            Exit Sub

                        ' Returns the last arg1 entry found inside arg2's text. 1/SEARCH gives a
                        ' fraction no larger than 1 for each hit and an error otherwise. LOOKUP
                        ' for 2, larger than any fraction, therefore lands on the last non-error
                        ' position.
                        Case Is = 56 ' lookup
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            form = "=LOOKUP(2,1 / SEARCH(" & arg1 & "," & arg2 & ")," & arg1 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' Sums the entire column of arg1 whose header in arg2 equals arg3. Row 0
                        ' in INDEX means all rows of that column, so a header in the third column
                        ' of arg2 sums the third column of arg1.
                        Case 60 'index vertical lookup 2 criterias first value vertical
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If

                            form = "=SUM(INDEX(" & arg1 & ",0,MATCH(" & arg3 & "," & arg2 & ",0)))"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' Returns the arg3 value from the last row where arg1 equals arg2. 1/TRUE
                        ' is 1 and 1/FALSE is #DIV/0!, so LOOKUP for 2 lands on the last 1.
                        Case Is = 61 ' lookup last criteria met
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If
                            form = "=LOOKUP(2,1 / (" & arg1 & "=" & arg2 & ")," & arg3 & ")"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' Returns the arg1 entry on the row where arg2 is smallest; when the
                        ' minimum appears twice, MATCH with 0 takes the first.
                        Case 62 ' index min
                            msg2()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If

                            form = "=INDEX(" & arg1 & ",MATCH(MIN(" & arg2 & ")," & arg2 & ",0))"
                            rng(1, 1).Formula = form
                            Exit Sub

                        ' Returns the position of the first error value in arg1. ISERROR gives a
                        ' TRUE/FALSE array and MATCH(TRUE,...,0) finds the first TRUE; array entry
                        ' makes ISERROR test the whole range.
                        Case 63 'COUNTIF match first formula
                            msg1()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            form = "=MATCH(TRUE,ISERROR(" & arg1 & "),0)"
                            rng(1, 1).Formulaarray = form
                            Exit Sub

                        ' MATCH without a match type uses approximate matching on a sorted arg2,
                        ' and +1 takes the arg1 entry one row further down. With arg2 {0,10,20}
                        ' and 15, MATCH gives 2 and the result is arg1's third entry.
                        Case 64 'Match exact exact
                            msg3()
                            If msg <> "" Then
                                Exit Sub
                            End If
                            If range_check(txtarg1.Text) = True Then
                                arg1 = txtarg1.Text
                            Else
                                arg1 = Chr(34) & txtarg1.Text & Chr(34)
                            End If
                            If range_check(txtarg2.Text) = True Then
                                arg2 = txtarg2.Text
                            Else
                                arg2 = Chr(34) & txtarg2.Text & Chr(34)
                            End If
                            If range_check(txtarg3.Text) = True Then
                                arg3 = txtarg3.Text
                            Else
                                arg3 = Chr(34) & txtarg3.Text & Chr(34)
                            End If

                            form = "=INDEX(" & arg1 & ",MATCH(" & arg3 & "," & arg2 & ")+1)"
                            rng(1, 1).Formula = form
                            Exit Sub
                    End Select
                    ' Reached only when itemidx matched no Case, including -1 for text missing
                    ' from items; nothing is written and no message is shown.
                    Exit Sub
                Else
                    ' Shown when an item object exists but the list reports no selected index.
                    MsgBox(LocalizationService.T("Please select a formula from the list"), vbCritical, LocalizationService.T("Formula Helper"))
                    Exit Sub
                End If
' Reached only by a jump from On Error, because every branch above ends with Exit Sub. Failed
' address lookups, failed cell reads and formulas Excel rejects all lead to this single message.
err1:
                MsgBox(LocalizationService.T("Make sure you filled the arguments correctly according to their types"), vbCritical, LocalizationService.T("Formula Helper"))
            End If
        End If
    End Sub

    ' msg1 to msg4 check that the first 1 to 4 argument boxes are filled. A missing one is named
    ' in msg and shown; the caller then stops before writing anything.
    Private Sub msg1()
        msg_args(1)
    End Sub

    Private Sub msg2()
        msg_args(2)
    End Sub

    Private Sub msg3()
        msg_args(3)
    End Sub

    Private Sub msg4()
        msg_args(4)
    End Sub

    ''' <summary>
    ''' Checks the first n argument boxes in fixed order and collects one line per empty box, so a
    ''' single message lists every gap. With n = 3 and only the second box empty, msg is one line: a
    ''' dash, the second label without its trailing colon, and the localized "is missing." text.
    ''' </summary>
    Private Sub msg_args(ByVal n As Integer)
        ' The boxes and their labels are paired by position, so index i always names box i+1 with
        ' its own label.
        Dim txt() As TextBox = {txtarg1, txtarg2, txtarg3, txtarg4}
        Dim lbl() As Label = {lblarg1, lblarg2, lblarg3, lblarg4}
        ' msg is reset first; after the loop it is non-empty only if a box was blank, and the
        ' callers rely on that to stop before building a formula.
        msg = ""
        For i As Integer = 0 To n - 1
            ' Only a completely empty box counts as missing; a box holding spaces passes. TrimEnd
            ' removes every trailing colon from the label, so both "Range:" and "Range::" become
            ' "Range".
            If txt(i).Text = "" Then msg = msg & ChrW(45) & lbl(i).Text.TrimEnd(":"c) & " " & LocalizationService.T("is missing.") & vbCrLf
        Next
        ' The combined list is shown once, and msg keeps its text after the box closes so the
        ' caller can test it.
        If msg <> "" Then MsgBox(msg, vbCritical, LocalizationService.T("Formula Helper"))
    End Sub

    ''' <summary>True when the text is a range reference (Excel resolves it), so it goes into the
    ''' formula bare; a number or a word gives False and is quoted.</summary>
    Private Function range_check(ByVal arg As String) As Boolean
        ' Asks Excel to resolve the text as an address, which is how the caller decides between
        ' inserting it bare and wrapping it in quotes.
        Try
            ' Application.Range accepts addresses such as A1, A1:B9 and Sheet2!C3; plain numbers
            ' and words that are not addresses make the call throw. Text that happens to be a
            ' valid cell address, such as TAX1, also resolves and goes into the formula bare.
            Dim rng As Excel.Range = Globals.ThisAddIn.Application.Range(arg)
            Return rng IsNot Nothing
        Catch
            ' Any failure, including an empty string, becomes False, so the error is handled here
            ' and never reaches the caller's err1 handler.
            Return False
        End Try
    End Function

End Class
