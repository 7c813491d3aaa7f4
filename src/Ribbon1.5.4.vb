' Gives each group of repeated values in the selected cells its own fill colour when the ribbon
' button is clicked. The handler trims the selection to the sheet's used range and rejects large
' selections. It then walks the cells in row order while a progress window counts them. For each
' repeated value, the first occurrence takes the next palette index and later copies take that
' cell's colour. Calculation mode is saved before the loop and restored afterwards, and the
' cursor, events and progress bar are reset.
Imports Microsoft.Office.Tools.Ribbon
Imports Excel = Microsoft.Office.Interop.Excel
Partial Public Class Ribbon1
    Inherits RibbonBase
    Private Sub btncolorduplicates_Click(sender As Object, e As RibbonControlEventArgs)
        ' Any failing COM call is skipped and execution continues. For example, a Find that
        ' returns nothing at the copy-colour step just leaves that cell uncoloured instead of
        ' stopping the loop.
        On Error Resume Next

        ' When reading_layout is False, the registration form is shown modally and nothing is
        ' coloured.
        If reading_layout = False Then
            Dim frm3 As New frmregister()
            frm3.ShowDialog()
            Exit Sub
        End If
        ' The lang value picks the message language. An empty value takes the English branch along
        ' with "english".
        readValue2 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", Nothing)

        Dim sht As Excel.Worksheet
        sht = Globals.ThisAddIn.Application.ActiveSheet
        Dim Rng1, Rng, Rng3 As Excel.Range
        Dim List1 As String
        Rng3 = sht.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)
        List1 = Globals.ThisAddIn.Application.ActiveWindow.RangeSelection.Address
        ' Intersecting with UsedRange limits the work to cells that hold data. A whole-column
        ' selection therefore does not scan a million empty rows.
        Rng = Globals.ThisAddIn.Application.Intersect(Rng3, Globals.ThisAddIn.Application.ActiveSheet.UsedRange) ' user selection
        ' Selecting the trimmed range matters because every later count, Find and loop below reads
        ' Selection, not Rng.
        Rng.Select()
        ' CLng makes the row-by-column product use 64-bit arithmetic. A full sheet of 1,048,576 by
        ' 16,384 cells is about 17 billion, which is past the Int32 range.
        If ((CLng(Globals.ThisAddIn.Application.Selection.Rows.Count) * CLng(Globals.ThisAddIn.Application.Selection.Columns.Count) > 500000) AndAlso (CLng(Globals.ThisAddIn.Application.Selection.Rows.Count) * CLng(Globals.ThisAddIn.Application.Selection.Columns.Count) > 500000)) Then
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
            If readValue2 = "english" Or readValue2 = "" Then
                MsgBox("Over 500,000 cells selected, please select less cells.", MsgBoxStyle.Critical, "Dose for Excel")
                Exit Sub
            End If
            If readValue2 = "arabic" Then
                MsgBox("أكثر من 500,000 خلية مختارة، الرجاء إختيار عدد خلايا أقل.", MsgBoxStyle.Critical, "جرعة للإكسل")
                Exit Sub
            End If
            If readValue2 = "german" Then
                MsgBox("Uber 500,000 Zellen ausgew?hlt, Bitte w?hlen Sie weniger Zellen.", MsgBoxStyle.Critical, "Dosis für Excel")
                Exit Sub
            End If
            If readValue2 = "italian" Then
                MsgBox("Più di 500,000 cellule selezionate, Seleziona meno cellule.", MsgBoxStyle.Critical, "Dose per Excel")
                Exit Sub
            End If
            If readValue2 = "spanish" Then
                MsgBox("Más de 500.000 células seleccionadas, seleccione menos células.", MsgBoxStyle.Critical, "Dosis para Excel")
                Exit Sub
            End If
        End If

        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        ' Calculation is set to manual for the loop and set back to the user's mode at the end.
        Dim calcMode As Excel.XlCalculation = Globals.ThisAddIn.Application.Calculation
        ' Manual calculation stops each colour change from triggering a recalculation while
        ' thousands of cells are touched.
        Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationManual
        With Rng
            ' Rng1 is the last cell of the range. Each Find below starts after it and wraps to the
            ' top-left cell, so the first match returned is the earliest occurrence in row order.
            Rng1 = .Cells(.Cells.Count)
        End With
        Rng.Interior.ColorIndex = Nothing
        Dim i As Long
        ' Colour indexes run from 1 to 56, and counting starts at 3 so black and white in the
        ' default palette are skipped. This leaves 54 colours for groups.
        i = 3
        ' At least two non-blank cells are needed, since one value alone cannot repeat.
        If Rng IsNot Nothing AndAlso Globals.ThisAddIn.Application.WorksheetFunction.CountA(Rng) > 1 Then
            wnd.Show()
            ' The bar's maximum equals the cell count because the value rises by one for every
            ' visited cell, including cells that are not duplicates.
            wnd.ProgressBar1.Maximum = Globals.ThisAddIn.Application.Selection.cells.count
            For Each Rm As Object In Globals.ThisAddIn.Application.Selection.cells
                ' get_out, set during this keyboard check, ends the loop early. The clean-up after
                ' the loop still runs.
                Call ScanKeyboard(readValue2)
                If get_out Then
                    Exit For
                End If
                ' A value that occurs only once in the selection is left uncoloured.
                If Globals.ThisAddIn.Application.WorksheetFunction.CountIf(Globals.ThisAddIn.Application.Selection.cells, Rm) > 1 Then
                    If IsNumeric(Rm) Then
                        ' If the first match of this value is this cell, it is the first
                        ' occurrence and starts a new group with the next colour. For Each visits
                        ' cells in row order, so the first occurrence is coloured before its
                        ' repeats. A value that Find cannot match takes no new colour.
                        If Globals.ThisAddIn.Application.Selection.cells.Find(What:=Rm, LookAt:=Excel.XlLookAt.xlWhole, SearchOrder:=Excel.XlSearchOrder.xlByRows, SearchDirection:=Excel.XlSearchDirection.xlNext, LookIn:=Excel.XlFindLookIn.xlValues, MatchCase:=False, SearchFormat:=False, After:=Rng1)?.Address = Rm.Address Then
                            ' The 55th new group finds i at 57, past the palette. A message is
                            ' shown and the loop stops, and cells coloured so far keep their
                            ' colours.
                            If i > 56 Then
                                Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
                                If readValue2 = "english" Or readValue2 = "" Then
                                    MsgBox("The 56 colors have been used, select less cells", MsgBoxStyle.Information, "Duplicated")
                                End If
                                If readValue2 = "arabic" Then
                                    MsgBox("تم استخدام 56 الألوان، حدد خلايا أقل", MsgBoxStyle.Information, "تكرار")
                                End If
                                If readValue2 = "german" Then
                                    MsgBox("Die 56 Farben wurden verwendet, wähle weniger Zellen aus", MsgBoxStyle.Information, "Vervielfältigt")
                                End If
                                If readValue2 = "italian" Then
                                    MsgBox("I 56 colori sono stati utilizzati, selezionare meno celle", MsgBoxStyle.Information, "duplicato")
                                End If
                                If readValue2 = "spanish" Then
                                    MsgBox("Se han utilizado los 56 colores, seleccione menos celdas", MsgBoxStyle.Information, "Duplicado")
                                End If
                                Exit For
                            End If
                            ' The index is advanced only after assigning, so groups get 3, 4, 5
                            ' and so on in the order their first cells are met.
                            Rm.Interior.ColorIndex = i
                            i = i + 1
                        Else
                            ' Later occurrences copy the fill of the first occurrence. That cell
                            ' was coloured earlier in this same loop, so every repeat matches its
                            ' group.
                            Rm.Interior.ColorIndex = Globals.ThisAddIn.Application.Selection.cells.Find(What:=Rm, LookAt:=Excel.XlLookAt.xlWhole, SearchOrder:=Excel.XlSearchOrder.xlByRows, SearchDirection:=Excel.XlSearchDirection.xlNext, LookIn:=Excel.XlFindLookIn.xlValues, MatchCase:=False, SearchFormat:=False, After:=Rng1).Interior.ColorIndex
                        End If
                    Else
                        ' Find keeps LookIn and SearchOrder from its previous use, so the options
                        ' are given here explicitly.
                        If Globals.ThisAddIn.Application.Selection.cells.Find(What:=Rm, LookAt:=Excel.XlLookAt.xlWhole, SearchOrder:=Excel.XlSearchOrder.xlByRows, SearchDirection:=Excel.XlSearchDirection.xlNext, LookIn:=Excel.XlFindLookIn.xlValues, MatchCase:=False, SearchFormat:=False, After:=Rng1)?.Address = Rm.Address Then
                            ' This check works the same way as in the numeric branch: a new group
                            ' past index 56 ends the run.
                            If i > 56 Then
                                Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
                                If readValue2 = "english" Or readValue2 = "" Then
                                    MsgBox("The 56 colors have been used, select less cells", MsgBoxStyle.Information, "Duplicated")
                                End If
                                If readValue2 = "arabic" Then
                                    MsgBox("تم استخدام 56 الألوان، حدد خلايا أقل", MsgBoxStyle.Information, "تكرار")
                                End If
                                If readValue2 = "german" Then
                                    MsgBox("Die 56 Farben wurden verwendet, wähle weniger Zellen aus", MsgBoxStyle.Information, "Vervielfältigt")
                                End If
                                If readValue2 = "italian" Then
                                    MsgBox("I 56 colori sono stati utilizzati, selezionare meno celle", MsgBoxStyle.Information, "duplicato")
                                End If
                                If readValue2 = "spanish" Then
                                    MsgBox("Se han utilizado los 56 colores, seleccione menos celdas", MsgBoxStyle.Information, "Duplicado")
                                End If
                                Exit For
                            End If
                            Rm.Interior.ColorIndex = i
                            i = i + 1
                        Else
                            ' Non-numeric repeats copy their colour from the first matching cell
                            ' in the same way.
                            Rm.Interior.ColorIndex = Globals.ThisAddIn.Application.Selection.cells.Find(What:=Rm, LookAt:=Excel.XlLookAt.xlWhole, SearchOrder:=Excel.XlSearchOrder.xlByRows, SearchDirection:=Excel.XlSearchDirection.xlNext, LookIn:=Excel.XlFindLookIn.xlValues, MatchCase:=False, SearchFormat:=False, After:=Rng1).Interior.ColorIndex
                        End If
                    End If
                End If
                wnd.ProgressBar1.Value += 1
                UpdatePBar()
            Next Rm
        Else
            ' This message is shown when the selection has fewer than two non-blank cells, or when
            ' the selection and the used range do not overlap.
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
        End If
        ' The user's calculation mode saved before the loop is restored on every path that reaches
        ' this point.
        Globals.ThisAddIn.Application.Calculation = calcMode
        ' Esc (ScanKeyboard) switches events off as well; they go back on here.
        Globals.ThisAddIn.Application.EnableEvents = True
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        wnd.Hide()
        ' Resetting the value means the next run starts its progress from zero.
        wnd.ProgressBar1.Value = 0
    End Sub

End Class
