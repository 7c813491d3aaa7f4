Imports System.Reflection
Imports Dose_for_Excel
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' The tool panes: barcode, date picker, random data, check boxes, option buttons,
''' functions and formula helper. Each pane is made as its ribbon handler makes it, its controls are
''' set, its button is pressed, and the sheet is read.
''' </summary>
Public Class ToolPaneTests

    ''' <summary>Presses the button and answers each message box, returning their texts.</summary>
    Private Shared Function Press(b As Button) As String()
        ' The Dialogs scope is opened before the click so every message box the click raises is
        ' answered and recorded; Seen is copied to an array inside the Using block, while the
        ' scope is still open.
        Using d As New Dialogs()
            b.PerformClick()
            Return d.Seen.ToArray()
        End Using
    End Function

    ''' <summary>A click on a day of the month calendar.</summary>
    Private Shared Sub PickDay(cal As MonthCalendar, d As Date)
        ' OnDateSelected is protected on MonthCalendar, so it is reached by reflection and given a
        ' range whose start and end are both d, which raises DateSelected as a click on that one
        ' day would.
        GetType(MonthCalendar).GetMethod("OnDateSelected", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(cal, {New DateRangeEventArgs(d, d)})
    End Sub

    ' ---- Insert Barcode ----

    <Fact>
    Public Sub BarcodePlacesAPictureOnEachResultCell()
        ' NewSheet takes one array per row, so "A-100" goes to A1 and "B-200" to A2, which is the
        ' source range A1:A2 set below.
        Dim ws = NewSheet({"A-100"}, {"B-200"})
        Dim uc = Open(New UCBarcode)
        uc.txtSourceRange.Text = "A1:A2"
        uc.txtDestinationRange.Text = "C1"
        uc.cmbBarcodeType.SelectedItem = "Code128"
        uc.chkShowText.Checked = False
        ' Press returns every message shown during the click, so comparing with a one-item array
        ' also proves no other message appeared.
        Assert.Equal({"Barcodes generated successfully!"}, Press(uc.btnGenerate))
        Assert.Equal(2, ws.Shapes.Count)
        ' Each picture sits 2 points in from its result cell's top-left corner; the second source
        ' value goes one row down, to C2, so shape 2 is measured against C2's top.
        Assert.Equal(CDbl(ws.Range("C2").Top) + 2, CDbl(ws.Shapes.Item(2).Top))
        Assert.Equal(CDbl(ws.Range("C1").Left) + 2, CDbl(ws.Shapes.Item(1).Left))
        ' The result row is made at least 60 points tall to hold the picture.
        Assert.True(CDbl(ws.Range("C1").RowHeight) >= 60)
    End Sub

    <Fact>
    Public Sub BarcodesInNeighbouringColumnsStayInsideTheirOwnColumn()
        ' One row with two values: the source runs across A1:B1, so the results go across from D1
        ' to E1.
        Dim ws = NewSheet({"A-100", "B-200"})
        Dim uc = Open(New UCBarcode)
        uc.txtSourceRange.Text = "A1:B1"
        uc.txtDestinationRange.Text = "D1"
        uc.cmbBarcodeType.SelectedItem = "Code128"
        ' With a width of 150 the first picture's right edge, Left + Width, must still not pass
        ' the left edge of E1, where the second barcode belongs.
        uc.nudWidth.Value = 150
        uc.chkShowText.Checked = False
        Assert.Equal({"Barcodes generated successfully!"}, Press(uc.btnGenerate))
        Dim first = ws.Shapes.Item(1)
        Assert.Equal(CDbl(ws.Range("D1").Left) + 2, CDbl(first.Left))
        Assert.True(first.Left + first.Width <= CDbl(ws.Range("E1").Left))
    End Sub

    <Fact>
    Public Sub BarcodeWithAnEmptySourceSaysSpecifySource()
        ' An empty source box is refused with one message before anything is drawn.
        NewSheet({"1"})
        Dim uc = Open(New UCBarcode)
        uc.txtSourceRange.Text = ""
        uc.txtDestinationRange.Text = "C1"
        Assert.Equal({"Please specify source range."}, Press(uc.btnGenerate))
    End Sub

    <Fact>
    Public Sub BarcodeEan13RepairAddsTheCheckDigitAndTooShortWritesTheFailure()
        ' The first value has 12 digits and the second has 5. A3 is the first result cell, so the
        ' first value's results go in column A and the second value's in column B.
        Dim ws = NewSheet({"400638133393", "12345"})
        Dim uc = Open(New UCBarcode)
        uc.txtSourceRange.Text = "A1:B1"
        uc.txtDestinationRange.Text = "A3"
        uc.cmbBarcodeType.SelectedItem = "EAN13"
        ' Verification is switched off, so both values go to generation, and the short one ends up
        ' as text in its own result cell.
        uc.rbDoNotVerify.Checked = True
        Press(uc.btnGenerate)
        ' The 12 digits get check digit 1 and a picture; 5 digits are refused by the encoder.
        Assert.Equal("4006381333931", CStr(ws.Range("A4").Value))
        Assert.Equal("EAN-13 generation failed (needs 12-13 digits): 12345 (Length: 5)", CStr(ws.Range("B3").Value))
        ' Only the valid value produces a picture, so exactly one shape is on the sheet.
        Assert.Equal(1, ws.Shapes.Count)
    End Sub

    ' ---- Date Picker ----

    <Fact>
    Public Sub CalendarWritesThePickedDayIntoTheVisibleSelectedCells()
        Dim ws = NewSheet()
        ' Hiding row 2 inside the A1:A3 selection shows that only visible cells receive the date.
        ws.Range("A2").EntireRow.Hidden = True
        ws.Range("A1:A3").Select()
        Dim uc = Open(New UCcalendar)
        ' myCustomTaskPane is set to the pane Open just added, which is the last item in
        ' CustomTaskPanes.
        myCustomTaskPane = Globals.ThisAddIn.CustomTaskPanes(Globals.ThisAddIn.CustomTaskPanes.Count - 1)
        uc.txtformat.Text = "yyyy-MM-dd"
        PickDay(uc.MonthCalendar1, New Date(2024, 3, 5))
        Assert.Equal(New Date(2024, 3, 5), CDate(ws.Range("A1").Value))
        Assert.Equal(New Date(2024, 3, 5), CDate(ws.Range("A3").Value))
        ' The format text typed in txtformat is applied as the cell's NumberFormat.
        Assert.Equal("yyyy-MM-dd", ws.Range("A3").NumberFormat)
        ' Hidden A2 is skipped and stays empty.
        Assert.Null(ws.Range("A2").Value)
        ' One selected cell is the only cell written, though Excel's SpecialCells on one cell
        ' looks at the whole used range.
        ws.Range("B1").Value = "keep"
        ws.Range("A1").Select()
        PickDay(uc.MonthCalendar1, New Date(2024, 3, 6))
        Assert.Equal(New Date(2024, 3, 6), CDate(ws.Range("A1").Value))
        ' B1 keeps "keep" and A3 keeps the first date, so the second pick wrote to A1 alone.
        Assert.Equal({"keep", New Date(2024, 3, 5)}, {ws.Range("B1").Value, CDate(ws.Range("A3").Value)})
    End Sub

    <Fact>
    Public Sub CalendarWithATimeFormatAddsTheTimeOfDay()
        Dim ws = NewSheet()
        ws.Range("B1").Select()
        Dim uc = Open(New UCcalendar)
        ' The format includes H:mm:ss, so the written value carries the current time of day on the
        ' picked date.
        uc.txtformat.Text = "yyyy-MMM-dd H:mm:ss"
        PickDay(uc.MonthCalendar1, New Date(2024, 3, 5))
        Dim v = CDate(ws.Range("B1").Value)
        Assert.Equal(New Date(2024, 3, 5), v.Date)
        ' late is the number of seconds from the written time to now. For example, a value written
        ' at 23:59:50 and checked at 00:00:05 gives −86385, and adding 86400 gives 15, which is
        ' inside the 60-second window.
        Dim late = (Now.TimeOfDay - v.TimeOfDay).TotalSeconds
        If late < 0 Then late += 86400 ' the clock passed midnight
        Assert.InRange(late, 0, 60)
    End Sub

    <Fact>
    Public Sub CalendarOnAHugeSelectionSaysSelectASmallerRange()
        Dim ws = NewSheet()
        ' Five whole columns count as a huge selection, so the pick is refused with one message
        ' and A1 stays empty.
        ws.Range("A:E").Select()
        Dim uc = Open(New UCcalendar)
        ' No button is pressed here, so Dialogs wraps the PickDay call directly rather than going
        ' through Press.
        Using d As New Dialogs()
            PickDay(uc.MonthCalendar1, New Date(2024, 3, 5))
            Assert.Equal({"-You selected a huge range, Please select a smaller range."}, d.Seen)
        End Using
        Assert.Null(ws.Range("A1").Value)
    End Sub

    <Fact>
    Public Sub CalendarOnTheWholeSheetSaysSelectASmallerRange()
        Dim ws = NewSheet()
        ' Selecting every cell of the sheet is refused in the same way as whole columns.
        ws.Cells.Select()
        Dim uc = Open(New UCcalendar)
        Using d As New Dialogs()
            PickDay(uc.MonthCalendar1, New Date(2024, 3, 5))
            Assert.Equal({"-You selected a huge range, Please select a smaller range."}, d.Seen)
        End Using
        Assert.Null(ws.Range("A1").Value)
    End Sub

    ' ---- Insert Random Data ----

    <Fact>
    Public Sub RandomIntegersFillTheSelectionWithinTheBounds()
        Dim ws = NewSheet()
        ws.Range("A1:C4").Select()
        Dim uc = Open(New UCrandomgenerator)
        uc.rbinteger.Checked = True
        uc.chkunique.Checked = False
        uc.UDintegerfrom.Value = 6
        ' The bounds are entered reversed, from 6 down to 1; the checks below still expect every
        ' value between 1 and 6, so the order of the two bounds does not matter.
        uc.UDintegerto.Value = 1
        uc.btnok.PerformClick()
        For Each c As Excel.Range In ws.Range("A1:C4")
            Dim v = CDbl(c.Value)
            ' Math.Floor equal to the value means a whole number; the message names the cell
            ' address and value if a check fails.
            Assert.True(v >= 1 AndAlso v <= 6 AndAlso v = Math.Floor(v), c.Address & "=" & v)
        Next
        ' D1 lies outside the selection and must stay empty.
        Assert.Null(ws.Range("D1").Value)
    End Sub

    <Fact>
    Public Sub RandomUniqueIntegersAreAPermutation()
        Dim ws = NewSheet()
        ws.Range("A1:C3").Select()
        Dim uc = Open(New UCrandomgenerator)
        uc.rbinteger.Checked = True
        uc.chkunique.Checked = True
        uc.UDintegerfrom.Value = 1
        uc.UDintegerto.Value = 9
        uc.btnok.PerformClick()
        ' Nine cells with unique values drawn from 1..9 must use each number exactly once, so the
        ' sorted values equal 1 through 9.
        Dim vals = ws.Range("A1:C3").Cast(Of Excel.Range)().Select(Function(c) CInt(c.Value)).OrderBy(Function(v) v)
        Assert.Equal(Enumerable.Range(1, 9), vals)
    End Sub

    <Fact>
    Public Sub RandomUniqueDatesStayBetweenFromAndTo()
        Dim ws = NewSheet()
        ws.Range("A1:A3").Select()
        Dim uc = Open(New UCrandomgenerator)
        ' The date tab has its own controls and its own button, btnok2.
        uc.tbcomments.SelectedTab = uc.tbdate
        uc.dpfrom.Value = New Date(2024, 1, 1)
        uc.dpto.Value = New Date(2024, 1, 2)
        ' A two-day span with unique dates over three cells has only two dates to give. One cell
        ' therefore stays empty, so the check drops Nothing and expects exactly the two dates.
        uc.chkunique1.Checked = True
        uc.btnok2.PerformClick()
        Dim vals = {ws.Range("A1").Value, ws.Range("A2").Value, ws.Range("A3").Value}
        Assert.Equal({New Date(2024, 1, 1), New Date(2024, 1, 2)}, vals.Where(Function(v) v IsNot Nothing).Select(Function(v) CDate(v)).OrderBy(Function(v) v))
    End Sub

    <Fact>
    Public Sub RandomStringsWithoutACharacterSetSaySelectOne()
        Dim ws = NewSheet()
        ws.Range("A1:A3").Select()
        Dim uc = Open(New UCrandomgenerator)
        uc.tbcomments.SelectedTab = uc.tbstring
        uc.chkAZupper.Checked = False
        uc.chkazlower.Checked = False
        uc.chkspace.Checked = False
        uc.chk09.Checked = False
        uc.chksymbols.Checked = False
        ' With all five character sets cleared, generation is refused with this message.
        Assert.Equal({"Please select at least one character type."}, Press(uc.btnok1))
        uc.chk09.Checked = True
        uc.UDstringlength.Value = 4
        uc.btnok1.PerformClick()
        ' Like Excel, the cell takes "0649" as the number 649.
        Assert.Matches("^[0-9]{1,4}$", CStr(ws.Range("A3").Value))
    End Sub

    <Fact>
    Public Sub RandomBooleansAndCustomListsUseTheirWords()
        ' The column holds red, green, red, and A1:A3 is selected so that btninsertlist builds a
        ' list from those cells.
        Dim ws = NewSheet({"red"}, {"green"}, {"red"})
        ws.Range("A1:A3").Select()
        Dim uc = Open(New UCrandomgenerator)
        uc.tbcomments.SelectedTab = uc.tbcustomlist
        ' A SelectedIndex of −1 leaves no list chosen, so btnok4 refuses with a message.
        uc.lcustom.SelectedIndex = -1
        Assert.Equal({"Please select a list"}, Press(uc.btnok4))
        uc.btninsertlist.PerformClick()
        ' The repeated "red" is dropped and the remaining values are joined with commas in
        ' first-seen order, giving "red,green" as the newest list.
        Assert.Equal("red,green", uc.lcustom.Items(uc.lcustom.Items.Count - 1))
        uc.lcustom.SelectedIndex = uc.lcustom.Items.Count - 1
        ' B1:B4 has more cells than the list has words, so words repeat; each cell must still hold
        ' one of them.
        ws.Range("B1:B4").Select()
        uc.btnok4.PerformClick()
        Assert.All(ws.Range("B1:B4").Cast(Of Excel.Range)(), Sub(c) Assert.Contains(CStr(c.Value), {"red", "green"}))
        ' The list added above is deleted again before the boolean tab is used.
        uc.btndeletelist.PerformClick()
        uc.tbcomments.SelectedTab = uc.tbboolean
        ' The "YES / NO" choice writes only the words YES and NO.
        uc.cboolean.Text = "YES / NO"
        ws.Range("C1:C4").Select()
        uc.btnok3.PerformClick()
        Assert.All(ws.Range("C1:C4").Cast(Of Excel.Range)(), Sub(c) Assert.Contains(CStr(c.Value), {"YES", "NO"}))
    End Sub

    ' ---- Check boxes and option buttons ----

    <Fact>
    Public Sub CheckBoxesTakeTheCellTextAndGiveItBackOnDelete()
        Dim ws = NewSheet({"tea"}, {"milk"})
        ws.Range("A1:A2").Select()
        Dim uc = Open(New UCinsertcheckbox)
        ' CTP_insertchecboxes is set to the pane Open just added, the last one in CustomTaskPanes.
        CTP_insertchecboxes = Globals.ThisAddIn.CustomTaskPanes(Globals.ThisAddIn.CustomTaskPanes.Count - 1)
        uc.chkInsertCheckboxes.Checked = True
        ' In insert mode each cell's text becomes a box caption and the cell is cleared, as the A1
        ' check shows.
        uc.btnok.PerformClick()
        Dim boxes = CType(ws.CheckBoxes(), IEnumerable).Cast(Of Excel.CheckBox)().ToList()
        Assert.Equal({"tea", "milk"}, boxes.Select(Function(b) b.Text))
        ' The second box is anchored at A2, the cell its caption came from.
        Assert.Equal("$A$2", boxes(1).TopLeftCell.Address)
        Assert.Null(ws.Range("A1").Value)
        uc.chkDeleteCheckboxes.Checked = True
        uc.btnok.PerformClick()
        Assert.Empty(CType(ws.CheckBoxes(), IEnumerable).Cast(Of Object)())
        ' Delete mode puts each caption back into the cell under its box.
        Assert.Equal("milk", ws.Range("A2").Value)
    End Sub

    <Fact>
    Public Sub CheckBoxesOnMoreThan5000CellsSaySelectLess()
        Dim ws = NewSheet()
        ' Two columns by 2501 rows is 5002 cells, just over the 5000 limit, so nothing is
        ' inserted.
        ws.Range("A1:B2501").Select()
        Dim uc = Open(New UCinsertcheckbox)
        Assert.Equal({"Please select less than 5000 cells."}, Press(uc.btnok))
        Assert.Empty(CType(ws.CheckBoxes(), IEnumerable).Cast(Of Object)())
    End Sub

    <Fact>
    Public Sub OptionButtonsTakeTheCellTextAndGiveItBackOnDelete()
        ' Here one row and two columns are used, so the buttons sit side by side in A1 and B1.
        Dim ws = NewSheet({"yes", "no"})
        ws.Range("A1:B1").Select()
        Dim uc = Open(New UCinsertoptionbuttons)
        CTP_insertoptionbuttons = Globals.ThisAddIn.CustomTaskPanes(Globals.ThisAddIn.CustomTaskPanes.Count - 1)
        uc.chkInsertOptionbuttons.Checked = True
        uc.btnok.PerformClick()
        Assert.Equal({"yes", "no"}, CType(ws.OptionButtons(), IEnumerable).Cast(Of Excel.OptionButton)().Select(Function(b) b.Text))
        Assert.Null(ws.Range("B1").Value)
        ' Only the buttons in the selection go back to text.
        ws.Range("B1").Select()
        ' Only B1 is selected for the delete, so A1's button remains and A1 stays empty while B1
        ' gets "no" back.
        uc.chkDeleteOptionbuttons.Checked = True
        uc.btnok.PerformClick()
        Assert.Equal({"yes"}, CType(ws.OptionButtons(), IEnumerable).Cast(Of Excel.OptionButton)().Select(Function(b) b.Text))
        Assert.Equal("no", ws.Range("B1").Value)
        Assert.Null(ws.Range("A1").Value)
    End Sub

    <Fact>
    Public Sub CheckBoxesAndOptionButtonsGiveEachCaptionBackToItsOwnCell()
        Dim loaded = Host
        Dim boxes = Open(New UCinsertcheckbox)
        CTP_insertchecboxes = Globals.ThisAddIn.CustomTaskPanes(Globals.ThisAddIn.CustomTaskPanes.Count - 1)
        Dim buttons = Open(New UCinsertoptionbuttons)
        CTP_insertoptionbuttons = Globals.ThisAddIn.CustomTaskPanes(Globals.ThisAddIn.CustomTaskPanes.Count - 1)
        ' Both panes fit the columns before they place or read the controls, which move with their cells.
        For Each p In {(boxes.chkInsertCheckboxes, boxes.chkDeleteCheckboxes, boxes.btnok), (buttons.chkInsertOptionbuttons, buttons.chkDeleteOptionbuttons, buttons.btnok)}
            ' Row 1 is empty, and rows 2 and 3 hold a caption in each of columns B and C, giving
            ' four texts in B2:C3.
            Dim ws = NewSheet({Nothing}, {Nothing, "Apples", "Yes"}, {Nothing, "Pears", "No"})
            ws.Range("B2:C3").Select()
            p.Item1.Checked = True
            p.Item3.PerformClick()
            p.Item2.Checked = True
            ' The delete box stays checked, so this press deletes only the controls in column B.
            ws.Range("B2:B3").Select()
            p.Item3.PerformClick()
            ' The expected array runs B2, C2, B3, C3: column B's captions are back, while column
            ' C's cells are still empty.
            Assert.Equal({"Apples", Nothing, "Pears", Nothing}, Col(ws, "B2:C3"))
            ws.Range("B2:C3").Select()
            ' Deleting over the whole block returns column C's captions, and column B keeps its
            ' text.
            p.Item3.PerformClick()
            Assert.Equal({"Apples", "Yes", "Pears", "No"}, Col(ws, "B2:C3"))
        Next
    End Sub

    <Fact>
    Public Sub DeletingCheckBoxesWhileACheckBoxIsSelectedKeepsThemAll()
        Dim ws = NewSheet({"Apples"}, {"Pears"})
        Dim boxes = Open(New UCinsertcheckbox)
        CTP_insertchecboxes = Globals.ThisAddIn.CustomTaskPanes(Globals.ThisAddIn.CustomTaskPanes.Count - 1)
        ws.Range("A1:A2").Select()
        boxes.chkInsertCheckboxes.Checked = True
        boxes.btnok.PerformClick()
        ' Selecting a check box makes the selection a drawing object rather than a range, and the
        ' delete then removes neither box.
        ws.CheckBoxes(1).Select()
        boxes.chkDeleteCheckboxes.Checked = True
        boxes.btnok.PerformClick()
        Assert.Equal(2, ws.CheckBoxes.Count)
    End Sub

    <Fact>
    Public Sub OptionButtonsOnMoreThan5000CellsSaySelectLess()
        Dim ws = NewSheet()
        ws.Range("A1:B2501").Select()
        Dim uc = Open(New UCinsertoptionbuttons)
        ' 5002 cells are again over the limit, this time for option buttons.
        Assert.Equal({"Please select less than 5000 cells."}, Press(uc.btnok))
    End Sub

    ' ---- Functions ----

    <Fact>
    Public Sub FunctionsApplyTheChosenFunctionToTheSelection()
        Dim ws = NewSheet({2}, {"x"}, {3.5})
        ws.Range("A1:A3").Select()
        Dim uc = Open(New UCfunctions)
        CTP_functions = Globals.ThisAddIn.CustomTaskPanes(Globals.ThisAddIn.CustomTaskPanes.Count - 1)
        ' Choosing this function shows one argument box labelled "number:".
        uc.ListBox1.SelectedItem = "multiplication numbers"
        Assert.True(uc.txtarg1.Visible)
        Assert.Equal("number:", uc.lblarg1.Text)
        uc.txtarg1.Text = "10"
        ' Multiplying by 10 turns 2 into 20 and 3.5 into 35, while the text "x" is left as it is.
        uc.btngenerate.PerformClick()
        Assert.Equal(20.0, CDbl(ws.Range("A1").Value))
        Assert.Equal("x", ws.Range("A2").Value)
        Assert.Equal(35.0, CDbl(ws.Range("A3").Value))
        ' Remember my settings with an empty search brings the function and its argument back.
        uc.RememberMySettingsToolStripMenuItem.PerformClick()
        ' A pane opened after the settings are saved starts with the saved function and argument.
        Dim again = Open(New UCfunctions)
        Assert.Equal({"multiplication numbers", "10"}, {CStr(again.ListBox1.SelectedItem), again.txtarg1.Text})
        again.ResetToolStripMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub FunctionsWithoutAFunctionOrArgumentSayWhatIsMissing()
        Dim ws = NewSheet({"abc"})
        ws.Range("A1").Select()
        Dim uc = Open(New UCfunctions)
        uc.ListBox1.SelectedIndex = -1
        Assert.Equal({"Please select a function from the list"}, Press(uc.btngenerate))
        uc.ListBox1.SelectedItem = "LEFT (return digits from left)"
        uc.txtarg1.Text = "two"
        ' "two" is not a number, so it is refused as though the box were empty.
        Assert.Equal({"Please fill input box"}, Press(uc.btngenerate))
        uc.txtarg1.Text = "2"
        ' LEFT with 2 takes the first two characters of "abc", giving "ab".
        uc.btngenerate.PerformClick()
        Assert.Equal("ab", ws.Range("A1").Value)
    End Sub

    ' ---- Formula Helper ----

    <Fact>
    Public Sub FormulaHelperWritesTheRecipeIntoTheResultCell()
        Dim ws = NewSheet({1}, {5}, {7})
        ws.Range("A1").Select()
        Dim uc = Open(New UCformulahelper)
        CTP_formula_helper = Globals.ThisAddIn.CustomTaskPanes(Globals.ThisAddIn.CustomTaskPanes.Count - 1)
        uc.txtsearch.Text = ""
        uc.ListBox1.SelectedItem = "count cells greater than"
        uc.txtarg1.Text = "A1:A3"
        uc.txtarg2.Text = "4"
        uc.txtFormulaCell.Text = "B1"
        uc.btngenerate.PerformClick()
        ' The argument 4 is written as the text ">"&"4". COUNTIF still compares numerically, so 5
        ' and 7 of the values 1, 5 and 7 are counted, giving 2.
        Assert.Equal("=COUNTIF(A1:A3,"">""&""4"")", ws.Range("B1").Formula)
        Assert.Equal(2.0, CDbl(ws.Range("B1").Value))
        ' Remember my settings with an empty search brings the recipe and its arguments back.
        uc.RememberMySettingsToolStripMenuItem.PerformClick()
        Dim again = Open(New UCformulahelper)
        ' The restored pane shows the saved recipe and its second argument.
        Assert.Equal({"count cells greater than", "4"}, {CStr(again.ListBox1.SelectedItem), again.txtarg2.Text})
        again.ResetToolStripMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub FormulaHelperCountsBetweenTypedYears()
        Dim ws = NewSheet({"x"})
        Dim uc = Open(New UCformulahelper)
        uc.txtsearch.Text = ""
        uc.ListBox1.SelectedItem = "count cells between dates"
        uc.txtarg1.Text = "A1:A3"
        uc.txtarg2.Text = "2020"
        uc.txtarg3.Text = "2021"
        uc.txtFormulaCell.Text = "B1"
        ' No message appears. The typed years become DATE(2020,1,1) and DATE(2021,12,31), so both
        ' whole years are covered.
        Assert.Empty(Press(uc.btngenerate))
        Assert.Equal("=COUNTIFS(A1:A3,"">=""&DATE(2020,1,1),A1:A3,""<=""&DATE(2021,12,31))", ws.Range("B1").Formula)
    End Sub

    <Fact>
    Public Sub FormulaHelperShowsAndLabelsTheArgumentsOfTheChosenRecipe()
        NewSheet()
        Dim uc = Open(New UCformulahelper)
        uc.txtsearch.Text = ""
        uc.ListBox1.SelectedItem = "basic INDEX MATCH exact"
        ' One control from each of argument rows 1 to 4 is visible for this recipe, and the third
        ' row is labelled "lookup value:".
        Assert.Equal({True, True, True, True}, {uc.txtarg1.Visible, uc.btnselect2.Visible, uc.chkfixed3.Visible, uc.lblarg4.Visible})
        Assert.Equal("lookup value:", uc.lblarg3.Text)
        uc.ListBox1.SelectedItem = "count cells that are blank"
        ' The blank-cell recipe uses one argument, so the second row's controls are hidden.
        Assert.Equal({True, False, False}, {uc.txtarg1.Visible, uc.txtarg2.Visible, uc.chkfixed2.Visible})
    End Sub

    <Fact>
    Public Sub FormulaHelperSaysWhichArgumentIsMissing()
        Dim ws = NewSheet({1})
        Dim uc = Open(New UCformulahelper)
        uc.txtsearch.Text = ""
        uc.txtFormulaCell.Text = ""
        ' The result cell is checked first, and its absence alone is reported.
        Assert.Equal({"-Result range is missing."}, Press(uc.btngenerate))
        uc.txtFormulaCell.Text = "B1"
        uc.ListBox1.SelectedItem = "count cells between two numbers"
        uc.txtarg1.Text = "A1:A3"
        ' Both missing arguments are reported in one message, one line each ending in CrLf, and no
        ' formula is written to B1.
        Assert.Equal({"-low is missing." & vbCrLf & "-high is missing." & vbCrLf}, Press(uc.btngenerate))
        Assert.Equal("", ws.Range("B1").Formula)
    End Sub

    <Fact>
    Public Sub FormulaHelperFixedBoxSwitchesTheAddressAndTextIsQuoted()
        Dim ws = NewSheet({"a"}, {"b"}, {"a"})
        Dim uc = Open(New UCformulahelper)
        uc.txtsearch.Text = ""
        uc.ListBox1.SelectedItem = "count cells equal to"
        uc.txtarg1.Text = "A1:A3"
        uc.chkfixed1.Checked = True
        ' Checking the fixed box rewrites the address as absolute, with the workbook and sheet
        ' names in front.
        Assert.Equal("[" & ws.Parent.Name & "]" & ws.Name & "!$A$1:$A$3", uc.txtarg1.Text)
        uc.chkfixed1.Checked = False
        ' Unchecking makes the address relative again but keeps the workbook and sheet prefix.
        Assert.Equal("[" & ws.Parent.Name & "]" & ws.Name & "!A1:A3", uc.txtarg1.Text)
        ' The plain address is typed again before generating.
        uc.txtarg1.Text = "A1:A3"
        uc.txtarg2.Text = "a"
        uc.txtFormulaCell.Text = "C1"
        uc.btngenerate.PerformClick()
        ' Text arguments are quoted in the formula, and "a" matches A1 and A3, giving 2.
        Assert.Equal("=COUNTIF(A1:A3,""a"")", ws.Range("C1").Formula)
        Assert.Equal(2.0, CDbl(ws.Range("C1").Value))
    End Sub

    <Fact>
    Public Sub FormulaHelperExampleShowsTheRecipePicture()
        NewSheet()
        Dim uc = Open(New UCformulahelper)
        uc.txtsearch.Text = ""
        ' With no recipe chosen, clicking the example only shows a message.
        uc.ListBox1.SelectedIndex = -1
        Assert.Equal({"Please select a formula"}, ExampleMessages(uc))
        uc.ListBox1.SelectedItem = "weighted average"
        ClickExample(uc)
        ' The picture opens in a new frmpic, the last one in OpenForms, which is closed after the
        ' check.
        Dim frm = Application.OpenForms.OfType(Of frmpic)().Last()
        Assert.NotNull(frm.PictureBox1.Image)
        frm.Close()
    End Sub

    ''' <summary>
    ''' ExampleMessages does what Press does, but for a click on the example label.
    ''' </summary>
    Private Shared Function ExampleMessages(uc As UCformulahelper) As String()
        Using d As New Dialogs()
            ClickExample(uc)
            Return d.Seen.ToArray()
        End Using
    End Function

    ''' <summary>A click on the Example label.</summary>
    Private Shared Sub ClickExample(uc As UCformulahelper)
        ' Label has no PerformClick, so its protected OnClick is invoked by reflection to raise
        ' the Click event.
        GetType(Label).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(uc.lblexample, {EventArgs.Empty})
    End Sub
End Class
