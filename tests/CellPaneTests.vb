Imports Dose_for_Excel
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' The cell and selection panes: each pane is made as its ribbon handler makes it, its
''' controls are set, its button is pressed, and the sheet is read.
''' </summary>
Public Class CellPaneTests

    ''' <summary>
    ''' Reads a cell's fill as an integer so that the tests can compare colours: equal values put
    ''' two cells in one group. Every test here compares against 16777215 as the fill of a cell left
    ''' uncoloured.
    ''' </summary>
    Private Shared Function Fill(ws As Excel.Worksheet, a As String) As Integer
        Return CInt(ws.Range(a).Interior.Color)
    End Function

    ''' <summary>
    ''' A1 and A3 hold "a", and A2 and A5 hold "b". A4's "c" has no match. So there are two groups,
    ''' each with its own fill, and A4 must keep the uncoloured value. The "a" group is expected to
    ''' get RGB(201, 218, 248).
    ''' </summary>
    <Fact>
    Public Sub DuplicatesColourEachGroupOfMatchedValues()
        Dim ws = NewSheet({"a"}, {"b"}, {"a"}, {"c"}, {"b"})
        ws.Range("A1:A5").Select()
        Dim uc = Open(New UCduplicatesformat)
        ' Points the duplicates pane variable at the last task pane in the collection, which this
        ' test takes to be the one just opened.
        CTP_duplicatesformat = Globals.ThisAddIn.CustomTaskPanes(Globals.ThisAddIn.CustomTaskPanes.Count - 1)
        uc.rmatchedvalues.Checked = True
        uc.btnok.PerformClick()
        Assert.Equal(Fill(ws, "A1"), Fill(ws, "A3"))
        Assert.Equal(Fill(ws, "A2"), Fill(ws, "A5"))
        Assert.NotEqual(Fill(ws, "A1"), Fill(ws, "A2"))
        Assert.Equal(RGB(201, 218, 248), Fill(ws, "A1"))
        Assert.Equal(16777215, Fill(ws, "A4"))
    End Sub

    ''' <summary>
    ''' In A1:B6 the value 10 sits in A1 and A3, 20 in A2 and B1, 40 in B2 and B3, and apple/Apple
    ''' in A5 and B5. The values 30, 50 and pear appear once each. Groups are therefore found across
    ''' both columns, not column by column.
    ''' </summary>
    <Fact>
    Public Sub DuplicatesGiveEveryCellOfAGroupItsColourAcrossColumns()
        Dim ws = NewSheet({10, 20}, {20, 40}, {10, 40}, {30, 50}, {"apple", "Apple"}, {"pear"})
        ws.Range("A1:B6").Select()
        Dim uc = Open(New UCduplicatesformat)
        uc.rmatchedvalues.Checked = True
        uc.btnok.PerformClick()
        ' Matching ignores case, as CountIf and Find do, so apple and Apple are one group.
        Dim groups = {({"A1", "A3"}), ({"A2", "B1"}), ({"B2", "B3"}), ({"A5", "B5"})}
        For Each g In groups
            ' The joined addresses are the assertion message, so a failure names the group whose
            ' two cells differ or stayed uncoloured.
            Assert.True(Fill(ws, g(0)) = Fill(ws, g(1)) AndAlso Fill(ws, g(0)) <> 16777215, String.Join(",", g))
        Next
        ' Four distinct fills for four groups: no two groups may share a colour.
        Assert.Equal(4, groups.Select(Function(g) Fill(ws, g(0))).Distinct().Count())
        ' The singletons 30 (A4), 50 (B4) and pear (A6) must stay uncoloured.
        Assert.Equal({16777215, 16777215, 16777215}, {Fill(ws, "A4"), Fill(ws, "B4"), Fill(ws, "A6")})
    End Sub

    ''' <summary>
    ''' C1:C3 lies outside the only data, so the selection is wholly blank. The pane must raise
    ''' exactly one message, starting with "-" and with no trailing line break.
    ''' </summary>
    <Fact>
    Public Sub DuplicatesOnBlankCellsSayPleaseSelectNonBlank()
        Dim ws = NewSheet({"a"})
        ws.Range("C1:C3").Select()
        Dim uc = Open(New UCduplicatesformat)
        Using d As New Dialogs()
            uc.btnok.PerformClick()
            Assert.Equal({"-Please select NON-Blank cells."}, d.Seen)
        End Using
    End Sub

    ''' <summary>
    ''' In R1C1 notation, B1's =A1+1 and B2's =A2+1 both read =RC[-1]+1, while B3's =A3*2 reads
    ''' =RC[-1]*2. So B1 and B2 must match and B3 must differ. Unlike the unique value in value
    ''' mode, the lone formula in B3 is still expected to get a fill.
    ''' </summary>
    <Fact>
    Public Sub DuplicatesOfFormulasShareTheColourOfTheirR1C1Text()
        Dim ws = NewSheet({1, Nothing}, {2, Nothing}, {3, Nothing})
        ws.Range("B1").Formula = "=A1+1"
        ws.Range("B2").Formula = "=A2+1"
        ws.Range("B3").Formula = "=A3*2"
        ws.Range("B1:B3").Select()
        Dim uc = Open(New UCduplicatesformat)
        uc.rmatchedformulas.Checked = True
        uc.btnok.PerformClick()
        Assert.Equal(Fill(ws, "B1"), Fill(ws, "B2"))
        Assert.NotEqual(Fill(ws, "B1"), Fill(ws, "B3"))
        Assert.NotEqual(16777215, Fill(ws, "B3"))
    End Sub

    ''' <summary>
    ''' A1:A2 (1 and 2) are filled 255, and A3:A4 (3 and "x") are unfilled. The first list row reads
    ''' count 2, sum 3, average 1.5, then 2 and 1. The second reads count 2 but sum 3, average 3,
    ''' then 3 and 3. So the text cell counts toward the count but not toward the numeric
    ''' statistics.
    ''' </summary>
    <Fact>
    Public Sub CountByColorListsEachFillWithItsStatsAndReportsThemOnANewSheet()
        Dim ws = NewSheet({1}, {2}, {3}, {"x"})
        ws.Range("A1:A2").Interior.Color = 255
        ws.Range("A1:A4").Select()
        Dim uc = Open(New UCcountbycolor)
        uc.ccolormethod.SelectedIndex = 0
        uc.ccounttype.SelectedIndex = 0
        uc.btngenerate.PerformClick()
        ' Each list row is flattened to its sub-item texts joined by "|". Skip(1) drops the first
        ' sub-item, leaving only the figures.
        Dim rows = uc.myListView.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Skip(1).Select(Function(s) s.Text))).ToArray()
        Assert.Equal({"2|3|1.5|2|1", "2|3|3|3|3"}, rows)
        ' The first list row's back colour must be the Excel fill 255 shown as the drawing colour
        ' (255, 0, 0), which ties the row to its colour group.
        Assert.Equal(Drawing.Color.FromArgb(255, 0, 0).ToArgb(), uc.myListView.Items(0).BackColor.ToArgb())
        uc.btnreport.PerformClick()
        ' The report is expected as the first worksheet of the active workbook, and NotSame checks
        ' that it is not the source sheet.
        Dim rep As Excel.Worksheet = Host.Application.ActiveWorkbook.Worksheets(1)
        Assert.NotSame(ws, rep)
        Assert.Equal("Color", rep.Range("A1").Value)
        ' The six header cells A1:F1 must be bold. B2 holds the coloured group's count and D2 its
        ' average, matching the list's first row.
        Assert.True(CBool(rep.Range("A1:F1").Font.Bold))
        Assert.Equal("2", CStr(rep.Range("B2").Value))
        Assert.Equal("1.5", CStr(rep.Range("D2").Value))
        ' The report's Color column repeats each group's fill on its row: A2 takes 255, and A3,
        ' for the unfilled group, stays uncoloured.
        Assert.Equal(255, Fill(rep, "A2"))
        Assert.Equal(16777215, Fill(rep, "A3"))
    End Sub

    ''' <summary>
    ''' This pane's blank-selection text ends with a CRLF, unlike the duplicates pane's, so the
    ''' exact comparison catches a change in either.
    ''' </summary>
    <Fact>
    Public Sub CountByColorOnBlankCellsSaysPleaseSelectNonBlank()
        Dim ws = NewSheet({"a"})
        ws.Range("C1:C3").Select()
        Dim uc = Open(New UCcountbycolor)
        Using d As New Dialogs()
            uc.btngenerate.PerformClick()
            Assert.Equal({"-Please select NON-Blank cells." & vbCrLf}, d.Seen)
        End Using
    End Sub

    ''' <summary>
    ''' Index 1 of the colour-method box selects the conditional-formatting mode. The sheet has no
    ''' rules, so generation must stop with one message.
    ''' </summary>
    <Fact>
    Public Sub CountByColorInConditionalModeWithoutRulesSaysNoneFound()
        Dim ws = NewSheet({1}, {2})
        ws.Range("A1:A2").Select()
        Dim uc = Open(New UCcountbycolor)
        uc.ccolormethod.SelectedIndex = 1
        Using d As New Dialogs()
            uc.btngenerate.PerformClick()
            Assert.Equal({"-No conditional formatting was found in the selected range."}, d.Seen)
        End Using
    End Sub

    ''' <summary>
    ''' Returns the address of the current selection, which is how the selecting panes' results are
    ''' checked.
    ''' </summary>
    Private Shared Function Selected() As String
        Return Host.Application.ActiveWindow.Selection.Address
    End Function

    ''' <summary>
    ''' Blocks of 2 rows with a gap of 1 over A1:B10 give rows 1-2, 4-5, 7-8 and 10-11. The last
    ''' block keeps its full height and runs one row past the selection.
    ''' </summary>
    <Fact>
    Public Sub SelectIntervalSelectsEveryBlockOfRowsAfterTheGap()
        Dim ws = NewSheet()
        ws.Range("A1:B10").Select()
        Dim uc = Open(New UCselectinterval)
        uc.chkrows.Checked = True
        uc.chkselectentire.Checked = False
        uc.UDrows.Value = 2
        uc.UDinterval.Value = 1
        uc.btnOK.PerformClick()
        Assert.Equal("$A$1:$B$2,$A$4:$B$5,$A$7:$B$8,$A$10:$B$11", Selected())
    End Sub

    ''' <summary>
    ''' In column mode with entire columns, blocks of 1 column with a gap of 2 over A1:F1 give A,
    ''' then (after skipping B and C) D. The gap E:F ends the range.
    ''' </summary>
    <Fact>
    Public Sub SelectIntervalOfEntireColumnsSelectsWholeColumns()
        Dim ws = NewSheet()
        ws.Range("A1:F1").Select()
        Dim uc = Open(New UCselectinterval)
        uc.chkcolumns.Checked = True
        uc.chkselectentire.Checked = True
        uc.UDrows.Value = 1
        uc.UDinterval.Value = 2
        uc.btnOK.PerformClick()
        Assert.Equal("$A:$A,$D:$D", Selected())
    End Sub

    ''' <summary>
    ''' 30000 rows in blocks of 1 with a gap of 1 give 15000 blocks, over the limit. The pane must
    ''' refuse, and the selection must stay A1:A30000.
    ''' </summary>
    <Fact>
    Public Sub SelectIntervalOverTenThousandGroupsIsRefused()
        Dim ws = NewSheet()
        ws.Range("A1:A30000").Select()
        Dim uc = Open(New UCselectinterval)
        uc.chkrows.Checked = True
        uc.UDrows.Value = 1
        uc.UDinterval.Value = 1
        Using d As New Dialogs()
            uc.btnOK.PerformClick()
            Assert.Equal({"The rows supposed to be selected based on interval must be less than 10,000 rows."}, d.Seen)
        End Using
        Assert.Equal("$A$1:$A$30000", Selected())
    End Sub

    ''' <summary>Sets criterion row i (made with the pane's Add button when needed): operator, value, connector.</summary>
    Private Shared Sub Criterion(uc As UCselectspecificcells, i As Integer, op As Integer, value As String, Optional connector As Integer = 0)
        ' Only the first criterion row exists at first, so each later index presses Add once. The
        ' caller must go in index order. The first row has no connector box, so only rows after it
        ' set boxes(0). The operator is always the last combo box.
        If i >= uc.criteriaHost.Controls.Count Then uc.btnAdd.PerformClick()
        Dim row = uc.criteriaHost.Controls(i)
        Dim boxes = row.Controls.OfType(Of ComboBox)().ToList()
        If i > 0 Then boxes(0).SelectedIndex = connector
        boxes.Last().SelectedIndex = op
        row.Controls.OfType(Of TextBox)().Single().Text = value
    End Sub

    ''' <summary>
    ''' Values 5, 12, 7 and 20 with operator 2 on "6" and operator 4 on "15" joined by connector 0:
    ''' 5 fails the first criterion and 20 the second. That leaves 12 and 7, so the pane reports 2
    ''' matches and selects A2:A3.
    ''' </summary>
    <Fact>
    Public Sub SelectSpecificCellsSelectsTheCellsMeetingAllCriteria()
        Dim ws = NewSheet({5, "a"}, {12, "b"}, {7, "c"}, {20, "d"})
        ws.Range("A1:A4").Select()
        Dim uc = Open(New UCselectspecificcells)
        Criterion(uc, 0, 2, "6")
        Criterion(uc, 1, 4, "15")
        uc.chkSelectEntireRow.Checked = False
        Using d As New Dialogs()
            uc.btnOK.PerformClick()
            Assert.Equal({"2 matched cell(s)"}, d.Seen)
        End Using
        Assert.Equal("$A$2:$A$3", Selected())
    End Sub

    ''' <summary>
    ''' With connector 1 either criterion suffices. Apple matches the first, and plum matches
    ''' operator 6 on "pl". Pear matches neither, so entire rows 1 and 3 are selected.
    ''' </summary>
    <Fact>
    Public Sub SelectSpecificCellsWithOrAndEntireRowSelectsTheRows()
        Dim ws = NewSheet({"apple"}, {"pear"}, {"plum"})
        ws.Range("A1:A3").Select()
        Dim uc = Open(New UCselectspecificcells)
        Criterion(uc, 0, 0, "apple")
        Criterion(uc, 1, 6, "pl", 1)
        uc.chkSelectEntireRow.Checked = True
        Using d As New Dialogs()
            uc.btnOK.PerformClick()
        End Using
        Assert.Equal("$1:$1,$3:$3", Selected())
    End Sub

    ''' <summary>
    ''' The selection has two areas. A1, C1 and C2 hold "x", and A2 holds "y", so three matches must
    ''' be counted and selected across both areas.
    ''' </summary>
    <Fact>
    Public Sub SelectSpecificCellsScansEveryAreaOfTheSelection()
        Dim ws = NewSheet({"x", Nothing, "x"}, {"y", Nothing, "x"})
        ws.Range("A1:A2,C1:C2").Select()
        Dim uc = Open(New UCselectspecificcells)
        Criterion(uc, 0, 0, "x")
        uc.chkSelectEntireRow.Checked = False
        Using d As New Dialogs()
            uc.btnOK.PerformClick()
            Assert.Equal({"3 matched cell(s)"}, d.Seen)
        End Using
        Assert.Equal("$A$1,$C$1:$C$2", Selected())
    End Sub

    ''' <summary>
    ''' With operator 4 on "10", 5 qualifies and 12 does not. The error cell in A2 must be skipped
    ''' rather than stop the scan, so only A1 is selected.
    ''' </summary>
    <Fact>
    Public Sub SelectSpecificCellsLeavesErrorCellsOutOfANumericComparison()
        Dim ws = NewSheet({5}, {"=1/0"}, {12})
        ws.Range("A1:A3").Select()
        Dim uc = Open(New UCselectspecificcells)
        Criterion(uc, 0, 4, "10")
        uc.chkSelectEntireRow.Checked = False
        Using d As New Dialogs()
            uc.btnOK.PerformClick()
        End Using
        Assert.Equal("$A$1", Selected())
    End Sub

    ''' <summary>
    ''' An empty value in the only criterion must stop the run with one prompt.
    ''' </summary>
    <Fact>
    Public Sub SelectSpecificCellsWithAnEmptyCriterionSaysFillInCriteria()
        Dim ws = NewSheet({1})
        ws.Range("A1").Select()
        Dim uc = Open(New UCselectspecificcells)
        Criterion(uc, 0, 0, "")
        Using d As New Dialogs()
            uc.btnOK.PerformClick()
            Assert.Equal({"Fill in criteria"}, d.Seen)
        End Using
    End Sub

    ''' <summary>
    ''' A single criterion of "9" against 1 and 2 matches nothing, which must be reported rather
    ''' than leaving an empty selection.
    ''' </summary>
    <Fact>
    Public Sub SelectSpecificCellsWithNoMatchSaysSo()
        Dim ws = NewSheet({1}, {2})
        ws.Range("A1:A2").Select()
        Dim uc = Open(New UCselectspecificcells)
        Criterion(uc, 0, 0, "9")
        Using d As New Dialogs()
            uc.btnOK.PerformClick()
            Assert.Equal({"No cells matched your criteria"}, d.Seen)
        End Using
    End Sub

    ''' <summary>
    ''' Filling down from values copies the nearest value above into each blank. In A, 1 fills A2
    ''' and 3 fills A4. In B, "x" fills B2 and B3, and "y" stays.
    ''' </summary>
    <Fact>
    Public Sub FillBlankCellsCopiesTheValueAboveDownward()
        Dim ws = NewSheet({1, "x"}, {Nothing, Nothing}, {3, Nothing}, {Nothing, "y"})
        ws.Range("A1:B4").Select()
        Dim uc = Open(New UCfillblankcells)
        uc.rBasedonValues.Checked = True
        uc.rDown.Checked = True
        uc.chkbackupsheet.Checked = False
        uc.btninsert.PerformClick()
        Assert.Equal(New Object() {1.0, 1.0, 3.0, 3.0}, Col(ws, "A1:A4"))
        Assert.Equal(New Object() {"x", "x", "x", "y"}, Col(ws, "B1:B4"))
    End Sub

    <Fact>
    Public Sub FillBlankCellsWithLinearValuesFillsTheSeries()
        Dim ws = NewSheet({2, 2, 10}, {Nothing}, {Nothing, 0, "=1/0"}, {8}, {Nothing, 10})
        ws.Range("A1:C5").Select()
        Dim uc = Open(New UCfillblankcells)
        uc.rLinearValues.Checked = True
        uc.rToptoBottom.Checked = True
        uc.chkbackupsheet.Checked = False
        uc.btninsert.PerformClick()
        ' Column A has 2 at row 1 and 8 at row 4, so the two blanks between take steps of (8 - 2)
        ' / 3 = 2, giving 4 and 6. The trailing blank A5 is asserted as 9.
        Assert.Equal(New Object() {2.0, 4.0, 6.0, 8.0, 9.0}, Col(ws, "A1:A5"))
        ' A 0 is a value: it ends one gap and starts the next.
        Assert.Equal(New Object() {2.0, 1.0, 0.0, 5.0, 10.0}, Col(ws, "B1:B5"))
        ' An error cell is no number: it neither closes nor starts a series.
        Assert.Equal(New Object() {10.0, Nothing, -2146826281, Nothing, Nothing}, Col(ws, "C1:C5"))
    End Sub

    ''' <summary>
    ''' B1 and A2 are the only blanks in A1:B2, so both take the typed text while 1 and 2 stay.
    ''' </summary>
    <Fact>
    Public Sub FillBlankCellsWithAFixedValueFillsEveryBlank()
        Dim ws = NewSheet({1, Nothing}, {Nothing, 2})
        ws.Range("A1:B2").Select()
        Dim uc = Open(New UCfillblankcells)
        uc.rFixedValue.Checked = True
        uc.txtFixedValue.Text = "n/a"
        uc.chkbackupsheet.Checked = False
        uc.btninsert.PerformClick()
        Assert.Equal(New Object() {1.0, "n/a", "n/a", 2.0}, Col(ws, "A1:B2"))
    End Sub

    ''' <summary>
    ''' An empty fixed value must be refused with one message before anything is written.
    ''' </summary>
    <Fact>
    Public Sub FillBlankCellsWithAnEmptyFixedValueSaysItIsMissing()
        Dim ws = NewSheet({1, Nothing})
        ws.Range("A1:B1").Select()
        Dim uc = Open(New UCfillblankcells)
        uc.rFixedValue.Checked = True
        uc.txtFixedValue.Text = ""
        Using d As New Dialogs()
            uc.btninsert.PerformClick()
            Assert.Equal({"-Filled value is missing."}, d.Seen)
        End Using
    End Sub

    ''' <summary>
    ''' The selection C1:C3 has no value at all, so no fill rule has a source.
    ''' </summary>
    <Fact>
    Public Sub FillBlankCellsOnBlankCellsSaysTheyCannotAllBeBlank()
        Dim ws = NewSheet({1})
        ws.Range("C1:C3").Select()
        Dim uc = Open(New UCfillblankcells)
        Using d As New Dialogs()
            uc.btninsert.PerformClick()
            Assert.Equal({"-All cells cannot be blank."}, d.Seen)
        End Using
    End Sub

    ''' <summary>
    ''' Backing up asks first, then the workbook must hold a second sheet. ws stays active and gets
    ''' its A2 filled. The second sheet's A2 is still empty.
    ''' </summary>
    <Fact>
    Public Sub FillBlankCellsBacksUpTheSheetWhenAsked()
        Dim ws = NewSheet({1}, {Nothing}, {3})
        ws.Range("A1:A3").Select()
        Dim uc = Open(New UCfillblankcells)
        uc.rBasedonValues.Checked = True
        uc.rDown.Checked = True
        uc.chkbackupsheet.Checked = True
        Using d As New Dialogs()
            uc.btninsert.PerformClick()
            Assert.Equal({"Do you want to backup your sheet before?"}, d.Seen)
        End Using
        Dim wb = Host.Application.ActiveWorkbook
        Assert.Equal(2, wb.Worksheets.Count)
        Assert.Same(ws, Host.Application.ActiveSheet)
        Assert.Equal(1.0, ws.Range("A2").Value)
        Assert.Null(CType(wb.Worksheets(2), Excel.Worksheet).Range("A2").Value)
    End Sub

    ''' <summary>
    ''' After every 2 data rows one blank row goes in: 1, 2, blank, 3, 4, blank, and 5 moves down to
    ''' row 7.
    ''' </summary>
    <Fact>
    Public Sub InsertEmptyPutsBlankRowsAfterEveryGroup()
        Dim ws = NewSheet({1}, {2}, {3}, {4}, {5})
        ws.Range("A1:A5").Select()
        Dim uc = Open(New UCinsertempty)
        uc.rrows.Checked = True
        uc.UDinterval.Value = 2
        uc.UDrows.Value = 1
        uc.btninsert.PerformClick()
        Assert.Equal(New Object() {1.0, 2.0, Nothing, 3.0, 4.0, Nothing, 5.0}, Col(ws, "A1:A7"))
    End Sub

    ''' <summary>
    ''' Each single column is followed by 2 blank columns, so 2 and 3 land in D1 and G1.
    ''' </summary>
    <Fact>
    Public Sub InsertEmptyPutsBlankColumnsAfterEveryGroup()
        Dim ws = NewSheet({1, 2, 3})
        ws.Range("A1:C1").Select()
        Dim uc = Open(New UCinsertempty)
        uc.rcolumns.Checked = True
        uc.UDinterval.Value = 1
        uc.UDrows.Value = 2
        uc.btninsert.PerformClick()
        Assert.Equal(New Object() {1.0, Nothing, Nothing, 2.0, Nothing, Nothing, 3.0}, Col(ws, "A1:G1"))
    End Sub

    ''' <summary>
    ''' The addresses carry book and sheet. With an interval of 2, a copy of the title row goes in
    ''' before c and again after d, so rows 4 and 7 repeat Name/Qty and row 8 stays empty.
    ''' </summary>
    <Fact>
    Public Sub InsertTitleRowsRepeatsTheTitlesAfterEveryGroupOfRows()
        Dim ws = NewSheet({"Name", "Qty"}, {"a", 1}, {"b", 2}, {"c", 3}, {"d", 4})
        Dim uc = Open(New UCinserttitlerows)
        uc.txtTitlesRange.Text = ws.Range("A1:B1").Address(0, 0, Excel.XlReferenceStyle.xlA1, True)
        uc.txtInsertRange.Text = ws.Range("A2:B5").Address(0, 0, Excel.XlReferenceStyle.xlA1, True)
        uc.UDinterval.Value = 2
        uc.btninsert.PerformClick()
        Assert.Equal(New Object() {"Name", "a", "b", "Name", "c", "d", "Name", Nothing}, Col(ws, "A1:A8"))
        Assert.Equal(New Object() {"Qty", 1.0, 2.0, "Qty", 3.0, 4.0, "Qty", Nothing}, Col(ws, "B1:B8"))
    End Sub

    ''' <summary>
    ''' The occupied last row makes the row insertion fail. No titles may be written into the
    ''' existing rows either, so A1:A6 must stay as they were.
    ''' </summary>
    <Fact>
    Public Sub InsertTitleRowsWritesNothingWhenTheRowsCannotBeInserted()
        Dim ws = NewSheet({"Name"}, {"a"}, {"b"}, {"c"}, {"d"})
        ' A value in the sheet's last row: Excel refuses to insert rows that would push it off.
        ws.Cells(1048576, 1).Value = "end"
        Dim uc = Open(New UCinserttitlerows)
        uc.txtTitlesRange.Text = ws.Range("A1").Address(0, 0, Excel.XlReferenceStyle.xlA1, True)
        uc.txtInsertRange.Text = ws.Range("A2:A5").Address(0, 0, Excel.XlReferenceStyle.xlA1, True)
        uc.UDinterval.Value = 2
        uc.btninsert.PerformClick()
        Assert.Equal(New Object() {"Name", "a", "b", "c", "d", Nothing}, Col(ws, "A1:A6"))
    End Sub

    ''' <summary>
    ''' Both missing ranges are reported in a single message, each line starting with "-" and ending
    ''' with CRLF.
    ''' </summary>
    <Fact>
    Public Sub InsertTitleRowsWithoutRangesListsWhatIsMissing()
        NewSheet({"a"})
        Dim uc = Open(New UCinserttitlerows)
        uc.txtTitlesRange.Text = ""
        uc.txtInsertRange.Text = ""
        Using d As New Dialogs()
            uc.btninsert.PerformClick()
            Assert.Equal({"-Titles range is missing." & vbCrLf & "-Insert range is missing." & vbCrLf}, d.Seen)
        End Using
    End Sub

    ''' <summary>
    ''' B:B is a whole column, so the destination is unbounded and must be refused before any
    ''' insertion.
    ''' </summary>
    <Fact>
    Public Sub InsertTitleRowsRefusesAWholeColumnDestination()
        Dim ws = NewSheet({"T"}, {"a"})
        Dim uc = Open(New UCinserttitlerows)
        uc.txtTitlesRange.Text = "A1"
        uc.txtInsertRange.Text = "B:B"
        Using d As New Dialogs()
            uc.btninsert.PerformClick()
            Assert.Equal({"Destination range spans the entire sheet. Please specify a bounded range such as A1:F10000."}, d.Seen)
        End Using
    End Sub

    ''' <summary>
    ''' Under headers, column B (Note) has nothing below its header and is removed. Qty shifts into
    ''' B, C1 becomes empty, and row 3 reads 2, 6.
    ''' </summary>
    <Fact>
    Public Sub DeleteColumnsRemovesTheEmptyColumnsUnderTheirHeaders()
        Dim ws = NewSheet({"Id", "Note", "Qty"}, {1, Nothing, 5}, {2, Nothing, 6})
        ws.Range("A1:C3").Select()
        Dim uc = Open(New UCdelete_columns)
        uc.rbselection.Checked = True
        uc.rbemptycols.Checked = True
        uc.chkWithHeader.Checked = True
        uc.chkbackupsheet.Checked = False
        uc.btnOK.PerformClick()
        Assert.Equal(New Object() {"Id", "Qty", Nothing}, Col(ws, "A1:C1"))
        Assert.Equal(New Object() {2.0, 6.0}, Col(ws, "A3:B3"))
    End Sub

    ''' <summary>
    ''' B has a blank header but a value in B2, so it is not empty and row 2 must keep all three
    ''' values.
    ''' </summary>
    <Fact>
    Public Sub DeleteColumnsUnderHeadersKeepsAColumnWithABlankHeaderAndAValue()
        Dim ws = NewSheet({"Id", Nothing, "Qty"}, {1, "late", 5}, {2, Nothing, 6})
        ws.Range("A1:C3").Select()
        Dim uc = Open(New UCdelete_columns)
        uc.rbselection.Checked = True
        uc.rbemptycols.Checked = True
        uc.chkWithHeader.Checked = True
        uc.chkbackupsheet.Checked = False
        uc.btnOK.PerformClick()
        Assert.Equal(New Object() {1.0, "late", 5.0}, Col(ws, "A2:C2"))
    End Sub

    ''' <summary>
    ''' On the whole sheet, columns B and D contain "x" and are removed, which leaves a, b and an
    ''' empty C1.
    ''' </summary>
    <Fact>
    Public Sub DeleteColumnsWithASpecifiedValueOnTheWholeSheet()
        Dim ws = NewSheet({"a", "x", "b", "x"}, {1, 2, 3, 4})
        ws.Range("A1").Select()
        Dim uc = Open(New UCdelete_columns)
        uc.rbcurrentsheet.Checked = True
        uc.rbspecifiedvalue.Checked = True
        uc.txtspecifiedvalue.Text = "x"
        uc.chkbackupsheet.Checked = False
        uc.btnOK.PerformClick()
        Assert.Equal(New Object() {"a", "b", Nothing}, Col(ws, "A1:C1"))
    End Sub

    ''' <summary>
    ''' Ignoring headers, A (1, 3) and B (1, 3) are identical and C (2, 3) is not. The later copy,
    ''' B, goes, so the headers read h1, h3.
    ''' </summary>
    <Fact>
    Public Sub DeleteColumnsKeepsTheFirstOfIdenticalColumns()
        Dim ws = NewSheet({"h1", "h2", "h3"}, {1, 1, 2}, {3, 3, 3})
        ws.Range("A1:C3").Select()
        Dim uc = Open(New UCdelete_columns)
        uc.rbselection.Checked = True
        uc.rbidenticalcols.Checked = True
        uc.chkIdentiaclIgnoreHeaders.Checked = True
        uc.chkbackupsheet.Checked = False
        uc.btnOK.PerformClick()
        Assert.Equal(New Object() {"h1", "h3", Nothing}, Col(ws, "A1:C1"))
    End Sub

    ''' <summary>
    ''' Hidden column B is deleted, so C's "c" moves into B1. The column now at B must be visible.
    ''' </summary>
    <Fact>
    Public Sub DeleteColumnsRemovesHiddenColumns()
        Dim ws = NewSheet({"a", "b", "c"})
        ws.Range("B:B").EntireColumn.Hidden = True
        ws.Range("A1:C1").Select()
        Dim uc = Open(New UCdelete_columns)
        uc.rbselection.Checked = True
        uc.rbhiddencolumns.Checked = True
        uc.chkbackupsheet.Checked = False
        uc.btnOK.PerformClick()
        Assert.Equal(New Object() {"a", "c"}, Col(ws, "A1:B1"))
        Assert.False(CBool(ws.Range("B1").EntireColumn.Hidden))
    End Sub

    ''' <summary>
    ''' Trimming ends and collapsing inner runs turns "  hello   world " into "hello world", and
    ''' proper case makes it "Hello World". The number 12 must pass through unchanged.
    ''' </summary>
    <Fact>
    Public Sub DataCleaningTrimsAndChangesCase()
        Dim ws = NewSheet({"  hello   world "}, {"ALREADY clean"}, {12})
        ws.Range("A1:A3").Select()
        Dim uc = Open(New UCdatacleaning)
        uc.chktrim.Checked = True
        uc.chktrimleadingtrailing.Checked = True
        uc.chkremoveexcessspaces.Checked = True
        uc.chkchangecase.Checked = True
        uc.rpropercase.Checked = True
        uc.chkConvert.Checked = False
        uc.chkbackupsheet.Checked = False
        uc.btnOK.PerformClick()
        Assert.Equal(New Object() {"Hello World", "Already Clean", 12.0}, Col(ws, "A1:A3"))
    End Sub

    ''' <summary>
    ''' A1 is text-formatted, so " 42 " stays text until trimmed and converted to the number 42. The
    ''' second run keeps text-to-numbers ticked and adds number-to-text, and both cells are expected
    ''' back as text.
    ''' </summary>
    <Fact>
    Public Sub DataCleaningConvertsTextToNumbersAndBack()
        Dim ws = NewSheet({" 42 "}, {7.5})
        ws.Range("A1").NumberFormat = "@"
        ws.Range("A1:A2").Select()
        Dim uc = Open(New UCdatacleaning)
        uc.chktrim.Checked = True
        uc.chkchangecase.Checked = False
        uc.chkConvert.Checked = True
        uc.chktexttonumbers.Checked = True
        uc.chkbackupsheet.Checked = False
        uc.btnOK.PerformClick()
        Assert.Equal(42.0, ws.Range("A1").Value)
        uc.chknumbertotext.Checked = True
        uc.btnOK.PerformClick()
        Assert.Equal(New Object() {"42", "7.5"}, Col(ws, "A1:A2"))
    End Sub

    ''' <summary>
    ''' With all three option groups off there is nothing to do, so the pane asks for one.
    ''' </summary>
    <Fact>
    Public Sub DataCleaningWithNoOptionAsksForOne()
        Dim ws = NewSheet({"a"})
        ws.Range("A1").Select()
        Dim uc = Open(New UCdatacleaning)
        uc.chktrim.Checked = False
        uc.chkchangecase.Checked = False
        uc.chkConvert.Checked = False
        Using d As New Dialogs()
            uc.btnOK.PerformClick()
            Assert.Equal({"-Please check at least one of the options."}, d.Seen)
        End Using
    End Sub

    ''' <summary>
    ''' The selection C1:C2 is blank, so cleaning stops with the non-blank message.
    ''' </summary>
    <Fact>
    Public Sub DataCleaningOnBlankCellsSaysPleaseSelectNonBlank()
        Dim ws = NewSheet({"a"})
        ws.Range("C1:C2").Select()
        Dim uc = Open(New UCdatacleaning)
        uc.chktrim.Checked = True
        Using d As New Dialogs()
            uc.btnOK.PerformClick()
            Assert.Equal({"-Please select NON-Blank cells."}, d.Seen)
        End Using
    End Sub

    ''' <summary>
    ''' On a protected sheet the pane must report the protection and leave A1's spaces untouched.
    ''' </summary>
    <Fact>
    Public Sub DataCleaningOnAProtectedSheetSaysUnprotectIt()
        Dim ws = NewSheet({" a "})
        ws.Protect()
        ws.Range("A1").Select()
        Dim uc = Open(New UCdatacleaning)
        uc.chktrim.Checked = True
        uc.chktrimleadingtrailing.Checked = True
        Using d As New Dialogs()
            uc.btnOK.PerformClick()
            Assert.Equal({"This sheet is protected. Please unprotect it, then try again."}, d.Seen)
        End Using
        Assert.Equal(" a ", ws.Range("A1").Value)
    End Sub

    ''' <summary>
    ''' Finds the ribbon button for a stored format by name in Menu4, or Nothing. SingleOrDefault
    ''' throws if two buttons share the name.
    ''' </summary>
    Private Shared Function CellFormatButton(name As String) As Microsoft.Office.Tools.Ribbon.RibbonButton
        Return Globals.Ribbons.Ribbon1.Menu4.Items.OfType(Of Microsoft.Office.Tools.Ribbon.RibbonButton)().SingleOrDefault(Function(b) b.Name = name)
    End Function

    ''' <summary>
    ''' The name is made unique with Ticks so runs do not collide in the registry. The text typed
    ''' carries a space after "Hdr", but the stored name has none. The record holds the name, back
    ''' colour, font, fore colour, size, four style flags, borders and alignment, comma-separated.
    ''' </summary>
    <Fact>
    Public Sub CellFormatAddsEditsAndDeletesANamedFormatAndItsButton()
        Const key As String = "HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\CKA"
        Dim name = "Hdr" & Date.Now.Ticks
        Dim ws = NewSheet({"a"})
        ws.Range("A1:B2").Select()
        Dim uc = Open(New UCcellformat)
        Using d As New Dialogs()
            uc.txtname.Text = "Hdr " & name.Substring(3)
            uc.txtview.BackColor = Drawing.Color.Yellow
            uc.txtview.ForeColor = Drawing.Color.Red
            uc.txtview.Font = New Drawing.Font(uc.txtview.Font.FontFamily, 10, Drawing.FontStyle.Bold)
            uc.txtborders.Text = "All borders"
            uc.txtalign.Text = "Center"
            uc.btnadd.PerformClick()
            Dim record = name & ",Yellow," & uc.txtview.Font.Name & ",Red,10,True,False,False,False,All borders,Center"
            ' The registry value, the button's label and the list entry all hold the same record,
            ' and the button's Tag holds only the name.
            Assert.Equal(record, Microsoft.Win32.Registry.GetValue(key, name, Nothing))
            Assert.Equal(record, CellFormatButton(name).Label)
            Assert.Equal(name, CellFormatButton(name).Tag)
            Assert.Contains(record, uc.ccellscolors.Items.Cast(Of String)())

            ' Without a licence the stored format's button opens the register form and leaves the cells as they are.
            CellFormatButton(name).PerformClick()
            ' B2 is inside the selected A1:B2, so applying the format would have changed its fill.
            Assert.Equal(16777215, Fill(ws, "B2"))

            ' Edit: the selected format is stored again under its name, and its button follows.
            uc.ccellscolors.SelectedItem = record
            ' Only the back colour changes, so the new record is the old one with Yellow swapped
            ' for Green in its second field.
            uc.txtview.BackColor = Drawing.Color.Green
            uc.btnsave.PerformClick()
            record = record.Replace(",Yellow,", ",Green,")
            Assert.Equal(record, Microsoft.Win32.Registry.GetValue(key, name, Nothing))
            Assert.Equal(record, CellFormatButton(name).Label)

            uc.ccellscolors.SelectedItem = record
            uc.btndelete.PerformClick()
            ' Save after a delete has no stored format to write back.
            uc.txtname.Text = "Other"
            uc.btnsave.PerformClick()
            ' The add raised no prompt and the save after the delete raised none either. The only
            ' dialogs are the register form, one save confirmation and one delete confirmation.
            Assert.Equal({"frmregister", "Are you sure you want to save?", "Are you sure you want to delete?"}, d.Seen)
            ' Deleting clears all three places the format lived: the registry value, the ribbon
            ' button and the list entry.
            Assert.Null(Microsoft.Win32.Registry.GetValue(key, name, Nothing))
            Assert.Null(CellFormatButton(name))
            Assert.DoesNotContain(record, uc.ccellscolors.Items.Cast(Of String)())
        End Using
    End Sub

    <Fact>
    Public Sub CellFormatEditKeepsEveryStoredFontStyle()
        Const key As String = "HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\CKA"
        Dim name = "Styles" & Date.Now.Ticks
        NewSheet({"a"})
        Dim uc = Open(New UCcellformat)
        ' A comma culture must not put a comma into a fractional size.
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' Under de-DE, 10.5 would format as "10,5", which adds a field to the comma-separated
        ' record.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Using d As New Dialogs()
                uc.txtname.Text = name
                ' Bold, italic and underline are set, and the stored flags read True, True, False,
                ' True. So the third flag stays False and underline is the fourth.
                uc.txtview.Font = New Drawing.Font(uc.txtview.Font.FontFamily, 10.5, Drawing.FontStyle.Bold Or Drawing.FontStyle.Italic Or Drawing.FontStyle.Underline)
                uc.btnadd.PerformClick()
                ' The new format is taken to be the last list entry.
                uc.ccellscolors.SelectedIndex = uc.ccellscolors.Items.Count - 1
                uc.txtalign.Text = "Right"
                uc.btnsave.PerformClick()
                Assert.EndsWith(",10.5,True,True,False,True,No borders,Right", CStr(Microsoft.Win32.Registry.GetValue(key, name, Nothing)))
                ' Deleting the format here keeps the registry and ribbon free of it for later
                ' runs.
                uc.btndelete.PerformClick()
            End Using
        Finally
            ' The culture is restored in Finally so a failure cannot leave de-DE for other tests.
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    ''' <summary>
    ''' An empty name and a repeated name must each be refused with their own message. The valid
    ''' first add must raise nothing.
    ''' </summary>
    <Fact>
    Public Sub CellFormatRefusesAnEmptyOrUsedName()
        Dim name = "Twice" & Date.Now.Ticks
        NewSheet({"a"})
        Dim uc = Open(New UCcellformat)
        Using d As New Dialogs()
            uc.txtname.Text = ""
            uc.btnadd.PerformClick()
            uc.txtname.Text = name
            uc.btnadd.PerformClick()
            uc.txtname.Text = name
            uc.btnadd.PerformClick()
            Assert.Equal({"Fill in Name", "Name is already used"}, d.Seen)
            uc.ccellscolors.SelectedIndex = uc.ccellscolors.Items.Count - 1
            uc.btndelete.PerformClick()
        End Using
        ' After the one stored entry is deleted, no button may remain. A second button from the
        ' refused add would survive here.
        Assert.Null(CellFormatButton(name))
    End Sub

    <Fact>
    Public Sub InsertEmptyRemembersItsSettingsUntilReset()
        NewSheet({1})
        Dim uc = Open(New UCinsertempty)
        Try
            uc.rcolumns.Checked = True
            uc.UDinterval.Value = 3
            uc.UDrows.Value = 2
            uc.RememberMySettingsToolStripMenuItem.PerformClick()
            Dim again = Open(New UCinsertempty)
            Assert.True(again.rcolumns.Checked)
            ' The up-down values are Decimal, hence the D suffix. A fresh pane must show the
            ' remembered column mode, 3 and 2.
            Assert.Equal({3D, 2D}, {again.UDinterval.Value, again.UDrows.Value})
        Finally
            ' Resetting in Finally keeps remembered settings from leaking into other tests even
            ' when an assertion fails.
            uc.ResetToolStripMenuItem.PerformClick()
        End Try
        Dim fresh = Open(New UCinsertempty)
        ' After reset a new pane falls back to rows with interval 1 and 1 row.
        Assert.True(fresh.rrows.Checked)
        Assert.Equal({1D, 1D}, {fresh.UDinterval.Value, fresh.UDrows.Value})
    End Sub

    <Fact>
    Public Sub InsertTitleRowsPickerStoresTheChosenRangeWithItsBookAndSheet()
        Dim ws = NewSheet({"Name", "Qty"})
        ws.Range("A1:B1").Select()
        Dim uc = Open(New UCinserttitlerows)
        uc.txtTitlesRange.Text = ""
        ' The replacement handler returns the offered default unchanged. This acts as a user
        ' accepting the picker's suggestion, which is the current selection A1:B1.
        Excel.Application.InputBoxHandler = Function(prompt, title, def, type) def
        Try
            uc.btnselect1.PerformClick()
        Finally
            ' The handler is cleared in Finally so later tests do not inherit it.
            Excel.Application.InputBoxHandler = Nothing
        End Try
        ' The picked range is stored as its external address, which begins with the bracketed book
        ' name and then the sheet.
        Assert.Equal(ws.Range("A1:B1").Address(0, 0, Excel.XlReferenceStyle.xlA1, True), uc.txtTitlesRange.Text)
        Assert.StartsWith("[", uc.txtTitlesRange.Text)
    End Sub

    <Fact>
    Public Sub DuplicatesRemembersTheChosenMode()
        NewSheet({"a"})
        Dim uc = Open(New UCduplicatesformat)
        Try
            uc.rmatchedformulas.Checked = True
            uc.RememberMySettingsToolStripMenuItem.PerformClick()
            Assert.True(Open(New UCduplicatesformat).rmatchedformulas.Checked)
        Finally
            uc.ResetToolStripMenuItem.PerformClick()
        End Try
        ' After reset a new duplicates pane starts in value mode again.
        Assert.True(Open(New UCduplicatesformat).rmatchedvalues.Checked)
    End Sub
End Class
