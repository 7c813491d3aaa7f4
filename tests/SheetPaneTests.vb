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
    Private Const DSE = "HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DSE"
    Private Const BCK = "HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\BCK"

    ''' <summary>Adds the pane as its ribbon handler does and shows it, which loads it.</summary>
    Private Shared Function Open(ByVal uc As UserControl) As Microsoft.Office.Tools.CustomTaskPane
        Dim pane = Globals.ThisAddIn.CustomTaskPanes.Add(uc, " ")
        pane.Visible = True
        uc.CreateControl()
        Return pane
    End Function

    ''' <summary>A fresh workbook whose first sheet holds the given rows from A1.</summary>
    Private Shared Function NewSheet(ByVal ParamArray rows As Object()()) As Excel.Worksheet
        Dim wb = Host.Application.Workbooks.Add()
        Dim ws As Excel.Worksheet = wb.Worksheets(1)
        For r = 0 To rows.Length - 1
            For c = 0 To rows(r).Length - 1
                If rows(r)(c) IsNot Nothing Then ws.Cells(r + 1, c + 1).Value = rows(r)(c)
            Next
        Next
        Return ws
    End Function

    Private Shared Function TempDir() As String
        Dim d = Path.Combine(Path.GetTempPath(), "dfe_sheets_" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(d)
        Return d
    End Function

    Private Shared Function SheetNames(ByVal wb As Excel.Workbook) As String()
        Return wb.Sheets.Cast(Of Excel.Worksheet)().Select(Function(s) s.Name).ToArray()
    End Function

    ' ---- Export worksheets ----

    <Fact>
    Public Sub ExportSavesEachTickedSheetInAFolderNamedAfterTheWorkbook()
        Dim ws = NewSheet({"City"}, {"Oslo"})
        ws.Name = "North"
        Dim south As Excel.Worksheet = ws.Parent.Worksheets.Add(After:=ws)
        south.Name = "South" : south.Range("A1").Value = "Rome"
        Dim dir = TempDir()
        Registry.SetValue(DSE, "LD", dir)
        Dim uc As New UCexportsheets
        CTP_exportsheets = Open(uc)
        uc.cfileformat.SelectedIndex = 4
        uc.chkopenfolder.Checked = False
        Using d As New Dialogs(Function(f, s) DialogResult.OK)
            uc.btnexport.PerformClick()
            Dim folder = Path.Combine(dir, ws.Parent.Name)
            Assert.Equal("City" & vbCrLf & "Oslo" & vbCrLf, File.ReadAllText(Path.Combine(folder, "North.csv")))
            Assert.Equal("Rome" & vbCrLf, File.ReadAllText(Path.Combine(folder, "South.csv")))
            Assert.Contains("You can find the files in " & dir & "\" & ws.Parent.Name, d.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub ExportAsPdfGoesThroughTheFixedFormatExport()
        Dim ws = NewSheet({"Total", 12})
        Dim dir = TempDir()
        Registry.SetValue(DSE, "LD", dir)
        Dim uc As New UCexportsheets
        CTP_exportsheets = Open(uc)
        uc.cfileformat.SelectedIndex = 10
        uc.chkopenfolder.Checked = False
        Using d As New Dialogs(Function(f, s) DialogResult.OK)
            uc.btnexport.PerformClick()
        End Using
        Dim pdf = File.ReadAllText(Path.Combine(dir, ws.Parent.Name, "Sheet1.pdf"))
        Assert.StartsWith("%PDF", pdf)
        Assert.Contains("Total" & vbTab & "12", pdf)
    End Sub

    <Fact>
    Public Sub ExportWithoutAFormatAsksForOne()
        NewSheet({"x"})
        Dim uc As New UCexportsheets
        CTP_exportsheets = Open(uc)
        uc.cfileformat.SelectedIndex = -1
        Using d As New Dialogs()
            uc.btnexport.PerformClick()
            Assert.Equal({"Please select File Format"}, d.Seen)
        End Using
    End Sub

    ' ---- Files lister ----

    <Fact>
    Public Sub FilesListerWritesTheFolderFilesAsLinksWithTheirColumns()
        Dim dir = TempDir()
        Dim report = Path.Combine(dir, "report.txt")
        File.WriteAllText(report, "")
        File.WriteAllText(Path.Combine(dir, "data.csv"), "")
        Dim ws = NewSheet()
        ws.Range("B2").Select()
        Dim uc As New UCimportfilesnames
        CTP_importfilesnames = Open(uc)
        uc.txtfolderpath.Text = dir
        uc.txtfiletype.Text = "txt"
        uc.chkfilestypes.Checked = True : uc.chkfolderpath.Checked = True : uc.chkfilespath.Checked = True
        uc.chkbackupsheet.Checked = False
        uc.btnimport.PerformClick()
        Assert.Equal({"Files Name", "File Type", "Folder Path", "File Path", "Comments"},
                     Enumerable.Range(2, 5).Select(Function(c) CStr(ws.Cells(2, c).Value)).ToArray())
        Assert.Equal("=HYPERLINK(""" & report & """,""report"")", ws.Range("B3").Formula)
        Assert.Equal("report", ws.Range("B3").Value)
        Assert.Equal(".txt", ws.Range("C3").Value)
        Assert.Equal(dir, ws.Range("D3").Value)
        Assert.Equal(report, ws.Range("E3").Value)
        Assert.Null(ws.Range("B4").Value)
    End Sub

    <Fact>
    Public Sub FilesListerWithoutATypeListsSubfoldersToo()
        Dim dir = TempDir()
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
        Assert.Equal("inner", ws.Range("A2").Value)
        Assert.Equal("Comments", ws.Range("B1").Value)
    End Sub

    <Fact>
    Public Sub FilesListerWithoutAFolderAsksForIt()
        NewSheet()
        Dim uc As New UCimportfilesnames
        CTP_importfilesnames = Open(uc)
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
        wb.Worksheets.Add(After:=wb.Worksheets(1)).Name = "Apple"
        wb.Worksheets.Add(After:=wb.Worksheets(2)).Name = "banana"
        Dim uc As New UCsortsheets
        CTP_sortsheets = Open(uc)
        uc.chkalphanumeric.Checked = True
        uc.chkalphaascending.Checked = True
        uc.btnok.PerformClick()
        Assert.Equal({"Apple", "banana", "cherry"}, SheetNames(wb))
        uc.chkalphadescending.Checked = True
        uc.btnok.PerformClick()
        Assert.Equal({"cherry", "banana", "Apple"}, SheetNames(wb))
    End Sub

    <Fact>
    Public Sub SortSheetsByDateNamesAndByACustomList()
        Dim ws = NewSheet()
        Dim wb As Excel.Workbook = ws.Parent
        ws.Name = "2024-03-01"
        wb.Worksheets.Add(After:=wb.Worksheets(1)).Name = "2023-12-24"
        wb.Worksheets.Add(After:=wb.Worksheets(2)).Name = "2024-01-15"
        Dim uc As New UCsortsheets
        CTP_sortsheets = Open(uc)
        uc.chkdate.Checked = True
        uc.chkdateascending.Checked = True
        uc.btnok.PerformClick()
        Assert.Equal({"2023-12-24", "2024-01-15", "2024-03-01"}, SheetNames(wb))

        wb.Worksheets(1).Name = "Notes"
        wb.Worksheets(2).Name = "Wed"
        wb.Worksheets(3).Name = "Mon"
        Assert.Contains("Sun,Mon,Tue,Wed,Thu,Fri,Sat", uc.cCustomLists.Items.Cast(Of String)())
        uc.cBasedOnCustomList.Checked = True
        uc.cCustomLists.Text = "Sun,Mon,Tue,Wed,Thu,Fri,Sat"
        uc.btnok.PerformClick()
        Assert.Equal({"Mon", "Wed", "Notes"}, SheetNames(wb))
    End Sub
End Class
