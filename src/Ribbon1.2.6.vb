Imports Microsoft.Office.Interop
Imports Microsoft.Office.Tools.Ribbon


Partial Public Class Ribbon1
    Inherits RibbonBase

    Private Sub btncolorduplicates_Click(sender As System.Object, e As RibbonControlEventArgs)

        ' Any failing call is skipped and execution goes on with the next statement, so the
        ' cleanup at the end still runs after an error.
        On Error Resume Next
        Dim rng As Excel.Range
        Dim mySheet As Excel.Worksheet
        Dim intersection As Excel.Range
        Dim j As Long
        Dim lastCell As Excel.Range
        Dim calcMode As Excel.XlCalculation


        ' When this flag is False, the registration form is shown instead of running the command.
        If reading_layout = False Then

            Dim Frm = New frmregister
            Frm.ShowDialog()

        Else

            ' The stored language decides which message text is shown. An empty value falls back
            ' to English.
            readValue2 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", Nothing)

            mySheet = Globals.ThisAddIn.Application.ActiveSheet
            rng = mySheet.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)

            Dim selectionAddress As String = Globals.ThisAddIn.Application.ActiveWindow.RangeSelection.Address

            intersection = Globals.ThisAddIn.Application.Intersect(rng, Globals.ThisAddIn.Application.ActiveSheet.UsedRange)

            ' The loop, CountIf and Find below all work on Selection, so the trimmed range must be
            ' selected before they run.
            intersection.Select()

            ' Both counts are widened to Long before multiplying. A full sheet is 1,048,576 x
            ' 16,384 = 17,179,869,184 cells, which does not fit in 32 bits.
            If (CLng(Globals.ThisAddIn.Application.Selection.Rows.Count) * CLng(Globals.ThisAddIn.Application.Selection.Columns.Count)) <= 500000 Then

                'do nothing

            ElseIf (CLng(Globals.ThisAddIn.Application.Selection.Rows.Count) * CLng(Globals.ThisAddIn.Application.Selection.Columns.Count)) > 500000 Then

                Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault

                ' With any other language value, no message is shown and no Exit Sub happens, so
                ' processing goes on.
                If readValue2 = "english" Or readValue2 = "" Then
                    MsgBox("Over 500,000 cells selected, please select less cells.", MsgBoxStyle.Critical, "Dose for Excel")
                    Exit Sub
                ElseIf readValue2 = "arabic" Then
                    MsgBox("أكثر من 500,000 خلية مختارة، الرجاء إختيار عدد خلايا أقل.", MsgBoxStyle.Critical, "جرعة للإكسل")
                    Exit Sub
                ElseIf readValue2 = "german" Then
                    MsgBox("Uber 500,000 Zellen ausgew?hlt, Bitte w?hlen Sie weniger Zellen.", MsgBoxStyle.Critical, "Dosis für Excel")
                    Exit Sub
                ElseIf readValue2 = "italian" Then
                    MsgBox("Più di 500,000 cellule selezionate, Seleziona meno cellule.", MsgBoxStyle.Critical, "Dose per Excel")
                    Exit Sub
                ElseIf readValue2 = "spanish" Then
                    MsgBox("Más de 500.000 células seleccionadas, seleccione menos células.", MsgBoxStyle.Critical, "Dosis para Excel")
                    Exit Sub
                End If

            End If

            Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlWait

            ' Calculation is manual while cells are colored. It is set back to the mode it had
            ' before at the end.
            calcMode = Globals.ThisAddIn.Application.Calculation
            Globals.ThisAddIn.Application.Calculation = Microsoft.Office.Interop.Excel.XlCalculation.xlCalculationManual

            With intersection
                ' Find starts after this last cell and wraps around, so its first hit is the
                ' earliest matching cell of the range in row order.
                lastCell = .Cells(.Cells.Count)
            End With

            ' This code tells the application not to make the 
            ' determination of color automatic.
            intersection.Interior.ColorIndex = Nothing

            ' This line starts the color index at 3 so that it 
            ' starts after the automatic color index.
            j = 3

            ' This line makes sure that two or more non-blank cells are selected.
            If Globals.ThisAddIn.Application.WorksheetFunction.CountA(intersection) <= 1 Then

                ' Fewer than two non-blank cells cannot hold a duplicate, so nothing is colored.
                If readValue2 = "english" Or readValue2 = "" Then
                    MsgBox("Please select more than one NON-Blank cell", MsgBoxStyle.Critical, "Invalid Selection")
                End If
                If readValue2 = "arabic" Then
                    MsgBox("الرجاء تحديد أكثر من خلية غير فارغة واحدة", MsgBoxStyle.Critical, "اختيار غير صالح")
                End If
                If readValue2 = "german" Then
                    MsgBox("Bitte wählen Sie mehr als eine NON-Blank Zelle aus", MsgBoxStyle.Critical, "Ungültige Auswahl")
                End If
                If readValue2 = "italian" Then
                    MsgBox("Selezionare più di una cella NON-vuota", MsgBoxStyle.Critical, "Selezione non valida")
                End If
                If readValue2 = "spanish" Then

                    MsgBox("Seleccione más de una celda NON-BLANCO", MsgBoxStyle.Critical, "Selección invalida")
                End If
            Else

                'Get the number of cells in the selection
                wnd.Show()
                ' One step per cell, so the bar reaches its maximum when every cell has been
                ' visited.
                wnd.ProgressBar1.Maximum = Globals.ThisAddIn.Application.Selection.cells.count
                For Each Calc In Globals.ThisAddIn.Application.Selection.cells

                    ' Checked before each cell, so a stop request takes effect at the next cell.
                    ScanKeyboard(readValue2)

                    If get_out = True Then
                        Exit For
                    End If

                    ' This line of code checks for any duplicate in all 
                    ' of the selected cells.
                    If Globals.ThisAddIn.Application.WorksheetFunction.CountIf(Globals.ThisAddIn.Application.Selection.cells, Calc) > 1 Then

                        ' This is an If statement within another If statement.

                        ' This says to check to see if the cell contains 
                        ' numbers.
                        If IsNumeric(Calc) Then

                            ' This line finds the first value in the list.
                            If Globals.ThisAddIn.Application.Selection.cells.Find(What:=Calc, LookAt:=Microsoft.Office.Interop.Excel.XlLookAt.xlWhole, SearchOrder:=Microsoft.Office.Interop.Excel.XlSearchOrder.xlByRows, SearchDirection:=Microsoft.Office.Interop.Excel.XlSearchDirection.xlNext, LookIn:=Microsoft.Office.Interop.Excel.XlFindLookIn.xlValues, MatchCase:=False, SearchFormat:=False, After:=lastCell)?.Address = Calc.Address Then

                                ' Only the first cell of each duplicate group gets a new index.
                                ' Later cells in the group copy its color, which is already set
                                ' because both the loop and Find go in row order.
                                ' Palette indexes run from 1 to 56. Starting at 3, at most 54
                                ' groups get their own color before this stop.
                                If j > 56 Then
                                    ' The wait cursor is reset before the message box so the user
                                    ' sees a normal pointer.
                                    Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
                                    If readValue2 = "english" Or readValue2 = "" Then
                                        MsgBox("The 56 colors have been used, select less cells", MsgBoxStyle.Information, "Duplicated")

                                    ElseIf readValue2 = "arabic" Then
                                        MsgBox("تم استخدام 56 الألوان، حدد خلايا أقل", MsgBoxStyle.Information, "تكرار")


                                    ElseIf readValue2 = "german" Then
                                        MsgBox("Die 56 Farben wurden verwendet, wähle weniger Zellen aus", MsgBoxStyle.Information, "Vervielfältigt")


                                    ElseIf readValue2 = "italian" Then
                                        MsgBox("I 56 colori sono stati utilizzati, selezionare meno celle", MsgBoxStyle.Information, "duplicato")


                                    ElseIf readValue2 = "spanish" Then
                                        MsgBox("Se han utilizado los 56 colores, seleccione menos celdas", MsgBoxStyle.Information, "Duplicado")

                                    End If

                                    ' Leaves the loop but still runs the cleanup that restores
                                    ' calculation, the cursor and the progress window.
                                    Exit For
                                Else
                                    Calc.Interior.ColorIndex = j
                                    j = j + 1

                                    ' Goes straight to the progress step for this cell.
                                    GoTo NoColorMsg

                                End If

                            Else
                                ' This line colors the cell.
                                Calc.Interior.ColorIndex = Globals.ThisAddIn.Application.Selection.cells.Find(What:=Calc, LookAt:=Microsoft.Office.Interop.Excel.XlLookAt.xlWhole, SearchOrder:=Microsoft.Office.Interop.Excel.XlSearchOrder.xlByRows, SearchDirection:=Microsoft.Office.Interop.Excel.XlSearchDirection.xlNext, LookIn:=Microsoft.Office.Interop.Excel.XlFindLookIn.xlValues, MatchCase:=False, SearchFormat:=False, After:=lastCell).Interior.ColorIndex

                            End If

                        Else
                            ' If the cells do not contain numbers then this method (finds value and colors it)
                            ' actually works differently.

                            ' This line finds the value of the first cell 
                            ' just like the line of code above it. 
                            If Globals.ThisAddIn.Application.Selection.cells.Find(What:=Calc, LookAt:=Microsoft.Office.Interop.Excel.XlLookAt.xlWhole, SearchOrder:=Microsoft.Office.Interop.Excel.XlSearchOrder.xlByRows, SearchDirection:=Microsoft.Office.Interop.Excel.XlSearchDirection.xlNext, LookIn:=Microsoft.Office.Interop.Excel.XlFindLookIn.xlValues, MatchCase:=False, After:=lastCell)?.Address = Calc.Address Then

                                ' This Find sets LookIn and SearchOrder itself, so the settings
                                ' from the last Find are not reused.
                                If j > 56 Then
                                    Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
                                    If readValue2 = "english" Or readValue2 = "" Then
                                        MsgBox("The 56 colors have been used, select less cells", MsgBoxStyle.Information, "Duplicated")

                                    ElseIf readValue2 = "arabic" Then
                                        MsgBox("تم استخدام 56 الألوان، حدد خلايا أقل", MsgBoxStyle.Information, "تكرار")


                                    ElseIf readValue2 = "german" Then
                                        MsgBox("Die 56 Farben wurden verwendet, wähle weniger Zellen aus", MsgBoxStyle.Information, "Vervielfältigt")


                                    ElseIf readValue2 = "italian" Then
                                        MsgBox("I 56 colori sono stati utilizzati, selezionare meno celle", MsgBoxStyle.Information, "duplicato")


                                    ElseIf readValue2 = "spanish" Then
                                        MsgBox("Se han utilizado los 56 colores, seleccione menos celdas", MsgBoxStyle.Information, "Duplicado")

                                    End If

                                    Exit For
                                Else
                                    Calc.Interior.ColorIndex = j
                                    j = j + 1
                                    GoTo NoColorMsg
                                End If

                            Else
                                ' This line colors the cell 
                                ' just like the method above.
                                Calc.Interior.ColorIndex = Globals.ThisAddIn.Application.Selection.cells.Find(What:=Calc, LookAt:=Microsoft.Office.Interop.Excel.XlLookAt.xlWhole, SearchOrder:=Microsoft.Office.Interop.Excel.XlSearchOrder.xlByRows, SearchDirection:=Microsoft.Office.Interop.Excel.XlSearchDirection.xlNext, LookIn:=Microsoft.Office.Interop.Excel.XlFindLookIn.xlValues, MatchCase:=False, After:=lastCell).Interior.ColorIndex

                            End If
                        End If

                    End If

' Every visited cell reaches this point, duplicate or not, unless the loop was left early.
NoColorMsg:

                    With wnd.ProgressBar1
                        .Value += 1
                    End With

                    UpdatePBar()
                Next Calc

            End If

            Globals.ThisAddIn.Application.Calculation = calcMode
            Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
            wnd.Hide()
            ' Reset so the next run starts from an empty bar.
            wnd.ProgressBar1.Value = 0

        End If

    End Sub

End Class
