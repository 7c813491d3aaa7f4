Imports System.Drawing
Imports System.IO
Imports Microsoft.Win32
Imports Dose_for_Excel
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' The sheet and file panes (export, files lister, sort, compare sheets/lists, backup, navigation,
''' row to column, comments, convert hyperlinks) and ThisAddIn's workbook events, each driven the way
''' its ribbon handler opens it.
''' </summary>
Public Class SheetPaneTests
    ''' <summary>
    ''' Full path under the legacy settings root. The export folder (LD) and the backup destination
    ''' (BKD) are read from and written to this key.
    ''' </summary>
    Private Const DSE = "HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DSE"
    ''' <summary>
    ''' Backup flags under the new settings root, stored as "True"/"False" strings.
    ''' </summary>
    Private Const BCK = "HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\BCK"

    ''' <summary>Adds the pane as its ribbon handler does and shows it, which loads it.</summary>
    Private Shared Function Open(ByVal uc As UserControl) As Microsoft.Office.Tools.CustomTaskPane
        ' The pane title is a single space.
        Dim pane = Globals.ThisAddIn.CustomTaskPanes.Add(uc, " ")
        pane.Visible = True
        ' UserControl raises Load from its control creation. CreateControl makes sure that
        ' creation, and so Load, has happened before the test touches the pane.
        uc.CreateControl()
        Return pane
    End Function

    ''' <summary>The export pane, saving into dir in the given format, the folder not opened after.</summary>
    Private Shared Function ExportPane(dir As String, format As Integer) As UCexportsheets
        ' The export folder is written before the pane is created.
        Registry.SetValue(DSE, "LD", dir)
        Dim uc As New UCexportsheets
        ' The pane goes into the same global the ribbon handler uses.
        CTP_exportsheets = Open(uc)
        ' The tests below show that index 4 writes .csv files and index 10 writes .pdf files.
        uc.cfileformat.SelectedIndex = format
        uc.chkopenfolder.Checked = False
        Return uc
    End Function

    Private Shared Function TempDir() As String
        ' The "N" format gives a GUID as 32 hex digits with no hyphens. Its first eight make a
        ' folder name distinct for each call.
        Dim d = Path.Combine(Path.GetTempPath(), "dfe_sheets_" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(d)
        Return d
    End Function

    Private Shared Function SheetNames(ByVal wb As Excel.Workbook) As String()
        ' Returns the names in tab order. The cast would throw on a chart sheet.
        Return wb.Sheets.Cast(Of Excel.Worksheet)().Select(Function(s) s.Name).ToArray()
    End Function

    ' ---- Export worksheets ----

    <Fact>
    Public Sub ExportSavesEachTickedSheetInAFolderNamedAfterTheWorkbook()
        ' Two sheets: North with a header and one row, and South with a single cell.
        Dim ws = NewSheet({"City"}, {"Oslo"})
        ws.Name = "North"
        Dim south As Excel.Worksheet = ws.Parent.Worksheets.Add(After:=ws)
        south.Name = "South" : south.Range("A1").Value = "Rome"
        Dim dir = TempDir()
        Dim uc = ExportPane(dir, 4)
        ' Every prompt is answered OK, and d.Seen keeps each message text in order.
        Using d As New Dialogs(Function(f, s) DialogResult.OK)
            uc.btnexport.PerformClick()
            ' Each sheet is saved under a subfolder named after the workbook, as file names of the
            ' form sheet name plus extension.
            Dim folder = Path.Combine(dir, ws.Parent.Name)
            ' Each CSV row ends with CRLF, including the last one.
            Assert.Equal("City" & vbCrLf & "Oslo" & vbCrLf, File.ReadAllText(Path.Combine(folder, "North.csv")))
            Assert.Equal("Rome" & vbCrLf, File.ReadAllText(Path.Combine(folder, "South.csv")))
            Assert.Contains("You can find the files in " & dir & "\" & ws.Parent.Name, d.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub ExportAsPdfGoesThroughTheFixedFormatExport()
        Dim ws = NewSheet({"Total", 12})
        Dim dir = TempDir()
        Dim uc = ExportPane(dir, 10)
        Using d As New Dialogs(Function(f, s) DialogResult.OK)
            uc.btnexport.PerformClick()
        End Using
        ' The PDF is named after the only sheet, Sheet1.
        Dim pdf = File.ReadAllText(Path.Combine(dir, ws.Parent.Name, "Sheet1.pdf"))
        Assert.StartsWith("%PDF", pdf)
        ' The assertion expects the two cells of the row to appear tab-separated in the PDF's
        ' text.
        Assert.Contains("Total" & vbTab & "12", pdf)
    End Sub

    <Fact>
    Public Sub ExportIntoAFolderHoldingAFileOfTheWorkbookNameSaysTheFolderCannotBeMade()
        Dim ws = NewSheet({"x"})
        Dim dir = TempDir()
        ' An empty file carrying the workbook's name takes the path where the export folder would
        ' go.
        File.WriteAllText(Path.Combine(dir, ws.Parent.Name), "")
        Dim uc = ExportPane(dir, 4)
        Using d As New Dialogs(Function(f, s) DialogResult.OK)
            uc.btnexport.PerformClick()
            ' Only the last message is checked; earlier prompts may come before it.
            Assert.Equal("Cannot create the folder " & dir & "\" & ws.Parent.Name, d.Seen.Last())
        End Using
    End Sub

    <Fact>
    Public Sub ExportWithoutAFormatAsksForOne()
        NewSheet({"x"})
        Dim uc As New UCexportsheets
        CTP_exportsheets = Open(uc)
        ' Index -1 clears the format choice.
        uc.cfileformat.SelectedIndex = -1
        ' A Dialogs created without a callback still records messages in Seen.
        Using d As New Dialogs()
            uc.btnexport.PerformClick()
            Assert.Equal({"Please select File Format"}, d.Seen)
        End Using
    End Sub

    ' ---- Files lister ----

    <Fact>
    Public Sub FilesListerWritesTheFolderFilesAsLinksWithTheirColumns()
        Dim dir = TempDir()
        ' Only report.txt matches the txt filter; data.csv is there to show that other types are
        ' skipped.
        Dim report = Path.Combine(dir, "report.txt")
        File.WriteAllText(report, "")
        File.WriteAllText(Path.Combine(dir, "data.csv"), "")
        Dim ws = NewSheet()
        ' Output starts at the selected cell: headers go in row 2 from B, and the first file in
        ' row 3.
        ws.Range("B2").Select()
        Dim uc As New UCimportfilesnames
        CTP_importfilesnames = Open(uc)
        uc.txtfolderpath.Text = dir
        uc.txtfiletype.Text = "txt"
        uc.chkfilestypes.Checked = True : uc.chkfolderpath.Checked = True : uc.chkfilespath.Checked = True
        uc.chkbackupsheet.Checked = False
        uc.btnimport.PerformClick()
        ' Columns 2 to 6 are B to F. With all three optional columns ticked, the headers run Name,
        ' Type, Folder, File Path, then Comments.
        Assert.Equal({"Files Name", "File Type", "Folder Path", "File Path", "Comments"},
                     Enumerable.Range(2, 5).Select(Function(c) CStr(ws.Cells(2, c).Value)).ToArray())
        ' The name cell holds a HYPERLINK formula to the full path, with the extension-less name
        ' as its label.
        Assert.Equal("=HYPERLINK(""" & report & """,""report"")", ws.Range("B3").Formula)
        Assert.Equal("report", ws.Range("B3").Value)
        Assert.Equal(".txt", ws.Range("C3").Value)
        Assert.Equal(dir, ws.Range("D3").Value)
        Assert.Equal(report, ws.Range("E3").Value)
        ' B4 stays empty, which proves data.csv was not listed.
        Assert.Null(ws.Range("B4").Value)
    End Sub

    <Fact>
    Public Sub FilesListerWithoutATypeListsSubfoldersToo()
        Dim dir = TempDir()
        ' The only file sits in a subfolder, so it appears only if subfolders are searched.
        Directory.CreateDirectory(Path.Combine(dir, "sub"))
        File.WriteAllText(Path.Combine(dir, "sub", "inner.txt"), "")
        Dim ws = NewSheet()
        ws.Range("A1").Select()
        Dim uc As New UCimportfilesnames
        CTP_importfilesnames = Open(uc)
        uc.txtfolderpath.Text = dir
        uc.txtfiletype.Text = ""
        uc.chkfilestypes.Checked = False : uc.chkfolderpath.Checked = False : uc.chkfilespath.Checked = False
        uc.chkbackupsheet.Checked = False
        uc.btnimport.PerformClick()
        ' With A1 selected and no optional columns, the headers fill row 1, so Comments moves to
        ' B1 and the first file lands in A2.
        Assert.Equal("inner", ws.Range("A2").Value)
        Assert.Equal("Comments", ws.Range("B1").Value)
    End Sub

    <Fact>
    Public Sub FilesListerWithAMissingFolderSaysSoAndLeavesTheSheet()
        Dim ws = NewSheet({"keep"})
        ws.Range("A1").Select()
        Dim uc As New UCimportfilesnames
        CTP_importfilesnames = Open(uc)
        ' A folder under a new temp folder that is never created.
        uc.txtfolderpath.Text = Path.Combine(TempDir(), "gone")
        uc.chkfilestypes.Checked = True
        uc.chkbackupsheet.Checked = False
        Using d As New Dialogs()
            uc.btnimport.PerformClick()
            Assert.Equal({"Folder not found or cannot be read"}, d.Seen)
        End Using
        ' The sheet is untouched: A1 keeps its text and B1 gets no header.
        Assert.Equal({"keep", Nothing}, Col(ws, "A1:B1"))
    End Sub

    <Fact>
    Public Sub FilesListerWithoutAFolderAsksForIt()
        NewSheet()
        Dim uc As New UCimportfilesnames
        CTP_importfilesnames = Open(uc)
        ' An empty folder path must be refused before anything else is checked.
        uc.txtfolderpath.Text = ""
        Using d As New Dialogs()
            uc.btnimport.PerformClick()
            Assert.Equal({"Please fill in folder path"}, d.Seen)
        End Using
    End Sub

    ' ---- Sort sheets ----

    <Fact>
    Public Sub SortSheetsOrdersTheTabsAlphabetically()
        Dim ws = NewSheet()
        Dim wb As Excel.Workbook = ws.Parent
        ws.Name = "cherry"
        ' Tabs start as cherry, Apple, banana.
        wb.Worksheets.Add(After:=wb.Worksheets(1)).Name = "Apple"
        wb.Worksheets.Add(After:=wb.Worksheets(2)).Name = "banana"
        Dim uc As New UCsortsheets
        CTP_sortsheets = Open(uc)
        uc.chkalphanumeric.Checked = True
        uc.chkalphaascending.Checked = True
        uc.btnok.PerformClick()
        Assert.Equal({"Apple", "banana", "cherry"}, SheetNames(wb))
        ' The same pane is used again with descending checked.
        uc.chkalphadescending.Checked = True
        uc.btnok.PerformClick()
        Assert.Equal({"cherry", "banana", "Apple"}, SheetNames(wb))
    End Sub

    <Fact>
    Public Sub SortSheetsByDateNamesAndByACustomList()
        Dim ws = NewSheet()
        Dim wb As Excel.Workbook = ws.Parent
        ' Three tabs named as dates, created out of date order.
        ws.Name = "2024-03-01"
        wb.Worksheets.Add(After:=wb.Worksheets(1)).Name = "2023-12-24"
        wb.Worksheets.Add(After:=wb.Worksheets(2)).Name = "2024-01-15"
        Dim uc As New UCsortsheets
        CTP_sortsheets = Open(uc)
        uc.chkdate.Checked = True
        uc.chkdateascending.Checked = True
        uc.btnok.PerformClick()
        Assert.Equal({"2023-12-24", "2024-01-15", "2024-03-01"}, SheetNames(wb))

        ' After the rename the tabs are Notes, Wed, Mon. Sorting by the weekday custom list should
        ' give Mon, Wed, then Notes last, since it is not in the list.
        wb.Worksheets(1).Name = "Notes"
        wb.Worksheets(2).Name = "Wed"
        wb.Worksheets(3).Name = "Mon"
        Assert.Contains("Sun,Mon,Tue,Wed,Thu,Fri,Sat", uc.cCustomLists.Items.Cast(Of String)())
        uc.cBasedOnCustomList.Checked = True
        uc.cCustomLists.Text = "Sun,Mon,Tue,Wed,Thu,Fri,Sat"
        uc.btnok.PerformClick()
        Assert.Equal({"Mon", "Wed", "Notes"}, SheetNames(wb))
    End Sub

    <Fact>
    Public Sub SortSheetsByDatePutsUndatedSheetsLastAndKeepsManualCalculation()
        Dim ws = NewSheet()
        Dim wb As Excel.Workbook = ws.Parent
        ws.Name = "2024-03-01"
        wb.Worksheets.Add(After:=wb.Worksheets(1)).Name = "Notes"
        wb.Worksheets.Add(After:=wb.Worksheets(2)).Name = "2023-12-24"
        ' Calculation is set to manual to check that the sort leaves it as it found it. The
        ' Finally block restores automatic calculation for later tests.
        Host.Application.Calculation = Excel.XlCalculation.xlCalculationManual
        Try
            Dim uc As New UCsortsheets
            CTP_sortsheets = Open(uc)
            uc.chkdate.Checked = True
            uc.chkdateascending.Checked = True
            uc.btnok.PerformClick()
            ' Notes has no date in its name, so it goes after both dated tabs.
            Assert.Equal({"2023-12-24", "2024-03-01", "Notes"}, SheetNames(wb))
            Assert.Equal(Excel.XlCalculation.xlCalculationManual, Host.Application.Calculation)
        Finally
            Host.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
        End Try
    End Sub

    <Fact>
    Public Sub SortSheetsRemembersItsOptionsUntilReset()
        NewSheet()
        Dim uc As New UCsortsheets
        CTP_sortsheets = Open(uc)
        ' The options are remembered, so a new pane instance must open with them. After Reset,
        ' another new instance must open with alphanumeric ascending.
        uc.chkdate.Checked = True : uc.chkdatedescending.Checked = True
        uc.RememberMySettingsToolStripMenuItem.PerformClick()
        Dim again As New UCsortsheets
        CTP_sortsheets = Open(again)
        Assert.True(again.chkdate.Checked AndAlso again.chkdatedescending.Checked)
        again.ResetToolStripMenuItem.PerformClick()
        Dim fresh As New UCsortsheets
        CTP_sortsheets = Open(fresh)
        Assert.True(fresh.chkalphanumeric.Checked AndAlso fresh.chkalphaascending.Checked)
    End Sub

    ' ---- Compare sheets ----

    ''' <summary>An old and a new sheet of one workbook, keyed by ID: row 2 changes, row 3 goes, row 4 comes.</summary>
    Private Shared Function OldAndNew() As Excel.Workbook
        ' Keyed by ID: ID 1's Qty changes from 5 to 7, ID 2 exists only in Old, and ID 4 exists
        ' only in New.
        Dim old = NewSheet({"ID", "Name", "Qty"}, {1, "Pen", 5}, {2, "Ink", 3})
        old.Name = "Old"
        Dim wb As Excel.Workbook = old.Parent
        Dim nw As Excel.Worksheet = wb.Worksheets.Add(After:=old)
        nw.Name = "New"
        ' A 3-by-3 array fills A1:C3 in one assignment.
        nw.Range("A1:C3").Value = New Object(,) {{"ID", "Name", "Qty"}, {1, "Pen", 7}, {4, "Pad", 1}}
        Return wb
    End Function

    Private Shared Function OpenCompare() As UCsheetscompare
        Dim uc As New UCsheetscompare
        CTP_sheetscompare = Open(uc)
        ' Both sides come from the current workbook and are chosen by sheet name.
        uc.roldcurrent.Checked = True : uc.coldsheet.Text = "Old"
        uc.rnewcurrent.Checked = True : uc.cnewsheet.Text = "New"
        Return uc
    End Function

    <Fact>
    Public Sub CompareSheetsByKeyColumnColoursUpdatedNewAndRemovedRows()
        Dim wb = OldAndNew()
        Dim uc = OpenCompare()
        uc.rbasedoncolumn.Checked = True
        ' The key-column list must hold the headers of the chosen sheets.
        Assert.Contains("ID", uc.ccolumn.Items.Cast(Of Object)().Select(Function(o) CStr(o)))
        uc.ccolumn.Text = "ID"
        Using d As New Dialogs()
            uc.btnOK.PerformClick()
            ' Exactly one message is shown during the compare.
            Assert.Single(d.Seen)
        End Using
        ' The report opens as a new, active workbook.
        Dim report = Host.Application.ActiveWorkbook
        Assert.NotSame(wb, report)
        Assert.Equal({"Differences", "New Sheet", "Old Sheet"}, SheetNames(report))
        Dim diff As Excel.Worksheet = report.Worksheets("Differences")
        ' The counts are separated by three spaces, a pipe and three spaces.
        Assert.Equal("1 changed   |   1 added   |   1 removed", diff.Range("A2").Value)
        ' Row 5, columns B to F: the kind of change, the key, the column, the old value and the
        ' new value.
        Assert.Equal({"Changed", "ID = 1", "Qty", "5", "7"}, Enumerable.Range(2, 5).Select(Function(c) CStr(diff.Cells(5, c).Value)).ToArray())
        Dim nw As Excel.Worksheet = report.Worksheets("New Sheet"), old As Excel.Worksheet = report.Worksheets("Old Sheet")
        ' New!C2 is ID 1's changed Qty, New!B3 lies in the added row for ID 4, and Old!A3 lies in
        ' the removed row for ID 2. New!A2 is unchanged and keeps white, 16777215 (&HFFFFFF).
        Assert.Equal(ColorTranslator.ToOle(uc.txtupdatecolor.BackColor), CInt(nw.Range("C2").Interior.Color))
        Assert.Equal(ColorTranslator.ToOle(uc.txtnewcolor.BackColor), CInt(nw.Range("B3").Interior.Color))
        Assert.Equal(ColorTranslator.ToOle(uc.txtremovedcolor.BackColor), CInt(old.Range("A3").Interior.Color))
        Assert.Equal(16777215, CInt(nw.Range("A2").Interior.Color))
    End Sub

    <Fact>
    Public Sub CompareSheetsCellByCellReportsEachChangedCell()
        OldAndNew()
        Dim uc = OpenCompare()
        ' Cell by cell compares by position. Row 2 differs only in Qty (one cell); row 3 holds ID
        ' 2 against ID 4, Ink against Pad and 3 against 1 (three cells). Both sheets have three
        ' rows, so 4 changed, 0 added, 0 removed.
        uc.rpeertopeer.Checked = True
        Using d As New Dialogs()
            uc.btnOK.PerformClick()
        End Using
        Dim diff As Excel.Worksheet = Host.Application.ActiveWorkbook.Worksheets("Differences")
        Assert.Equal("4 changed   |   0 added   |   0 removed", diff.Range("A2").Value)
        ' The first changed cell is reported by its row.
        Assert.Equal("Row 2", diff.Range("C5").Value)
    End Sub

    <Fact>
    Public Sub CompareSheetsReadsASheetFromAWorkbookFile()
        Dim dir = TempDir()
        Dim csv = Path.Combine(dir, "Stock.csv")
        ' The CSV holds the same rows as New, so the cell-by-cell result matches the test above.
        File.WriteAllText(csv, "ID,Name,Qty" & vbCrLf & "1,Pen,7" & vbCrLf & "4,Pad,1" & vbCrLf)
        OldAndNew()
        Dim uc = OpenCompare()
        uc.rpeertopeer.Checked = True
        uc.rnewexternal.Checked = True
        ' The browse button's Tag carries the file path, so no file dialog is opened.
        uc.btnnewbrowse.Tag = csv
        ' Excel names the only sheet of an opened CSV after the file, so "Stock" is used.
        uc.cnewsheet.Text = "Stock"
        Using d As New Dialogs()
            uc.btnOK.PerformClick()
        End Using
        Dim diff As Excel.Worksheet = Host.Application.ActiveWorkbook.Worksheets("Differences")
        Assert.Equal("4 changed   |   0 added   |   0 removed", diff.Range("A2").Value)
    End Sub

    <Fact>
    Public Sub CompareSheetsNamesWhatIsMissing()
        NewSheet({"x"})
        Dim uc As New UCsheetscompare
        CTP_sheetscompare = Open(uc)
        uc.rbasedoncolumn.Checked = True
        ' With all three choices empty, the second message lists each missing field, one per
        ' CRLF-ended line.
        uc.coldsheet.Text = "" : uc.cnewsheet.Text = "" : uc.ccolumn.Text = ""
        Using d As New Dialogs()
            uc.btnOK.PerformClick()
            Assert.Equal("Old Sheet" & vbCrLf & "New Sheet" & vbCrLf & "Based on Column" & vbCrLf, d.Seen(1))
        End Using
    End Sub

    ' ---- Compare lists ----

    ''' <summary>Opens the pane and picks list 1 (A1:A4) and list 2 (C1:C3) with its range pickers.</summary>
    Private Shared Function PickedLists() As UClistscompare
        Dim uc As New UClistscompare
        CTP_listscompare = Open(uc)
        ' The lambda captures answer, so changing it between the two clicks gives each range
        ' picker its own range.
        Dim answer = "A1:A4"
        Excel.Application.InputBoxHandler = Function(p, t, d, ty) answer
        Try
            uc.btnselect1.PerformClick()
            answer = "C1:C3"
            uc.btnselect2.PerformClick()
        Finally
            ' The hook is cleared even when a click fails, so later input boxes are not answered
            ' by it.
            Excel.Application.InputBoxHandler = Nothing
        End Try
        Return uc
    End Function

    <Fact>
    Public Sub CompareListsColoursTheCellsOfList1NotInList2()
        ' Column A holds Pen, Ink, Pad, Cup and column C holds Ink, Pen, Cup.
        Dim ws = NewSheet({"Pen", Nothing, "Ink"}, {"Ink", Nothing, "Pen"}, {"Pad", Nothing, "Cup"}, {"Cup"})
        Dim uc = PickedLists()
        ' The picked range is shown with its workbook and sheet.
        Assert.Equal("[" & ws.Parent.Name & "]Sheet1!A1:A4", uc.txtRange1.Text)
        uc.cCondition.SelectedIndex = 0
        ' Condition 0 should colour only A3, Pad, the one value of list 1 missing from list 2.
        uc.btnOK.PerformClick()
        Dim ole = ColorTranslator.ToOle(uc.txtupdatecolor.BackColor)
        Assert.Equal({False, False, True, False}, Enumerable.Range(1, 4).Select(Function(r) CInt(ws.Cells(r, 1).Interior.Color) = ole).ToArray())
        ' Condition 1 then colours A1, found in list 2, yellow. A3 keeps its earlier colour, so
        ' colours already applied are not cleared.
        uc.cCondition.SelectedIndex = 1
        uc.txtupdatecolor.BackColor = Color.Yellow
        uc.btnOK.PerformClick()
        Assert.Equal(ColorTranslator.ToOle(Color.Yellow), CInt(ws.Range("A1").Interior.Color))
        Assert.Equal(ole, CInt(ws.Range("A3").Interior.Color))
    End Sub

    <Fact>
    Public Sub CompareListsLeavesABlankCellOfList1UncolouredWhenList2HasNoBlank()
        ' Column A holds Pen, a blank, Ink, Cup. Under condition 1, A1, A3 and A4 are found in
        ' list 2, while the blank A2 has no blank to match there.
        Dim ws = NewSheet({"Pen", Nothing, "Ink"}, {Nothing, Nothing, "Pen"}, {"Ink", Nothing, "Cup"}, {"Cup"})
        Dim uc = PickedLists()
        uc.cCondition.SelectedIndex = 1
        uc.btnOK.PerformClick()
        Dim ole = ColorTranslator.ToOle(uc.txtupdatecolor.BackColor)
        Assert.Equal({True, False, True, True}, Enumerable.Range(1, 4).Select(Function(r) CInt(ws.Cells(r, 1).Interior.Color) = ole).ToArray())
    End Sub

    <Fact>
    Public Sub CompareListsNamesWhatIsMissing()
        NewSheet({"x"})
        Dim uc As New UClistscompare
        CTP_listscompare = Open(uc)
        ' Both ranges are empty and no condition is chosen, so one message names all three.
        uc.cCondition.SelectedIndex = -1
        Using d As New Dialogs()
            uc.btnOK.PerformClick()
            Assert.Equal({"List 1" & vbNewLine & "List 2" & vbNewLine & "Condition" & vbNewLine}, d.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub CompareListsRefusesAWideList()
        NewSheet({"a", "b"})
        Dim uc As New UClistscompare
        CTP_listscompare = Open(uc)
        ' List 1 spans two columns, which must be refused before comparing.
        uc.txtRange1.Text = "A1:B1" : uc.txtRange2.Text = "A1"
        uc.cCondition.SelectedIndex = 0
        Using d As New Dialogs()
            uc.btnOK.PerformClick()
            Assert.Equal({"-Please select a single column."}, d.Seen)
        End Using
    End Sub

    ' ---- Backup ----

    ''' <summary>A saved workbook in a folder of its own.</summary>
    Private Shared Function SavedBook(ByVal dir As String) As Excel.Workbook
        Dim ws = NewSheet({"Saved", 1})
        ' Saving as .csv gives the workbook a file on disk to back up.
        ws.Parent.SaveAs(Path.Combine(dir, "Budget.csv"))
        Return ws.Parent
    End Function

    <Fact>
    Public Sub BackupOnceCopiesTheSavedWorkbookToTheFolder()
        ' dest is a subfolder that does not exist yet, so the backup must create it; GetFiles
        ' would otherwise throw.
        Dim dir = TempDir(), dest = Path.Combine(TempDir(), "copies")
        SavedBook(dir)
        Dim uc As New UCbackup
        CTP_backup = Open(uc)
        uc.rbackuponce.Checked = True
        uc.txtBKdestination.Text = dest
        Using d As New Dialogs()
            uc.btnok.PerformClick()
            Assert.Equal({"Confirm the backup changes?"}, d.Seen)
        End Using
        Dim copy = Directory.GetFiles(dest).Single()
        ' The copy is named: base name, space, two-digit day, three-letter month, four-digit year,
        ' space, six-digit time, original extension.
        Assert.Matches("Budget \d{2}\w{3}\d{4} \d{6}\.csv$", copy)
        Assert.Equal("Saved,1" & vbCrLf, File.ReadAllText(copy))
        ' The two mode flags are stored as strings under BCK, and the destination under the legacy
        ' DSE key.
        Assert.Equal("True", Registry.GetValue(BCK, "BKUPONCEONLY", Nothing))
        Assert.Equal("False", Registry.GetValue(BCK, "BKUPALLALWAYS", Nothing))
        Assert.Equal(dest, Registry.GetValue(DSE, "BKD", Nothing))
    End Sub

    <Fact>
    Public Sub BackupOnceWhoseCopyNameIsTakenSaysSoAndKeepsTheOldCopy()
        Dim dir = TempDir(), dest = TempDir()
        SavedBook(dir)
        ' Copies named for this second and the next ones are already in the folder.
        For s = 0 To 9
            ' Names for the current second and the following nine are created, so a backup made
            ' within those ten seconds finds its name already taken.
            File.WriteAllText(Path.Combine(dest, "Budget " & Format(Now.AddSeconds(s), "ddMMMyyyy HHmmss") & ".csv"), "old")
        Next
        Dim uc As New UCbackup
        CTP_backup = Open(uc)
        uc.rbackuponce.Checked = True
        uc.txtBKdestination.Text = dest
        Using d As New Dialogs()
            uc.btnok.PerformClick()
            ' Two messages: the confirmation, then one saying the name is taken.
            Assert.Equal(2, d.Seen.Count)
        End Using
        ' Every file still holds "old", so no copy replaced one.
        Assert.All(Directory.GetFiles(dest), Sub(f) Assert.Equal("old", File.ReadAllText(f)))
    End Sub

    <Fact>
    Public Sub BackupAnsweredNoChangesNothing()
        Dim dir = TempDir()
        SavedBook(dir)
        ' The flag is preset to "False" so the check afterwards proves that answering No stored
        ' nothing.
        Registry.SetValue(BCK, "BKUPONCEONLY", "False")
        Dim uc As New UCbackup
        CTP_backup = Open(uc)
        uc.rbackuponce.Checked = True
        uc.txtBKdestination.Text = ""
        ' Every prompt, including the confirmation, is answered No.
        Using d As New Dialogs(Function(f, s) DialogResult.No)
            uc.btnok.PerformClick()
        End Using
        ' Only the saved workbook is in its folder; no copy was made there.
        Assert.Equal({"Budget.csv"}, Directory.GetFiles(dir).Select(Function(f) Path.GetFileName(f)).ToArray())
        Assert.Equal("False", Registry.GetValue(BCK, "BKUPONCEONLY", Nothing))
    End Sub

    <Fact>
    Public Sub BackupAlwaysCopiesEachWorkbookThatOpens()
        Dim dir = TempDir()
        ' The file exists before always-backup is set. Opening it afterwards must produce a copy
        ' beside it, because the destination is left empty.
        File.WriteAllText(Path.Combine(dir, "Sales.csv"), "Q1,10" & vbCrLf)
        NewSheet()
        Dim uc As New UCbackup
        CTP_backup = Open(uc)
        uc.ralwaysbackup.Checked = True
        uc.txtBKdestination.Text = ""
        Using d As New Dialogs()
            uc.btnok.PerformClick()
        End Using
        Try
            Host.Application.Workbooks.Open(Path.Combine(dir, "Sales.csv"))
            Dim copy = Directory.GetFiles(dir).Single(Function(f) Path.GetFileName(f) <> "Sales.csv")
            Assert.Matches("Sales \d{2}\w{3}\d{4} \d{6}\.csv$", copy)
        Finally
            ' The flag is cleared so workbooks opened by later tests are not copied.
            Registry.SetValue(BCK, "BKUPALLALWAYS", "False")
        End Try
    End Sub

    ' ---- Navigation ----

    <Fact>
    Public Sub NavigationOpensAndItsButtonsWorkOnWhatItLists()
        NewSheet()
        Dim uc As New UCnavigation
        CTP_navigation = Open(uc)
        ' Windows' own windows can't be walked here, so no workbook is listed.
        Assert.Empty(uc.lworkbooks.Items)
        ' Items are added by hand, since the pane lists none here.
        uc.lworksheets.Items.AddRange({"b", "c", "a"})
        uc.btnsortdesc.PerformClick()
        Assert.Equal({"c", "b", "a"}, uc.lworksheets.Items.Cast(Of String)().ToArray())
        ' Refresh rebuilds the list from what the pane finds, which here is nothing.
        uc.btnrefresh.PerformClick()
        Assert.Empty(uc.lworksheets.Items)
    End Sub

    ' ---- Row to column ----

    ''' <summary>Answers a file dialog with its Save button, as a user keeping the proposed name does.</summary>
    Private Shared Function ClickSave(ByVal f As Form, ByVal text As String) As DialogResult
        ' all refers to itself inside its own lambda, which works because the variable is
        ' captured. It yields every descendant control, each before its children.
        Dim all As Func(Of Control, IEnumerable(Of Control)) = Function(c) c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(all(x)))
        ' Ampersands are removed because they mark mnemonics in button text. First throws if the
        ' dialog has no Save button.
        all(f).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Save").PerformClick()
        Return DialogResult.OK
    End Function

    Private Shared Function RowToColumnWindow() As frmrowtocol
        ' The most recently opened row-to-column window is the last of its type in OpenForms.
        Return Application.OpenForms.OfType(Of frmrowtocol)().Last()
    End Function

    <Fact>
    Public Sub RowToColumnShowsTheSelectedRowAgainstItsHeaders()
        Dim ws = NewSheet({"Name", "City", "Age"}, {"Ann", "Oslo", 31}, {"Bob", "Rome", 40})
        ' Row 3 is Bob's row, and row 1 holds the headers.
        ws.Range("A3:C3").Select()
        Dim uc As New UCrowtocol
        CTP_row_to_col = Open(uc)
        uc.chkheaderrow.Checked = True
        uc.UDheaderrow.Value = 1
        uc.btnok.PerformClick()
        Dim frm = RowToColumnWindow()
        Try
            Assert.Equal({"Column=Value", "Name=Bob", "City=Rome", "Age=40"},
                         frm.lvrowtocol.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(0).Text & "=" & i.SubItems(1).Text).ToArray())
            Dim txt = Path.Combine(TempDir(), "row.txt")
            ' The file name is set before the menu click, so the save dialog only needs its Save
            ' button pressed.
            frm.SaveFileDialog1.FileName = txt
            Using d As New Dialogs(AddressOf ClickSave)
                frm.mnusaveas.PerformClick()
            End Using
            Assert.StartsWith("Name".PadRight(30) & "Bob", File.ReadAllLines(txt)(1))
        Finally
            ' The window is closed even when an assertion fails. The check after it confirms that
            ' events were turned back on.
            frm.Close()
        End Try
        Assert.True(Host.Application.EnableEvents)
    End Sub

    <Fact>
    Public Sub RowToColumnListsNumberHeadersAndLeavesEventsAndCalculationOn()
        ' The headers are numbers, not text, and must still be listed as header names.
        Dim ws = NewSheet({2024, 2025}, {"Ann", 31})
        ws.Range("A2:B2").Select()
        Dim uc As New UCrowtocol
        CTP_row_to_col = Open(uc)
        uc.chkheaderrow.Checked = True
        uc.UDheaderrow.Value = 1
        uc.btnok.PerformClick()
        Dim frm = RowToColumnWindow()
        Try
            Assert.Equal({"Column=Value", "2024=Ann", "2025=31"},
                         frm.lvrowtocol.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(0).Text & "=" & i.SubItems(1).Text).ToArray())
        Finally
            frm.Close()
        End Try
        Assert.True(Host.Application.EnableEvents)
        Assert.Equal(Excel.XlCalculation.xlCalculationAutomatic, Host.Application.Calculation)
    End Sub

    <Fact>
    Public Sub RowToColumnRefusesMoreThanOneRow()
        Dim ws = NewSheet({"Name"}, {"Ann"})
        ' Two rows are selected, which must be refused.
        ws.Range("A1:A2").Select()
        Dim uc As New UCrowtocol
        CTP_row_to_col = Open(uc)
        Using d As New Dialogs()
            uc.btnok.PerformClick()
            Assert.Equal({"Please select one row only."}, d.Seen)
        End Using
    End Sub

    ' ---- Comments assistant ----

    ''' <summary>A1 "Pen" with the comment "blue ink", B2 "Pad" with "lined ink", A2 "Cup" without one; A1:B2 selected.</summary>
    Private Shared Function Commented() As Excel.Worksheet
        ' A1 holds Pen, A2 holds Cup and B2 holds Pad. B1 is empty.
        Dim ws = NewSheet({"Pen"}, {"Cup", "Pad"})
        ws.Range("A1").AddComment("blue ink")
        ws.Range("B2").AddComment("lined ink")
        ws.Range("A1:B2").Select()
        Return ws
    End Function

    Private Shared Function OpenComments() As UCcomments
        Dim uc As New UCcomments
        CTP_comments = Open(uc)
        ' All three backup-sheet options are off, so no extra sheets change the workbook's sheet
        ' order.
        uc.chkbackupsheet.Checked = False : uc.chkbackupsheet1.Checked = False : uc.chkbackupsheet2.Checked = False
        Return uc
    End Function

    <Fact>
    Public Sub CommentsAreListedInANewFirstSheet()
        Dim ws = Commented()
        Dim uc = OpenComments()
        ' Listing lives on the convert tab and is run by that tab's own OK button, btnok1.
        uc.tbcomments.SelectedTab = uc.tbconvert
        uc.chkallsheetslistcomments.Checked = True
        uc.btnok1.PerformClick()
        Dim list As Excel.Worksheet = Host.Application.ActiveSheet
        ' The new list sheet must be both active and first in the workbook.
        Assert.Same(list, ws.Parent.Worksheets(1))
        ' Range.Value returns an array based at 1, so it is rebased to zero to compare with the
        ' literal.
        Assert.Equal(New Object(,) {{"Sheet Name", "Cell Text", "Comment"}, {"Sheet1", "Pen", "blue ink"}, {"Sheet1", "Pad", "lined ink"}},
                     ToZeroBased(list.Range("A1:C3").Value))
    End Sub

    Private Shared Function ToZeroBased(ByVal v As Object(,)) As Object(,)
        ' A Visual Basic array declaration takes upper bounds, hence GetLength - 1.
        Dim r(v.GetLength(0) - 1, v.GetLength(1) - 1) As Object
        For i = 0 To v.GetLength(0) - 1
            For j = 0 To v.GetLength(1) - 1
                ' Offsetting by each lower bound makes the copy work for any base.
                r(i, j) = v(i + v.GetLowerBound(0), j + v.GetLowerBound(1))
            Next
        Next
        Return r
    End Function

    <Fact>
    Public Sub CommentsOfTheSelectionAreShownAndHidden()
        Dim ws = Commented()
        Dim uc = OpenComments()
        ' The same pane is used twice: first showing the comments in the selection, then hiding
        ' them.
        uc.chkshowselectedcomments.Checked = True
        uc.btnok.PerformClick()
        Assert.True(ws.Range("A1").Comment.Visible AndAlso ws.Range("B2").Comment.Visible)
        uc.chkselectedhidecomments.Checked = True
        uc.btnok.PerformClick()
        Assert.False(ws.Range("A1").Comment.Visible OrElse ws.Range("B2").Comment.Visible)
    End Sub

    <Fact>
    Public Sub CommentsAreCopiedToCellsAndCellsToComments()
        Dim ws = Commented()
        Dim uc = OpenComments()
        uc.tbcomments.SelectedTab = uc.tbconvert
        uc.chkconvertselectedcommentstocells.Checked = True
        ' Comments move with their offset from the selection's corner: A1 goes to D1 and B2 goes
        ' to E2, three columns right of D1's corner.
        uc.txtRange2.Text = "D1"
        uc.btnok1.PerformClick()
        Assert.Equal("blue ink", ws.Range("D1").Value)
        Assert.Equal("lined ink", ws.Range("E2").Value)
        ' Cell values become comments laid out from G1 in the same way: A1 to G1, A2 to G2, B2 to
        ' H2.
        uc.chkconvertcelltocomments.Checked = True
        uc.txtRange1.Text = "G1"
        uc.btnok1.PerformClick()
        Assert.Equal("Pen", ws.Range("G1").Comment.Text())
        Assert.Equal("Cup", ws.Range("G2").Comment.Text())
        Assert.Equal("Pad", ws.Range("H2").Comment.Text())
    End Sub

    <Fact>
    Public Sub CommentsTextIsReplacedAndCommentsDeleted()
        Dim ws = Commented()
        Dim uc = OpenComments()
        uc.tbcomments.SelectedTab = uc.tbsearchreplace
        ' "ink" is replaced by "gel" inside every comment in the selection.
        uc.txtoldvalue.Text = "ink" : uc.txtnewvalue.Text = "gel"
        uc.btnok2.PerformClick()
        Assert.Equal("blue gel", ws.Range("A1").Comment.Text())
        Assert.Equal("lined gel", ws.Range("B2").Comment.Text())
        ' Only A1 is selected, so only its comment should be deleted.
        ws.Range("A1").Select()
        uc.tbcomments.SelectedTab = uc.tbconvert
        uc.chkdeleteselectedcomments.Checked = True
        uc.btnok1.PerformClick()
        Assert.Null(ws.Range("A1").Comment)
        Assert.NotNull(ws.Range("B2").Comment)
    End Sub

    <Fact>
    Public Sub CommentsWithNothingToWorkOnSayWhy()
        Dim ws = Commented()
        ' A2 has no comment. Showing the selection's comments is refused, then the empty Old and
        ' New fields are refused, in that order.
        ws.Range("A2").Select()
        Dim uc = OpenComments()
        uc.chkshowselectedcomments.Checked = True
        Using d As New Dialogs()
            uc.btnok.PerformClick()
            uc.tbcomments.SelectedTab = uc.tbsearchreplace
            uc.txtoldvalue.Text = "" : uc.txtnewvalue.Text = ""
            uc.btnok2.PerformClick()
            Assert.Equal({"-No comments were found in the selected range.", "Please fill in Old value" & vbNewLine & "Please fill in New Value" & vbNewLine}, d.Seen)
        End Using
    End Sub

    ' ---- Convert hyperlinks ----

    Private Shared Function OpenConvertHyperlinks() As UCconverthyperlinks
        Dim uc As New UCconverthyperlinks
        CTP_converthyperlinks = Open(uc)
        Return uc
    End Function

    <Fact>
    Public Sub HyperlinksBecomeCellContentsBesideTheResultCell()
        Dim ws = NewSheet({"Docs"}, {"Home"})
        ws.Hyperlinks.Add(ws.Range("A1"), "https://example.com/docs")
        ' An in-workbook link has an empty address and a sub-address.
        ws.Hyperlinks.Add(ws.Range("A2"), "", "Sheet1!C5")
        ws.Range("A1:A2").Select()
        Dim uc = OpenConvertHyperlinks()
        uc.rHyperlinkstoCellContents.Checked = True
        uc.txtResultRange.Text = "C1"
        uc.btngenerate.PerformClick()
        ' A web link yields its address; an in-workbook link yields its sub-address.
        Assert.Equal("https://example.com/docs", ws.Range("C1").Value)
        Assert.Equal("Sheet1!C5", ws.Range("C2").Value)
    End Sub

    <Fact>
    Public Sub ALinkToASheetComesBackWithItsFullTarget()
        ' The cell text matches the sheet's own name. Turned into a link to that place and back
        ' again, it comes out as a quoted sheet reference to A1.
        Dim ws = NewSheet({"people"})
        ws.Name = "people"
        ws.Range("A1").Select()
        Dim uc = OpenConvertHyperlinks()
        uc.rCellContentstoHyperlinks.Checked = True
        uc.chkUseFormula.Checked = False
        uc.chkHyperlinksLinkedPlaces.Checked = True
        uc.txtResultRange.Text = "C1"
        uc.btngenerate.PerformClick()
        ws.Range("C1").Select()
        uc.rHyperlinkstoCellContents.Checked = True
        uc.txtResultRange.Text = "E1"
        uc.btngenerate.PerformClick()
        Assert.Equal("'people'!A1", ws.Range("E1").Value)
    End Sub

    <Fact>
    Public Sub CellContentsBecomeHyperlinksOrHyperlinkFormulas()
        Dim ws = NewSheet({"https://example.org"}, {"Sales"})
        ws.Range("A1:A2").Select()
        Dim uc = OpenConvertHyperlinks()
        uc.rCellContentstoHyperlinks.Checked = True
        uc.chkUseFormula.Checked = False
        uc.chkHyperlinksLinkedPlaces.Checked = False
        uc.txtResultRange.Text = "C1"
        uc.btngenerate.PerformClick()
        ' Without linked places, the URL text becomes a real hyperlink while "Sales" is copied as
        ' plain text.
        Assert.Equal("https://example.org", ws.Range("C1").Hyperlinks(1).Address)
        Assert.Equal("Sales", ws.Range("C2").Value)
        uc.chkHyperlinksLinkedPlaces.Checked = True
        uc.chkUseFormula.Checked = True
        uc.txtResultRange.Text = "E1"
        uc.btngenerate.PerformClick()
        ' With linked places and formulas on, "Sales" becomes a HYPERLINK formula to A1 of a sheet
        ' of that name.
        Assert.Equal("=HYPERLINK(""#'Sales'!A1"",""Sales"")", ws.Range("E2").Formula)
        Assert.Equal("Sales", ws.Range("E2").Value)
    End Sub

    <Fact>
    Public Sub ConvertHyperlinksWithoutAResultCellAsksForIt()
        Dim ws = NewSheet({"x"})
        ws.Range("A1").Select()
        Dim uc = OpenConvertHyperlinks()
        uc.rCellContentstoHyperlinks.Checked = True
        ' An empty result range is refused first; then a two-cell result range is refused, since
        ' one cell is required.
        uc.txtResultRange.Text = ""
        Using d As New Dialogs()
            uc.btngenerate.PerformClick()
            uc.txtResultRange.Text = "C1:C2"
            uc.btngenerate.PerformClick()
            Assert.Equal({"-Result range is missing." & vbCrLf, "-Please select one cell."}, d.Seen)
        End Using
    End Sub

    ' ---- ThisAddIn's workbook events ----

    <Fact>
    Public Sub ANewSheetAfterACustomListNameTakesTheNextName()
        Dim ws = NewSheet()
        Dim wb As Excel.Workbook = ws.Parent
        ws.Name = "Mon"
        ' After a tab named Mon, the new sheet takes the next weekday name, Tue.
        wb.Worksheets.Add(After:=ws)
        Assert.Equal({"Mon", "Tue"}, SheetNames(wb))
        ws.Name = "Sat"
        wb.Worksheets(1).Activate()
        wb.Worksheets.Add(After:=ws)
        ' Sat is the last weekday name, so the next sheet gets the ordinary default name, Sheet3.
        Assert.Equal({"Sat", "Sheet3", "Tue"}, SheetNames(wb))
    End Sub
End Class
