Imports Dose_for_Excel
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' The text panes: each pane is made as its ribbon handler makes it, its controls are
''' set, its button is pressed, and the sheet is read.
''' </summary>
Public Class TextPaneTests

    ' ----- Change Case -----

    <Fact>
    Public Sub ChangeCaseMakesTextCellsProperAndLeavesNumbers()
        ' Row 2 holds a number, so the expected 12.5 shows that numbers pass through unchanged
        ' while "hELLO wORLD" becomes "Hello World".
        Dim ws = NewSheet({"hELLO wORLD"}, {12.5}, {"abc def"})
        ws.Range("A1:A3").Select()
        Dim uc = Open(New UCchangecase)
        uc.chktoprpercase.Checked = True
        ' With backup off, no backup question is expected here; the backup test further down shows
        ' that question when backup is on.
        uc.chkbackupsheet.Checked = False
        uc.btnok.PerformClick()
        Assert.Equal(New Object() {"Hello World", 12.5, "Abc Def"}, Col(ws, "A1:A3"))
    End Sub

    <Fact>
    Public Sub ChangeCaseOnAProtectedSheetGivesItsMessageAndChangesNothing()
        Dim ws = NewSheet({"abc"})
        ' Protect with no arguments locks the sheet without a password, so the pane has to refuse
        ' before it writes anything.
        ws.Protect()
        ws.Range("A1").Select()
        Dim uc = Open(New UCchangecase)
        uc.chktouppercase.Checked = True
        ' The click sits inside the Using block so that the message it raises is the one compared
        ' with d.Seen below.
        Using d As New Dialogs()
            uc.btnok.PerformClick()
            Assert.Equal({"This sheet is protected. Please unprotect it, then try again."}, d.Seen)
        End Using
        ' A1 still holds "abc", so the refusal came before any cell was changed.
        Assert.Equal("abc", ws.Range("A1").Value)
    End Sub

    <Fact>
    Public Sub ChangeCaseWithBackupCopiesTheSheetFirst()
        ' "abc def. ghi" is expected to become "Abc def. Ghi": the first letter of the cell and
        ' the first letter after ". " are capitalized, and the other words are left alone.
        Dim ws = NewSheet({"abc def. ghi"})
        ws.Range("A1").Select()
        Dim uc = Open(New UCchangecase)
        uc.chkcapitalizeeachcell.Checked = True
        uc.chkbackupsheet.Checked = True
        Using d As New Dialogs()
            uc.btnok.PerformClick()
            ' The only expected message is the backup question; the copy asserted below shows that
            ' the backup went ahead after it.
            Assert.Equal({"Do you want to backup your sheet before?"}, d.Seen)
        End Using
        Dim wb = Host.Application.ActiveWorkbook
        Assert.Equal("Abc def. Ghi", ws.Range("A1").Value)
        ' Excel names a copied sheet with " (2)" after the original name, so this finds the
        ' backup, which still holds the text from before the change.
        Assert.Equal("abc def. ghi", CType(wb.Worksheets(ws.Name & " (2)"), Excel.Worksheet).Range("A1").Value)
        ' After the copy is made, the edited sheet has to be active again, and the case change
        ' above landed on ws, not on the copy.
        Assert.Same(ws, Host.Application.ActiveSheet)
    End Sub

    ' ----- Trim Spaces -----

    <Fact>
    Public Sub TrimSpacesShrinksExtraSpacesInTheSelection()
        ' ChrW(160) is a non-breaking space, so "c", NBSP, space, "d" becoming "c d" shows that it
        ' counts as a space and collapses with its neighbour; "  a   b  " loses its ends and
        ' becomes "a b".
        Dim ws = NewSheet({"  a   b  "}, {"c" & ChrW(160) & " d"})
        ws.Range("A1:A2").Select()
        Dim uc = Open(New UCremovespaces)
        uc.rbextra.Checked = True
        uc.rbselection.Checked = True
        uc.chkbackupsheet.Checked = False
        uc.btnOK.PerformClick()
        Assert.Equal(New Object() {"a b", "c d"}, Col(ws, "A1:A2"))
    End Sub

    <Fact>
    Public Sub TrimSpacesOnABlankSelectionGivesItsMessage()
        ' The data is in A1 but C3:C4 is selected, so the selection holds no values.
        Dim ws = NewSheet({" a "})
        ws.Range("C3:C4").Select()
        Dim uc = Open(New UCremovespaces)
        uc.rball.Checked = True
        uc.rbselection.Checked = True
        Using d As New Dialogs()
            uc.btnOK.PerformClick()
            Assert.Equal({"-Please select NON-Blank cells."}, d.Seen)
        End Using
        ' A1 keeps its spaces, so nothing was trimmed once the selection was rejected.
        Assert.Equal(" a ", ws.Range("A1").Value)
    End Sub

    <Fact>
    Public Sub TrimSpacesOnTheCurrentSheetIgnoresTheSelection()
        Dim ws = NewSheet({" a b "}, {" c"})
        ' Only C3 is selected, yet with rbcurrentsheet the cells in A1:A2 are expected to change.
        ws.Range("C3").Select()
        Dim uc = Open(New UCremovespaces)
        uc.rball.Checked = True
        uc.rbcurrentsheet.Checked = True
        uc.chkbackupsheet.Checked = False
        uc.btnOK.PerformClick()
        ' rball takes out every space, so " a b " becomes "ab" and " c" becomes "c".
        Assert.Equal(New Object() {"ab", "c"}, Col(ws, "A1:A2"))
    End Sub

    ' ----- Remove Characters -----

    <Fact>
    Public Sub RemoveCharactersTakesOutDigitsAndTurnsWhatIsLeftIntoNumbers()
        Dim ws = NewSheet({"Item 42 x"}, {"ab12"})
        ws.Range("A1:A2").Select()
        Dim uc = Open(New UCchars_numbers)
        ' Every option except chkchars is cleared, so letter removal is the only step that runs.
        For Each cb In {uc.chknumbers, uc.chkNonNumeric, uc.chkNonAlpha, uc.chkNonPrinting, uc.chkallnoncharsnumbers, uc.chkCustom, uc.chkbackupsheet}
            cb.Checked = False
        Next
        uc.chkchars.Checked = True
        uc.cAlpha.SelectedIndex = 0
        uc.btnremove.PerformClick()
        ' Taking the letters out leaves the digits, and the expected Doubles 42 and 12 show that
        ' the remainder is stored as a number, not as text.
        Assert.Equal(New Object() {42.0, 12.0}, Col(ws, "A1:A2"))
    End Sub

    <Fact>
    Public Sub RemoveNonNumericDropsADecimalMarkThatNoDigitFollows()
        ' In "Rooms 3. and 4." no digit follows either dot, so both dots go and "3 4" stays text;
        ' in ".5" a 5 follows the dot, so the cell becomes 0.5.
        Dim ws = NewSheet({"Rooms 3. and 4."}, {"Dose .5 ml"})
        ws.Range("A1:A2").Select()
        Dim uc = Open(New UCchars_numbers)
        For Each cb In {uc.chknumbers, uc.chkchars, uc.chkNonAlpha, uc.chkNonPrinting, uc.chkallnoncharsnumbers, uc.chkCustom, uc.chkbackupsheet}
            cb.Checked = False
        Next
        uc.chkNonNumeric.Checked = True
        uc.btnremove.PerformClick()
        Assert.Equal(New Object() {"3 4", 0.5}, Col(ws, "A1:A2"))
    End Sub

    <Fact>
    Public Sub RemoveCharactersChecksItsOptions()
        Dim ws = NewSheet({"abc"})
        ws.Range("A1").Select()
        Dim uc = Open(New UCchars_numbers)
        For Each cb In {uc.chknumbers, uc.chkchars, uc.chkNonNumeric, uc.chkNonAlpha, uc.chkNonPrinting, uc.chkallnoncharsnumbers, uc.chkCustom}
            cb.Checked = False
        Next
        Using d As New Dialogs()
            ' The first click has no option checked; the second has Custom checked with an empty
            ' box; each click is expected to give its own message, in this order.
            uc.btnremove.PerformClick()
            uc.chkCustom.Checked = True
            uc.txtCustom.Text = ""
            uc.btnremove.PerformClick()
            Assert.Equal({"-Please check at least one of the options.", "-Please fill a custom chars."}, d.Seen)
        End Using
        ' The custom characters "a-b" take a and b out of "abc", leaving "c".
        uc.txtCustom.Text = "a-b"
        uc.chkbackupsheet.Checked = False
        uc.btnremove.PerformClick()
        Assert.Equal("c", ws.Range("A1").Value)
    End Sub

    ' ----- Extract Text -----

    <Fact>
    Public Sub ExtractTextWritesTheTextAfterTheMarkerNextToTheSource()
        ' The third row has no ": " marker, so its result cell is expected to stay empty.
        Dim ws = NewSheet({"name: Bob"}, {"name: Ann"}, {"none"})
        ws.Range("A1:A3").Select()
        Dim uc = Open(New UCextracttext)
        ' Address(0, 0, xlA1, True) gives a relative A1 address with the workbook and sheet in
        ' front, and that text goes into the range box.
        uc.txtTitlesRange.Text = ws.Range("A1:A3").Address(0, 0, Excel.XlReferenceStyle.xlA1, True)
        uc.txtResultRange.Text = ws.Range("B1").Address(0, 0, Excel.XlReferenceStyle.xlA1, True)
        uc.rAfter.Checked = True
        uc.txtAfter.Text = ": "
        uc.chkbackupsheet.Checked = False
        uc.btnok.PerformClick()
        Assert.Equal(New Object() {"Bob", "Ann", Nothing}, Col(ws, "B1:B3"))
        ' The source text is left as it was, so results go only to the column given in
        ' txtResultRange.
        Assert.Equal("name: Bob", ws.Range("A1").Value)
    End Sub

    <Fact>
    Public Sub ExtractTextBetweenQuotesTakesOnlyTheQuotedParts()
        ' The VB literal is: say "hi" and "bye". With a quote as both markers and no occurrence
        ' picked, every quoted part is taken and joined by ",", giving "hi,bye".
        Dim ws = NewSheet({"say ""hi"" and ""bye"""})
        ws.Range("A1").Select()
        Dim uc = Open(New UCextracttext)
        uc.txtTitlesRange.Text = "A1"
        uc.txtResultRange.Text = "B1"
        uc.rBetween.Checked = True
        uc.txtBetween1.Text = """"
        uc.txtBetween2.Text = """"
        uc.chkOccurrence.Checked = False
        uc.chkExractDelimeter.Checked = True
        uc.txtExractDelimeter.Text = ","
        uc.chkIgnoreDuplicates.Checked = False
        uc.chkbackupsheet.Checked = False
        uc.btnok.PerformClick()
        Assert.Equal("hi,bye", ws.Range("B1").Value)
    End Sub

    <Fact>
    Public Sub ExtractTextOccurrenceSkipsDuplicatesWhenAsked()
        ' "[a][a][b]" has the bracketed parts a, a, b; with duplicates ignored they become a, b,
        ' so occurrence 2 is "b" and not the second "a".
        Dim ws = NewSheet({"[a][a][b]"})
        ws.Range("A1").Select()
        Dim uc = Open(New UCextracttext)
        uc.txtTitlesRange.Text = "A1"
        uc.txtResultRange.Text = "B1"
        uc.rBetween.Checked = True
        uc.txtBetween1.Text = "["
        uc.txtBetween2.Text = "]"
        uc.chkOccurrence.Checked = True
        uc.UDOccurrence.Value = 2
        uc.chkExractDelimeter.Checked = False
        uc.chkIgnoreDuplicates.Checked = True
        uc.chkbackupsheet.Checked = False
        uc.btnok.PerformClick()
        Assert.Equal("b", ws.Range("B1").Value)
    End Sub

    <Fact>
    Public Sub ExtractTextChecksItsBoxes()
        Dim ws = NewSheet({"a-b"})
        ws.Range("A1").Select()
        Dim uc = Open(New UCextracttext)
        uc.txtTitlesRange.Text = "A1"
        uc.rBefore.Checked = True
        uc.txtBefore.Text = ""
        Using d As New Dialogs()
            uc.txtResultRange.Text = ""
            ' On this click both the result range and the Before box are empty, yet only the
            ' result-range message is expected, so that check comes first and one message ends the
            ' run.
            uc.btnok.PerformClick()
            uc.txtResultRange.Text = "B1"
            uc.btnok.PerformClick()
            Assert.Equal({"-Result range is missing.", "-Please fill in Before box."}, d.Seen)
        End Using
        ' B1 stays empty because both clicks were refused.
        Assert.Null(ws.Range("B1").Value)
    End Sub

    ' ----- Add Text -----

    <Fact>
    Public Sub AddTextPutsTextBeforeTheFirstCharacter()
        ' "#" goes in front of each cell, and the number 5 comes back as the text "#5".
        Dim ws = NewSheet({"abc"}, {5.0})
        ws.Range("A1:A2").Select()
        Dim uc = Open(New UCinsertbeforeafter)
        uc.rText.Checked = True
        uc.txtbefore.Text = "#"
        uc.rBeforeFirstChar.Checked = True
        uc.chkemptycells.Checked = False
        uc.chkSkipNonText.Checked = False
        uc.chkbackupsheet.Checked = False
        uc.btnok.PerformClick()
        Assert.Equal(New Object() {"#abc", "#5"}, Col(ws, "A1:A2"))
    End Sub

    <Fact>
    Public Sub AddTextAtListedPositionsSkipsAnEmptyEntry()
        Dim ws = NewSheet({"abcdef"})
        ws.Range("A1").Select()
        Dim uc = Open(New UCinsertbeforeafter)
        uc.rText.Checked = True
        uc.txtbefore.Text = "-"
        uc.rSpecify.Checked = True
        ' The list "2,,4" gives positions 2 and 4, and the empty entry is skipped; the positions
        ' count in the original text, so "abcdef" becomes "ab-cd-ef", with marks after "b" and
        ' "d".
        uc.txtSpecify.Text = "2,,4"
        uc.chkemptycells.Checked = False
        uc.chkSkipNonText.Checked = False
        uc.chkbackupsheet.Checked = False
        uc.btnok.PerformClick()
        Assert.Equal("ab-cd-ef", ws.Range("A1").Value)
    End Sub

    <Fact>
    Public Sub AddTextNumbersCellsTopToBottomWithItsSeparator()
        Dim ws = NewSheet({"a", "b"}, {"c", "d"})
        ws.Range("A1:B2").Select()
        Dim uc = Open(New UCinsertbeforeafter)
        uc.chkSN.Checked = True
        uc.txtSN.Value = 1
        uc.txtSeparatedBy.Text = ". "
        ' With start 1 and top-to-bottom order, numbering runs down each column before moving to
        ' the next: A1 is 1, A2 is 2, B1 is 3, B2 is 4.
        uc.rToptoBottom.Checked = True
        uc.chkemptycells.Checked = False
        uc.chkSkipNonText.Checked = False
        uc.chkbackupsheet.Checked = False
        uc.btnok.PerformClick()
        ' Col reads A1:B2 row by row (A1, B1, A2, B2), which is why the expected numbers read 1,
        ' 3, 2, 4.
        Assert.Equal(New Object() {"1. a", "3. b", "2. c", "4. d"}, Col(ws, "A1:B2"))
    End Sub

    <Fact>
    Public Sub AddTextRunsOnEnterInTheTextAndSequenceBoxes()
        Dim ws = NewSheet({"abc"})
        ws.Range("A1").Select()
        Dim uc = Open(New UCinsertbeforeafter)
        uc.rText.Checked = True
        uc.txtbefore.Text = "#"
        uc.rBeforeFirstChar.Checked = True
        uc.chkbackupsheet.Checked = False
        ' OnKeyDown is protected on Control, so reflection calls it directly to raise KeyDown as a
        ' typed Enter key would.
        Dim keyDown = GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        keyDown.Invoke(uc.txtbefore, {New KeyEventArgs(Keys.Enter)})
        Assert.Equal("#abc", ws.Range("A1").Value)
        ' Enter in txtSN runs the same action again with the settings unchanged, so a second "#"
        ' goes in front and the cell becomes "##abc".
        keyDown.Invoke(uc.txtSN, {New KeyEventArgs(Keys.Enter)})
        Assert.Equal("##abc", ws.Range("A1").Value)
    End Sub

    <Fact>
    Public Sub AddTextWithAnEmptyTextBoxGivesItsMessage()
        Dim ws = NewSheet({"abc"})
        ws.Range("A1").Select()
        Dim uc = Open(New UCinsertbeforeafter)
        uc.rText.Checked = True
        ' An empty text box has to be refused before anything is written.
        uc.txtbefore.Text = ""
        Using d As New Dialogs()
            uc.btnok.PerformClick()
            Assert.Equal({"-Please fill in Text."}, d.Seen)
        End Using
    End Sub

    ' ----- Reverse Text Order -----

    <Fact>
    Public Sub ReverseTextOrderReversesCommaSeparatedParts()
        ' "x" has no comma, so it is expected to stay as it is.
        Dim ws = NewSheet({"a,b,c"}, {"x"})
        ws.Range("A1:A2").Select()
        Dim uc = Open(New UCreversetextorder)
        uc.rComma.Checked = True
        uc.chkbackupsheet.Checked = False
        uc.btnOK.PerformClick()
        Assert.Equal(New Object() {"c,b,a", "x"}, Col(ws, "A1:A2"))
        ' One selected cell is the only cell changed, though Excel's SpecialCells on one cell
        ' looks at the whole used range.
        ws.Range("A2").Value = "x,y"
        ws.Range("A1").Select()
        ' With only A1 selected, the second run turns "c,b,a" back into "a,b,c" and leaves the new
        ' "x,y" in A2 alone.
        uc.btnOK.PerformClick()
        Assert.Equal(New Object() {"a,b,c", "x,y"}, Col(ws, "A1:A2"))
    End Sub

    <Fact>
    Public Sub ReverseTextOrderOnABlankSelectionGivesItsMessage()
        Dim ws = NewSheet({"abc"})
        ' D4 lies outside the typed data, so the selection holds no values.
        ws.Range("D4").Select()
        Dim uc = Open(New UCreversetextorder)
        uc.rNothing.Checked = True
        Using d As New Dialogs()
            uc.btnOK.PerformClick()
            Assert.Equal({"-Please select NON-Blank cells."}, d.Seen)
        End Using
        ' A1 is unchanged, so the refusal came before any writing.
        Assert.Equal("abc", ws.Range("A1").Value)
    End Sub

    ' ----- Remove by Position -----

    <Fact>
    Public Sub RemoveByPositionCutsCharactersFromTheLeft()
        Dim ws = NewSheet({"ABCDEF"}, {12345.0})
        ws.Range("A1:A2").Select()
        Dim uc = Open(New UCremovebyposition)
        ' Two characters come off the left, so "ABCDEF" becomes "CDEF" and 12345 becomes "345".
        uc.UDnumbers.Value = 2
        uc.rfromleft.Checked = True
        uc.chkbackupsheet.Checked = False
        uc.btnOK.PerformClick()
        ' A number is cut as shown and stays text.
        Assert.Equal(New Object() {"CDEF", "345"}, Col(ws, "A1:A2"))
    End Sub

    <Fact>
    Public Sub RemoveByPositionStartsFromTheGivenCharacter()
        Dim ws = NewSheet({"ABCDEF"}, {"Hello World"})
        ws.Range("A1:A2").Select()
        Dim uc = Open(New UCremovebyposition)
        uc.rspecify.Checked = True
        ' Starting at character 3 and removing 2, "ABCDEF" loses C and D, giving "ABEF", and
        ' "Hello World" loses its first "ll", giving "Heo World".
        uc.UDspecify.Value = 3
        uc.UDnumbers.Value = 2
        uc.chkbackupsheet.Checked = False
        uc.btnOK.PerformClick()
        Assert.Equal(New Object() {"ABEF", "Heo World"}, Col(ws, "A1:A2"))
    End Sub

    <Fact>
    Public Sub RemoveByPositionOnAProtectedSheetGivesItsMessage()
        Dim ws = NewSheet({"ABCDEF"})
        ws.Protect()
        ws.Range("A1").Select()
        Dim uc = Open(New UCremovebyposition)
        uc.UDnumbers.Value = 2
        uc.rfromright.Checked = True
        Using d As New Dialogs()
            uc.btnOK.PerformClick()
            Assert.Equal({"This sheet is protected. Please unprotect it, then try again."}, d.Seen)
        End Using
        ' On the protected sheet, A1 keeps its full text.
        Assert.Equal("ABCDEF", ws.Range("A1").Value)
    End Sub

    ' ----- Split -----

    <Fact>
    Public Sub SplitByCommaWritesThePiecesIntoNewColumns()
        ' Column B holds "x" and "y"; they are expected in column E afterwards, so the three
        ' pieces of the longest cell go into columns inserted after A, and the old columns move
        ' right.
        Dim ws = NewSheet({"a,b", "x"}, {"c,d,e", "y"})
        ws.Range("A1:A2").Select()
        Dim uc = Open(New UCsplit)
        uc.rsplitby.Checked = True
        ' Index 1 selects the delimiter that splits on commas, as the expected pieces show.
        uc.cdelimiter.SelectedIndex = 1
        uc.rEachOccurrence.Checked = True
        uc.chkclearcontents.Checked = False
        uc.chkbackupsheet.Checked = False
        uc.btnsplit.PerformClick()
        Assert.Equal(New Object() {"a,b", "a", "b", Nothing, "x"}, Col(ws, "A1:E1"))
        Assert.Equal(New Object() {"c,d,e", "c", "d", "e", "y"}, Col(ws, "A2:E2"))
        ' Events are expected to be on again after the split.
        Assert.True(Host.Application.EnableEvents)
    End Sub

    <Fact>
    Public Sub SplitAtTheRightMostDelimiterMakesTwoPieces()
        Dim ws = NewSheet({"a,b,c", "x"})
        ' Only the first column of the selection is split, and only it is cleared.
        ws.Range("A1:B1").Select()
        Dim uc = Open(New UCsplit)
        uc.rsplitby.Checked = True
        uc.cdelimiter.SelectedIndex = 1
        uc.rRightMostDelimiter.Checked = True
        uc.chkclearcontents.Checked = True
        uc.chkbackupsheet.Checked = False
        uc.btnsplit.PerformClick()
        ' "a,b,c" splits at its last comma into "a,b" and "c"; A1 is cleared, and "x" moves from
        ' B1 to D1, so two columns were inserted.
        Assert.Equal(New Object() {Nothing, "a,b", "c", "x"}, Col(ws, "A1:D1"))
    End Sub

    <Fact>
    Public Sub SplitEveryCharacterWritesOneCharacterAColumn()
        Dim ws = NewSheet({"abc"})
        ws.Range("A1").Select()
        Dim uc = Open(New UCsplit)
        uc.rSplitByChars.Checked = True
        uc.rRepeatdly.Checked = True
        uc.txtNumberChars.Text = "1"
        uc.chkclearcontents.Checked = True
        uc.chkbackupsheet.Checked = False
        ' Groups of one character put "a", "b" and "c" in B1:D1, and the source cell is cleared.
        uc.btnsplit.PerformClick()
        Assert.Equal(New Object() {Nothing, "a", "b", "c"}, Col(ws, "A1:D1"))
    End Sub

    <Fact>
    Public Sub SplitFirstAndLastWordsOnABlankSelectionGivesItsMessage()
        Dim ws = NewSheet({"red green blue"})
        ws.Range("B2").Select()
        Dim uc = Open(New UCsplit)
        uc.rfirstandlast.Checked = True
        uc.chkclearcontents.Checked = False
        uc.chkbackupsheet.Checked = False
        Using d As New Dialogs()
            uc.btnsplit.PerformClick()
            Assert.Equal({"-Please select NON-Blank cells."}, d.Seen)
            ' Even on a refused run, events and automatic calculation are expected to be restored.
            Assert.True(Host.Application.EnableEvents)
            Assert.Equal(Excel.XlCalculation.xlCalculationAutomatic, Host.Application.Calculation)
        End Using
        ws.Range("A1").Select()
        uc.btnsplit.PerformClick()
        ' With A1 selected, the first and last words "red" and "blue" go into B1 and C1, and the
        ' source stays because clearing is off.
        Assert.Equal(New Object() {"red green blue", "red", "blue"}, Col(ws, "A1:C1"))
    End Sub

    ' ----- Merge -----

    <Fact>
    Public Sub MergeColumnsJoinsEachRowIntoANewColumn()
        Dim ws = NewSheet({"A", "B", "z"}, {"C", "D"})
        ws.Range("A1:B2").Select()
        Dim uc = Open(New UCmerge)
        uc.rbmergevalues.Checked = True
        ' Index 0 joins across each row, as the expected output shows.
        uc.cmergetype.SelectedIndex = 0
        uc.txtseparate.Text = ","
        uc.chkclearcontents.Checked = False
        uc.chkbackupsheet.Checked = False
        uc.btnmerge.PerformClick()
        ' "z" sat in C1, outside the selection, and is expected in D1, so a column was inserted
        ' after B for "A,B"; row 2 had nothing there, so D2 stays empty.
        Assert.Equal(New Object() {"A", "B", "A,B", "z"}, Col(ws, "A1:D1"))
        Assert.Equal(New Object() {"C", "D", "C,D", Nothing}, Col(ws, "A2:D2"))
    End Sub

    <Fact>
    Public Sub MergeSameValuesMergesRunsOfEqualCells()
        ' A1 and A2 form a run of equal cells; the "y" and the later "x" are single cells, and the
        ' last "x" is cut off from the first run by the "y".
        Dim ws = NewSheet({"x"}, {"x"}, {"y"}, {"x"})
        ws.Range("A1:A4").Select()
        Dim uc = Open(New UCmerge)
        uc.rbmergesamevalues.Checked = True
        uc.chkbackupsheet.Checked = False
        uc.btnmerge.PerformClick()
        ' MergeArea.Address gives an absolute address by default, hence "$A$1:$A$2".
        Assert.Equal("$A$1:$A$2", ws.Range("A1").MergeArea.Address)
        Assert.False(CBool(ws.Range("A3").MergeCells))
    End Sub

    <Fact>
    Public Sub MergeOnABlankSelectionGivesItsMessage()
        ' C1:C2 is next to the data but holds no values.
        NewSheet({"x"}).Range("C1:C2").Select()
        Dim uc = Open(New UCmerge)
        uc.rbmergevalues.Checked = True
        uc.cmergetype.SelectedIndex = 2
        uc.chkbackupsheet.Checked = False
        Using d As New Dialogs()
            uc.btnmerge.PerformClick()
            Assert.Equal({"-Please select NON-Blank cells."}, d.Seen)
        End Using
    End Sub

    ' ----- Write Amounts -----

    <Fact>
    Public Sub WriteAmountsSpellsOutTheNumbersOfTheSourceColumn()
        ' The five inputs cover a number with cents, text that is copied unchanged, a whole number
        ' that gets "No Cents", a negative that gets "Minus", and a formula that gives an error.
        Dim ws = NewSheet({1234.05}, {"abc"}, {7.0}, {-5.25}, {"=1/0"})
        ws.Range("A1:A5").Select()
        Dim uc = Open(New UCwrite_out_amounts)
        uc.txtSourceRange.Text = ws.Range("A1:A5").Address(0, 0, Excel.XlReferenceStyle.xlA1, True)
        uc.txtResultRange.Text = ws.Range("B1").Address(0, 0, Excel.XlReferenceStyle.xlA1, True)
        uc.txtdollar.Text = "Dollar"
        uc.txtcent.Text = "Cent"
        uc.chkbackupsheet.Checked = False
        uc.btnwrite.PerformClick()
        ' The unit names gain an "s" in these results, so "Dollar" becomes "Dollars" even for
        ' Seven, and the cents of 1234.05 read "Five Cents".
        Assert.Equal(New Object() {"One Thousand Two Hundred Thirty Four Dollars and Five Cents", "abc", "Seven Dollars and No Cents", "Minus Five Dollars and Twenty Five Cents"}, Col(ws, "B1:B4"))
        ' B5 is read through Text, the string the cell shows, because the cell holds an error and
        ' not a string.
        Assert.Equal("#DIV/0!", ws.Range("B5").Text)
    End Sub

    <Fact>
    Public Sub WriteAmountsChecksTheResultCellAndUnitNames()
        Dim ws = NewSheet({5.0})
        ws.Range("A1").Select()
        Dim uc = Open(New UCwrite_out_amounts)
        uc.txtSourceRange.Text = "A1"
        uc.txtdollar.Text = ""
        uc.txtcent.Text = "Cent"
        Using d As New Dialogs()
            uc.txtResultRange.Text = ""
            uc.btnwrite.PerformClick()
            uc.txtResultRange.Text = "B1"
            uc.btnwrite.PerformClick()
            ' The first click has no result cell; the second has an empty dollar name, and that
            ' gives its own message text.
            Assert.Equal({"-Result range is missing.", "-1 is: Missing"}, d.Seen)
        End Using
        ' B1 stays empty because both clicks were refused.
        Assert.Null(ws.Range("B1").Value)
    End Sub

End Class
