' Colours cells of the active sheet so that matching contents share a fill: either cells holding
' the same value, or cells holding the same formula in R1C1 form. btnok_Click picks one of two
' walks, matchedValues or matchedFormulas. Each walk narrows the selection to its visible used
' cells, looks up a palette in palettesDictionary by the dropdown text, and takes fills from
' GetNextAvailableColor, which moves to random light colours once the palette is used up. During a
' run both walks turn off events and automatic calculation, show progress in Label5, stop when out
' is True after ScanKeyboard, and restore Excel at their Cleanup label. The Load handler must fill
' palettesDictionary before any run, and the other handlers save, restore and delete per-control
' settings in the current user's registry hive.
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Win32

Public Class UCduplicatesformat

    Dim fnt As System.Drawing.Font

    ''' <summary>
    ''' Shared reference that the Load handler sets to the loading instance, so with several
    ''' instances it points at the last one loaded.
    ''' </summary>
    Public Shared f As UCduplicatesformat
    ''' <summary>
    ''' Both radio buttons are tested separately, so if both were checked the value walk would run
    ''' first and the formula walk after it. If neither is checked, nothing happens.
    ''' </summary>
    Private Sub btnok_Click(sender As Object, e As EventArgs) Handles btnok.Click
        On Error Resume Next
        If rmatchedvalues.Checked = True Then Call matchedValues()
        If rmatchedformulas.Checked = True Then Call matchedFormulas()

    End Sub

    ''' <summary>
    ''' Gives each distinct formula in the visible used part of the selection its own fill. Cells
    ''' without a formula are not touched, so their existing fill stays as it was.
    ''' </summary>
    Private Sub matchedFormulas()
        On Error Resume Next

        ' Events and calculation stay off while cells are recoloured. Every exit path below must
        ' set them back to True and to the calculation mode saved in calcMode.
        Dim calcMode As XlCalculation = Globals.ThisAddIn.Application.Calculation
        Globals.ThisAddIn.Application.EnableEvents = False
        Globals.ThisAddIn.Application.Calculation = XlCalculation.xlCalculationManual

        'Check the blank sheet
        Dim acheck As Range
        Dim ws1 As Worksheet = Globals.ThisAddIn.Application.ActiveSheet
        Dim bcheck As Boolean
        ' The range from ws1.Cells(1) to the last row and column spans the whole grid. If its
        ' address equals the selection's address, all cells are selected, and only the used range
        ' is checked in that case.
        bcheck = (ws1.Range(ws1.Cells(1), ws1.Cells(ws1.Rows.Count, ws1.Columns.Count)).Address = Globals.ThisAddIn.Application.ActiveWindow.Selection.address)
        If bcheck = True Then
            ' The used range's address is read back through ws1.Range, so acheck is a Range on ws1
            ' in either branch.
            acheck = ws1.Range(Globals.ThisAddIn.Application.ActiveSheet.UsedRange.address)
        Else
            acheck = ws1.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)
        End If

        ' CountA counts non-empty cells, so a selection of only blanks stops here. Events and
        ' calculation are put back first, because this exit skips Cleanup.
        If (Globals.ThisAddIn.Application.WorksheetFunction.CountA(acheck) = 0) Then
            MsgBox(LocalizationService.T("-Please select NON-Blank cells."), MsgBoxStyle.Critical, LocalizationService.T("Change Case"))
            Globals.ThisAddIn.Application.EnableEvents = True
            Globals.ThisAddIn.Application.Calculation = calcMode
            Exit Sub
        End If
        ' CopySheet runs before any fill changes, so a backup taken here holds the sheet as it was
        ' before the run.
        If chkbackupsheet.Checked = True Then Call CopySheet()

        Dim blnHead As Boolean
        blnHead = False

        ' These counters are Static, so they keep their values from one click to the next until
        ' Cleanup zeroes them. cnt counts processed cells, ccp is the current percent, cn is the
        ' last percent printed, and cc stays 0 until the 0 % text has been written.
        Static cc As Integer = 0, ccp As Integer, cn As Integer, cnt As Integer
        Dim i As Long
        Dim c As Range
        Dim r2 As Range
        Dim r1 As Range
        Dim cellValue As String
        Dim rangeInteger As Long, textInteger As Long, totalcells As Long
        Dim paletteName As String
        Dim uniqueValuesColors As Dictionary(Of String, Integer)
        Dim selectedPalette As Integer()

        r1 = Nothing
        ' Intersecting with UsedRange drops the empty margin of a whole-row or whole-column
        ' selection before VisibleCellsOf is applied. The resulting r1 can hold several areas, and
        ' the loop below visits them one by one.
        r1 = VisibleCellsOf(Globals.ThisAddIn.Application.Intersect(acheck, Globals.ThisAddIn.Application.ActiveSheet.UsedRange))
        ' A lone cell sets blnHead, and the empty True branch below then sends control straight to
        ' Cleanup, so a single cell on its own is never coloured.
        If r1.Areas.Count = 1 And r1.Cells.Count = 1 Then blnHead = True
        ' With no areas or cells left, state is restored here directly, because this exit does not
        ' pass through Cleanup.
        If r1.Areas.Count = 0 Or r1.Cells.Count = 0 Then
            r1 = Nothing
            Globals.ThisAddIn.Application.EnableEvents = True
            Globals.ThisAddIn.Application.Calculation = calcMode
            Exit Sub
        End If
        paletteName = PaletteDropDown.Text
        ' The dropdown text is used as the key, so it must equal one of the localized names added
        ' in the Load handler.
        selectedPalette = palettesDictionary(paletteName)

        If blnHead = True Then

        Else
            ' ccp and cn restart at 0 so that the 5-point step used for progress counts from 0 %
            ' in this run.
            ccp = 0
            cn = 0

            r2 = Nothing

            Static numcols As Long = 0
            ' A new dictionary is created for each run and maps each formula text to its colour,
            ' so colours picked in one run are not carried into the next.
            uniqueValuesColors = New Dictionary(Of String, Integer)
            totalcells = 0
            ' totalcells is the denominator of every progress percentage in this run.
            totalcells = r1.Cells.Count

            If blnHead = False Then
                Label5.Visible = True
                Label5.Text = "Preparing..."
                Label5.Refresh()

                With r1
                    For rangeInteger = 1 To .Areas.Count
                        ScanKeyboard("")
                        ' When out is True after ScanKeyboard, the walk stops and jumps to
                        ' Cleanup. Cells already coloured keep their new fill.
                        If out = True Then
                            Label5.Visible = False
                            GoTo Cleanup
                        Else
                            r2 = .Areas(rangeInteger)
                            ' A one-cell area is handled directly and counts toward progress, with
                            ' no column loop.
                            If r2.Cells.Count = 1 Then
                                If cc = 0 Then
                                    Label5.Text = "0 % (Press 'ESC' to Cancel)"
                                    Label5.Refresh()
                                End If
                                cc = 1

                                If r2.HasFormula Then
                                    ' The R1C1 text makes relative formulas copied along a column
                                    ' compare equal. For example, =A1*2 in B1 and =A2*2 in B2 both
                                    ' read =RC[-1]*2 and get one colour.
                                    cellValue = CStr(r2.FormulaR1C1)
                                    If Not uniqueValuesColors.ContainsKey(cellValue) Then
                                        uniqueValuesColors.Add(cellValue, GetNextAvailableColor(selectedPalette, uniqueValuesColors))
                                    End If
                                    r2.Interior.Color = uniqueValuesColors(cellValue)
                                End If
                                cnt = cnt + 1
                                ' With totalcells = 40, each cell adds 2.5. At cnt 2 the percent
                                ' is 5 and is shown. At cnt 3, CInt(7.5) = 8 is skipped because 8
                                ' - 5 < 5. At cnt 4 the percent is 10 and is shown. The ccp = 100
                                ' test makes sure the last step is always printed.
                                ccp = CInt((cnt / totalcells) * 100)
                                If (ccp - cn) >= 5 Or ccp = 100 Then
                                    Label5.Text = CInt((cnt / totalcells) * 100) & " % (Press 'ESC' to cancel)"
                                    Label5.Refresh()
                                    cn = ccp
                                End If
                            Else

                                ' Areas with more than one cell are walked column by column, and
                                ' inside each column cell by cell.
                                numcols = r2.Columns.Count
                                For i = 1 To numcols
                                    ScanKeyboard("")
                                    If out = True Then
                                        Label5.Text = "Finalizing..."
                                        Label5.Refresh()
                                        GoTo Cleanup
                                    Else
                                        ' A column of exactly one cell is handled here, and
                                        ' Continue For skips the inner loops for it; without a
                                        ' formula it is left alone. Only taller columns reach the
                                        ' loop over the column's areas.
                                        If (r2.Columns(i).Cells.Count) <> 1 Then
                                        ElseIf r2.Columns(i).HasFormula Then
                                            cellValue = CStr(r2.Columns(i).FormulaR1C1)
                                            If Not uniqueValuesColors.ContainsKey(cellValue) Then
                                                uniqueValuesColors.Add(cellValue, GetNextAvailableColor(selectedPalette, uniqueValuesColors))
                                            End If
                                            r2.Columns(i).Interior.Color = uniqueValuesColors(cellValue)
                                            Continue For
                                        Else
                                            Continue For
                                        End If
                                        ' A column taken from one contiguous area is itself a
                                        ' single area, so this loop runs once for each column that
                                        ' reaches it.
                                        For textInteger = 1 To r2.Columns(i).Areas.Count

                                            ScanKeyboard("")
                                            If out = True Then
                                                Label5.Text = "Finalizing..."
                                                Label5.Refresh()
                                                GoTo Cleanup
                                            Else
                                                c = r2.Columns(i).Areas(textInteger)
                                                ' A one-cell column area is coloured here the same
                                                ' way as a one-cell area of r1.
                                                If c.Cells.Count = 1 Then
                                                    If c.HasFormula Then
                                                        cellValue = CStr(c.FormulaR1C1)
                                                        If Not uniqueValuesColors.ContainsKey(cellValue) Then
                                                            uniqueValuesColors.Add(cellValue, GetNextAvailableColor(selectedPalette, uniqueValuesColors))
                                                        End If
                                                        c.Interior.Color = uniqueValuesColors(cellValue)
                                                    End If
                                                Else
                                                    If cc = 0 Then
                                                        Label5.Text = "0 % (Press 'ESC' to Cancel)"
                                                        Label5.Refresh()
                                                    End If
                                                    cc = 1
                                                    ' Each cell with a formula gets the colour stored
                                                    ' for its R1C1 text, and the first cell with a given
                                                    ' text adds a new colour to the dictionary. Each
                                                    ' cell here, with or without a formula, adds to cnt.
                                                    For Each cell In c.Cells
                                                        ScanKeyboard("")
                                                        If out = True Then
                                                            Label5.Text = "Finalizing..."
                                                            Label5.Refresh()
                                                            ' DoEvents lets "Finalizing..." paint before
                                                            ' Cleanup, which restores calculation and turns
                                                            ' events back on right after.
                                                            System.Windows.Forms.Application.DoEvents()
                                                            Globals.ThisAddIn.Application.EnableEvents = False
                                                            Globals.ThisAddIn.Application.Calculation = XlCalculation.xlCalculationManual
                                                            GoTo Cleanup
                                                        Else
                                                            If cell.HasFormula Then
                                                                cellValue = CStr(cell.FormulaR1C1)
                                                                If Not uniqueValuesColors.ContainsKey(cellValue) Then
                                                                    uniqueValuesColors.Add(cellValue, GetNextAvailableColor(selectedPalette, uniqueValuesColors))
                                                                End If
                                                                cell.Interior.Color = uniqueValuesColors(cellValue)
                                                            End If

                                                            cnt = cnt + 1
                                                            ccp = CInt((cnt / totalcells) * 100)
                                                            If (ccp - cn) >= 5 Or ccp = 100 Then
                                                                Label5.Text = CInt((cnt / totalcells) * 100) & " % (Press 'ESC' to cancel)"
                                                                Label5.Refresh()
                                                                cn = ccp
                                                            End If
                                                        End If
                                                    Next
                                                End If
                                            End If
                                        Next
                                    End If
                                Next
                                ' cc can only be 0 or 1 at this point. So the 0 % text appears if
                                ' nothing was written while walking this area, and "Finalizing..."
                                ' appears only when r1 has exactly one area and cc was set.
                                If cc = 0 Then
                                    Label5.Text = "0 % (Press 'ESC' to Cancel)"
                                    Label5.Refresh()

                                End If
                                If cc = .Areas.Count Then
                                    Label5.Text = "Finalizing..."
                                    Label5.Refresh()
                                End If
                                cc = 1

                            End If
                        End If
                    Next
                End With
                ' On a normal finish the label is hidden and control falls through into Cleanup,
                ' which repeats these resets and restores Excel.
                Label5.Visible = False
                r1 = Nothing
                cnt = 0
                ccp = 0
                cn = 0
                Label5.Visible = False
            End If
        End If

Cleanup:
        ' The statics are zeroed so the next click starts from 0 %. Calculation goes back to the
        ' mode it had before the run.
        cc = 0
        acheck = Nothing
        r1 = Nothing
        c = Nothing
        r2 = Nothing
        cnt = 0
        ccp = 0
        cn = 0
        Label5.Visible = False
        Globals.ThisAddIn.Application.Calculation = calcMode
        Globals.ThisAddIn.Application.EnableEvents = True

    End Sub


    ''' <summary>
    ''' Gives each value that occurs more than once in r1 a shared fill, and sets ColorIndex 0 on
    ''' cells whose value occurs only once. Setup, cancelling, progress and Cleanup follow
    ''' matchedFormulas step for step; only the test applied to each cell differs.
    ''' </summary>
    Private Sub matchedValues()
        On Error Resume Next

        Dim calcMode As XlCalculation = Globals.ThisAddIn.Application.Calculation
        Globals.ThisAddIn.Application.EnableEvents = False
        Globals.ThisAddIn.Application.Calculation = XlCalculation.xlCalculationManual

        'Check the blank sheet
        Dim acheck As Range
        Dim ws1 As Worksheet = Globals.ThisAddIn.Application.ActiveSheet
        Dim bcheck As Boolean
        bcheck = (ws1.Range(ws1.Cells(1), ws1.Cells(ws1.Rows.Count, ws1.Columns.Count)).Address = Globals.ThisAddIn.Application.ActiveWindow.Selection.address)
        If bcheck = True Then
            acheck = ws1.Range(Globals.ThisAddIn.Application.ActiveSheet.UsedRange.address)
        Else
            acheck = ws1.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)
        End If

        If (Globals.ThisAddIn.Application.WorksheetFunction.CountA(acheck) = 0) Then
            MsgBox(LocalizationService.T("-Please select NON-Blank cells."), MsgBoxStyle.Critical, LocalizationService.T("Change Case"))
            Globals.ThisAddIn.Application.EnableEvents = True
            Globals.ThisAddIn.Application.Calculation = calcMode
            Exit Sub
        End If
        If chkbackupsheet.Checked = True Then Call CopySheet()

        Dim blnHead As Boolean
        blnHead = False

        Static cc As Integer = 0, ccp As Integer, cn As Integer, cnt As Integer
        Dim i As Long
        Dim c As Range
        Dim r2 As Range
        Dim r1 As Range
        Dim cellValue As String
        Dim rangeInteger As Long, textInteger As Long, totalcells As Long
        Dim paletteName As String
        Dim uniqueValuesColors As Dictionary(Of String, Integer)
        Dim selectedPalette As Integer()

        r1 = Nothing
        ' As in matchedFormulas, a lone cell ends at Cleanup through the empty blnHead branch, and
        ' an empty result exits after restoring state.
        r1 = VisibleCellsOf(Globals.ThisAddIn.Application.Intersect(acheck, Globals.ThisAddIn.Application.ActiveSheet.UsedRange))
        If r1.Areas.Count = 1 And r1.Cells.Count = 1 Then blnHead = True
        If r1.Areas.Count = 0 Or r1.Cells.Count = 0 Then
            r1 = Nothing
            Globals.ThisAddIn.Application.EnableEvents = True
            Globals.ThisAddIn.Application.Calculation = calcMode
            Exit Sub
        End If
        paletteName = PaletteDropDown.Text
        selectedPalette = palettesDictionary(paletteName)

        If blnHead = True Then

        Else
            ccp = 0
            cn = 0

            r2 = Nothing

            Static numcols As Long = 0
            ' Here the dictionary is keyed by each repeated value's text rather than by formula
            ' text.
            uniqueValuesColors = New Dictionary(Of String, Integer)
            totalcells = 0
            totalcells = r1.Cells.Count

            If blnHead = False Then
                Label5.Visible = True
                Label5.Text = "Preparing..."
                Label5.Refresh()

                With r1
                    For rangeInteger = 1 To .Areas.Count
                        ScanKeyboard("")
                        If out = True Then
                            Label5.Visible = False
                            GoTo Cleanup
                        Else
                            r2 = .Areas(rangeInteger)
                            If r2.Cells.Count = 1 Then
                                If cc = 0 Then
                                    Label5.Text = "0 % (Press 'ESC' to Cancel)"
                                    Label5.Refresh()
                                End If
                                cc = 1

                                ' CountIf counts the cells of r1 whose content matches this cell,
                                ' and the cell itself is one of them, so a count above 1 means the
                                ' value repeats inside r1.
                                If Globals.ThisAddIn.Application.WorksheetFunction.CountIf(r1.Cells, r2) > 1 Then
                                    ' Only the cell that Find returns for a value gets a new
                                    ' palette colour. Every other copy takes that cell's fill, so
                                    ' all copies of one value share a colour. Find matches the
                                    ' whole cell, ignores case and searches by columns, the order
                                    ' the walk colours in, so that cell is coloured first.
                                    If r1.Find(r2, r1.Cells.Count, XlFindLookIn.xlValues, XlLookAt.xlWhole, XlSearchOrder.xlByColumns, XlSearchDirection.xlNext, False, , False).Address = r2.Address Then
                                        cellValue = r2.Value.ToString()
                                        If Not uniqueValuesColors.ContainsKey(cellValue) Then
                                            uniqueValuesColors.Add(cellValue, GetNextAvailableColor(selectedPalette, uniqueValuesColors))
                                        End If
                                        r2.Interior.Color = uniqueValuesColors(cellValue)
                                    Else
                                        ' The fill is read from the found cell as it is at this
                                        ' moment, so this step relies on that cell having been
                                        ' coloured earlier in the walk.
                                        r2.Interior.Color = r1.Cells.Find(r2, r1.Cells.Count, XlFindLookIn.xlValues, XlLookAt.xlWhole, XlSearchOrder.xlByColumns, XlSearchDirection.xlNext, False, , False).Interior.Color
                                    End If
                                Else
                                    ' A value that appears once in r1 gets ColorIndex 0 instead of
                                    ' a palette colour.
                                    r2.Interior.ColorIndex = 0
                                End If
                                cnt = cnt + 1
                                ccp = CInt((cnt / totalcells) * 100)
                                If (ccp - cn) >= 5 Or ccp = 100 Then
                                    Label5.Text = CInt((cnt / totalcells) * 100) & " % (Press 'ESC' to cancel)"
                                    Label5.Refresh()
                                    cn = ccp
                                End If
                            Else

                                numcols = r2.Columns.Count
                                For i = 1 To numcols
                                    ScanKeyboard("")
                                    If out = True Then
                                        Label5.Text = "Finalizing..."
                                        Label5.Refresh()
                                        GoTo Cleanup
                                    Else
                                        If (r2.Columns(i).Cells.Count) <> 1 Then
                                        ElseIf Globals.ThisAddIn.Application.WorksheetFunction.CountIf(r1.Cells, r2.Columns(i)) > 1 Then
                                            If r1.Find(r2.Columns(i), r1.Cells.Count, XlFindLookIn.xlValues, XlLookAt.xlWhole, XlSearchOrder.xlByColumns, XlSearchDirection.xlNext, False, , False).Address = r2.Columns(i).Address Then
                                                cellValue = r2.Columns(i).Value.ToString()
                                                If Not uniqueValuesColors.ContainsKey(cellValue) Then
                                                    uniqueValuesColors.Add(cellValue, GetNextAvailableColor(selectedPalette, uniqueValuesColors))
                                                End If
                                                r2.Columns(i).Interior.Color = uniqueValuesColors(cellValue)
                                            Else
                                                r2.Columns(i).Interior.Color = r1.Cells.Find(r2.Columns(i), r1.Cells.Count, XlFindLookIn.xlValues, XlLookAt.xlWhole, XlSearchOrder.xlByColumns, XlSearchDirection.xlNext, False, , False).Interior.Color
                                            End If
                                            Continue For
                                        Else
                                            r2.Columns(i).Interior.ColorIndex = 0
                                            Continue For
                                        End If
                                        For textInteger = 1 To r2.Columns(i).Areas.Count

                                            ScanKeyboard("")
                                            If out = True Then
                                                Label5.Text = "Finalizing..."
                                                Label5.Refresh()
                                                GoTo Cleanup
                                            Else
                                                c = r2.Columns(i).Areas(textInteger)
                                                If c.Cells.Count = 1 Then
                                                    ' One-cell column areas use the same test as the
                                                    ' branches above.
                                                    If Globals.ThisAddIn.Application.WorksheetFunction.CountIf(r1.Cells, c) > 1 Then
                                                        If r1.Find(c, r1.Cells.Count, XlFindLookIn.xlValues, XlLookAt.xlWhole, XlSearchOrder.xlByColumns, XlSearchDirection.xlNext, False, , False).Address = c.Address Then
                                                            cellValue = c.Value.ToString()
                                                            If Not uniqueValuesColors.ContainsKey(cellValue) Then
                                                                uniqueValuesColors.Add(cellValue, GetNextAvailableColor(selectedPalette, uniqueValuesColors))
                                                            End If
                                                            c.Interior.Color = uniqueValuesColors(cellValue)
                                                        Else
                                                            c.Interior.Color = r1.Cells.Find(c, r1.Cells.Count, XlFindLookIn.xlValues, XlLookAt.xlWhole, XlSearchOrder.xlByColumns, XlSearchDirection.xlNext, False, , False).Interior.Color
                                                        End If
                                                    Else
                                                        c.Interior.ColorIndex = 0
                                                    End If
                                                Else
                                                    If cc = 0 Then
                                                        Label5.Text = "0 % (Press 'ESC' to Cancel)"
                                                        Label5.Refresh()
                                                    End If
                                                    cc = 1
                                                    ' Each cell runs CountIf over all of r1 and, when
                                                    ' its value repeats, one Find as well, so the cost
                                                    ' of each cell grows with the size of r1.
                                                    For Each cell In c.Cells
                                                        ScanKeyboard("")
                                                        If out = True Then
                                                            Label5.Text = "Finalizing..."
                                                            Label5.Refresh()
                                                            System.Windows.Forms.Application.DoEvents()
                                                            Globals.ThisAddIn.Application.EnableEvents = False
                                                            Globals.ThisAddIn.Application.Calculation = XlCalculation.xlCalculationManual
                                                            GoTo Cleanup
                                                        Else
                                                            If Globals.ThisAddIn.Application.WorksheetFunction.CountIf(r1.Cells, cell) > 1 Then
                                                                ' For example, take A1 = x, A2 = y and A3 = x in one
                                                                ' column. A1 counts 2 and is the cell Find returns,
                                                                ' so A1 takes a new palette colour. A2 counts 1 and
                                                                ' gets ColorIndex 0. A3 counts 2, Find again returns
                                                                ' A1, and A3 copies A1's fill.
                                                                If r1.Find(cell, r1.Cells.Count, XlFindLookIn.xlValues, XlLookAt.xlWhole, XlSearchOrder.xlByColumns, XlSearchDirection.xlNext, False, , False).Address = cell.Address Then
                                                                    cellValue = cell.Value.ToString()
                                                                    If Not uniqueValuesColors.ContainsKey(cellValue) Then
                                                                        uniqueValuesColors.Add(cellValue, GetNextAvailableColor(selectedPalette, uniqueValuesColors))
                                                                    End If
                                                                    cell.Interior.Color = uniqueValuesColors(cellValue)
                                                                Else
                                                                    cell.Interior.Color = r1.Cells.Find(cell, r1.Cells.Count, XlFindLookIn.xlValues, XlLookAt.xlWhole, XlSearchOrder.xlByColumns, XlSearchDirection.xlNext, False, , False).Interior.Color
                                                                End If
                                                            Else
                                                                cell.Interior.ColorIndex = 0
                                                            End If
                                                            cnt = cnt + 1
                                                            ccp = CInt((cnt / totalcells) * 100)
                                                            If (ccp - cn) >= 5 Or ccp = 100 Then
                                                                Label5.Text = CInt((cnt / totalcells) * 100) & " % (Press 'ESC' to cancel)"
                                                                Label5.Refresh()
                                                                cn = ccp
                                                            End If
                                                        End If
                                                    Next
                                                End If
                                            End If
                                        Next
                                    End If
                                Next
                                If cc = 0 Then
                                    Label5.Text = "0 % (Press 'ESC' to Cancel)"
                                    Label5.Refresh()

                                End If
                                If cc = .Areas.Count Then
                                    Label5.Text = "Finalizing..."
                                    Label5.Refresh()
                                End If
                                cc = 1

                            End If
                        End If
                    Next
                End With
                ' As in matchedFormulas, a normal finish hides the label and falls through into
                ' Cleanup.
                Label5.Visible = False
                r1 = Nothing
                cnt = 0
                ccp = 0
                cn = 0
                Label5.Visible = False
            End If
        End If

Cleanup:
        ' Same resets as in matchedFormulas: the static counters go to zero, calculation returns
        ' to calcMode and events are turned back on.
        cc = 0
        acheck = Nothing
        r1 = Nothing
        c = Nothing
        r2 = Nothing
        cnt = 0
        ccp = 0
        cn = 0
        Label5.Visible = False
        Globals.ThisAddIn.Application.Calculation = calcMode
        Globals.ThisAddIn.Application.EnableEvents = True

    End Sub

    ''' <summary>
    ''' Maps each localized palette name to its array of RGB colour values. The Load handler fills
    ''' it, and each run reads it with the dropdown's current text.
    ''' </summary>
    Dim palettesDictionary As New Dictionary(Of String, Integer())()

    ''' <summary>
    ''' Scans the palette in order and returns the first colour not already stored in
    ''' uniqueValuesColors. After every entry has been tried, index wraps back to 1 and a random
    ''' light colour is drawn; if that colour is also taken, the palette is scanned again and
    ''' another colour is drawn. With a nine-colour palette of distinct entries, the first nine
    ''' distinct keys get the palette in order and the tenth gets a random colour.
    ''' </summary>
    Private Function GetNextAvailableColor(selectedPalette As Integer(), uniqueValuesColors As Dictionary(Of String, Integer)) As Integer
        Dim index As Integer = 1

        ' The palette length sets where index wraps, so the same code works for a palette of any
        ' length.
        Dim paletteSize As Integer = selectedPalette.Length

        Do
            GetNextAvailableColor = selectedPalette(index - 1)
            ' ContainsValue checks against every colour given out so far in this run, so two keys
            ' never share a palette entry.
            If Not uniqueValuesColors.ContainsValue(GetNextAvailableColor) Then
                Exit Function
            End If

            ' This steps index through 1, 2, up to paletteSize and then back to 1. With nine
            ' colours, index 9 becomes 9 Mod 9 + 1 = 1.
            index = index Mod paletteSize + 1

            If index = 1 Then
                GetNextAvailableColor = GenerateRandomLightColor()
                If Not uniqueValuesColors.ContainsValue(GetNextAvailableColor) Then Exit Do
            End If
        Loop

    End Function

    ''' <summary>
    ''' Each channel is drawn from 192 to 223, because Random.Next excludes its upper bound, which
    ''' keeps the colour light. A new Random is made on each call.
    ''' </summary>
    Private Function GenerateRandomLightColor() As Integer
        Dim randomizer As New Random()

        Dim r As Integer = randomizer.Next(192, 224)
        Dim g As Integer = randomizer.Next(192, 224)
        Dim b As Integer = randomizer.Next(192, 224)

        ' RGB packs the channels as red + green*256 + blue*65536, the same layout Interior.Color
        ' takes. For example, 200, 210, 220 give 200 + 53760 + 14417920 = 14471880.
        Return RGB(r, g, b)
    End Function

    ''' <summary>
    ''' Pressing Enter on this radio button runs the same code as clicking OK. Nothing is passed as
    ''' sender, which btnok_Click does not read.
    ''' </summary>
    Private Sub rmatchedvalues_KeyDown(sender As Object, e As KeyEventArgs) Handles rmatchedvalues.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnok_Click(Nothing, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Same Enter shortcut for the formula option.
    ''' </summary>
    Private Sub rmatchedformulas_KeyDown(sender As Object, e As KeyEventArgs) Handles rmatchedformulas.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnok_Click(Nothing, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Stores this instance in f, localizes the controls, then builds the three palettes and
    ''' restores saved settings.
    ''' </summary>
    Private Sub UCduplicatesformat_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        f = Me
        LocalizationService.Instance.ApplyTo(Me)
        ' Each palette holds nine colours, and GetNextAvailableColor walks every palette from its
        ' first entry.
        Dim softColors As Integer() = {RGB(201, 218, 248), RGB(198, 224, 180), RGB(252, 213, 180), RGB(246, 206, 250), RGB(232, 215, 252), RGB(233, 241, 254), RGB(234, 237, 241), RGB(242, 221, 255), RGB(228, 252, 238)}
        Dim brightColors As Integer() = {RGB(255, 255, 0), RGB(255, 0, 0), RGB(0, 255, 0), RGB(0, 0, 255), RGB(255, 0, 255), RGB(255, 255, 255), RGB(0, 255, 255), RGB(255, 128, 0), RGB(128, 0, 255)}
        Dim pastelColors As Integer() = {RGB(255, 199, 206), RGB(255, 218, 174), RGB(210, 246, 223), RGB(254, 214, 234), RGB(254, 227, 238), RGB(202, 255, 244), RGB(215, 232, 255), RGB(245, 235, 191), RGB(255, 228, 225)}

        ' The first dropdown item is preselected. The dictionary is filled after this line, but it
        ' is only read when a run starts.
        PaletteDropDown.SelectedIndex = 0

        ' The keys go through LocalizationService.T because a run looks a palette up by the
        ' dropdown's displayed text, so each key must equal an item exactly as shown.
        palettesDictionary.Add(LocalizationService.T("Soft Colors"), softColors)
        palettesDictionary.Add(LocalizationService.T("Bright Colors"), brightColors)
        palettesDictionary.Add(LocalizationService.T("Pastel Colors"), pastelColors)
        LoadRememberedSettings()
    End Sub

    ''' <summary>
    ''' Restores the control states written by RememberMySettingsToolStripMenuItem_Click. Each value
    ''' is named by the form's Name followed by the control's Name. A missing value falls back to
    ''' True for check boxes and radio buttons, to an empty string for text boxes, and to the
    ''' current Value for NumericUpDown controls.
    ''' </summary>
    Private Sub LoadRememberedSettings()
        On Error Resume Next
        Dim regkey As RegistryKey
        ' OpenSubKey returns Nothing when the key does not exist yet, as before settings are first
        ' saved, and nothing is restored in that case.
        regkey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        If regkey IsNot Nothing Then
            ' When the saved entry for rmatchedvalues compares equal to an empty string, only that
            ' option is set and no other control is restored.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER" & "\" & "Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "rmatchedvalues", True) = "" Then
                rmatchedvalues.Checked = True
            Else
                Dim x As System.Windows.Forms.Control
                ' Controls placed directly inside a GroupBox are restored by type, and then
                ' controls of the same types placed on the form itself.
                For Each x In Me.Controls
                    ' check to see if its groupbox (or whatever container you want)
                    If TypeOf x Is System.Windows.Forms.GroupBox Then
                        ' find all of the checkboxes within the groupbox
                        For Each c As System.Windows.Forms.CheckBox In x.Controls.OfType(Of System.Windows.Forms.CheckBox)()
                            ' set the value
                            c.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER" & "\" & "Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, True)
                        Next
                        For Each c As RadioButton In x.Controls.OfType(Of RadioButton)()
                            ' set the value
                            c.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER" & "\" & "Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, True)
                        Next
                        For Each c As System.Windows.Forms.TextBox In x.Controls.OfType(Of System.Windows.Forms.TextBox)()
                            ' set the value
                            c.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER" & "\" & "Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, "")
                        Next
                        ' The control's own Value is the default, so a missing entry leaves the
                        ' NumericUpDown unchanged.
                        For Each c As NumericUpDown In x.Controls.OfType(Of NumericUpDown)()
                            ' set the value

                            c.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER" & "\" & "Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, c.Value)
                        Next
                    End If
                    ' Any top-level control of a given type triggers restoring every top-level
                    ' control of that type.
                    If TypeOf x Is System.Windows.Forms.CheckBox Then
                        For Each c As System.Windows.Forms.CheckBox In Me.Controls.OfType(Of System.Windows.Forms.CheckBox)()
                            ' set the value
                            c.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER" & "\" & "Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, True)
                        Next
                    End If
                    If TypeOf x Is RadioButton Then
                        For Each c As RadioButton In Me.Controls.OfType(Of RadioButton)()
                            ' set the value
                            c.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER" & "\" & "Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, True)
                        Next
                    End If
                    If TypeOf x Is System.Windows.Forms.TextBox Then
                        For Each c As System.Windows.Forms.TextBox In Me.Controls.OfType(Of System.Windows.Forms.TextBox)()
                            ' set the value
                            c.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER" & "\" & "Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, "")

                        Next
                    End If
                    If TypeOf x Is NumericUpDown Then
                        For Each c As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)()
                            ' set the value
                            c.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER" & "\" & "Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, c.Value)
                        Next
                    End If
                Next x
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unless PaneChrome.SuppressSave returns True for this instance, the width of
    ''' CTP_duplicatesformat is saved under a separate Panes key, with UCduplicatesformat as the
    ''' value name.
    ''' </summary>
    Private Sub UCduplicatesformat_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        On Error Resume Next
        If PaneChrome.SuppressSave(Me) Then Exit Sub
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER" & "\" & "Software\VB and VBA Program Settings\DFE\Panes", "UCduplicatesformat", CLng(CTP_duplicatesformat.Width))

    End Sub

    ''' <summary>
    ''' Only the left button opens ContextMenuStrip1, placed at the click point measured from
    ''' btnslide.
    ''' </summary>
    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown
        If e.Button = MouseButtons.Left Then
            ContextMenuStrip1.Show(btnslide, e.Location)

        End If
    End Sub

    ''' <summary>
    ''' Writes each control's state using the same form-Name-plus-control-Name value names that
    ''' LoadRememberedSettings reads back. CreateSubKey makes sure the key exists, because the
    ''' loader does nothing until it does.
    ''' </summary>
    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF")
        Dim regKey As RegistryKey
        regKey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)

        Dim x As System.Windows.Forms.Control
        ' Walks controls inside group boxes and controls placed on the form in the same layout the
        ' loader uses, so every value written can be read back.
        For Each x In Me.Controls
            ' check to see if its groupbox (or whatever container you want)
            If TypeOf x Is System.Windows.Forms.GroupBox Then
                ' find all of the checkboxes within the groupbox
                For Each c As System.Windows.Forms.CheckBox In x.Controls.OfType(Of System.Windows.Forms.CheckBox)()
                    ' set the value
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER" & "\" & "Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, c.Checked)
                Next
                For Each c As RadioButton In x.Controls.OfType(Of RadioButton)()
                    ' set the value
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER" & "\" & "Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, c.Checked)
                Next
                For Each c As System.Windows.Forms.TextBox In x.Controls.OfType(Of System.Windows.Forms.TextBox)()
                    ' set the value
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER" & "\" & "Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, c.Text)
                Next
                For Each c As NumericUpDown In x.Controls.OfType(Of NumericUpDown)()
                    ' set the value
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER" & "\" & "Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, c.Value)
                Next
            End If
            If TypeOf x Is System.Windows.Forms.CheckBox Then
                For Each c As System.Windows.Forms.CheckBox In Me.Controls.OfType(Of System.Windows.Forms.CheckBox)()
                    ' set the value
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER" & "\" & "Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, c.Checked)
                Next
            End If
            If TypeOf x Is RadioButton Then
                For Each c As RadioButton In Me.Controls.OfType(Of RadioButton)()
                    ' set the value
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER" & "\" & "Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, c.Checked)
                Next
            End If
            If TypeOf x Is System.Windows.Forms.TextBox Then
                For Each c As System.Windows.Forms.TextBox In Me.Controls.OfType(Of System.Windows.Forms.TextBox)()
                    ' set the value
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER" & "\" & "Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, c.Text)
                Next
            End If
            If TypeOf x Is NumericUpDown Then
                For Each c As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)()
                    ' set the value
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER" & "\" & "Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, c.Value)
                Next
            End If
        Next x
    End Sub

    ''' <summary>
    ''' Sets the matched-values option, then deletes the saved values for controls inside group
    ''' boxes and on the form. The next load then falls back to the defaults.
    ''' </summary>
    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next
        rmatchedvalues.Checked = True

        Dim x As System.Windows.Forms.Control
        For Each x In Me.Controls
            ' check to see if its groupbox (or whatever container you want)
            If TypeOf x Is System.Windows.Forms.GroupBox Then
                ' remove the saved value of each control within the groupbox
                For Each c As System.Windows.Forms.Control In x.Controls.OfType(Of System.Windows.Forms.Control)()
                    Dim regKey As RegistryKey
                    regKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                    ' DeleteValue raises an error for a value that was never saved. On Error
                    ' Resume Next moves on to Close and then to the next control.
                    regKey.DeleteValue(Me.Name & c.Name)
                    regKey.Close()
                Next
            End If
            ' This loop runs once for each top-level control x and covers every control placed
            ' directly on the form, group boxes included.
            For Each c As System.Windows.Forms.Control In Me.Controls.OfType(Of System.Windows.Forms.Control)()
                Dim regKey As RegistryKey
                regKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                regKey.DeleteValue(Me.Name & c.Name)
                regKey.Close()
            Next
        Next x
    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        Call Navigate1("https://symetra.com/excel-color-duplicates/")
    End Sub

End Class
