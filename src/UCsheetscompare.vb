' Compares two worksheets and writes the result to a new workbook. Each sheet comes from the
' active workbook or from a file opened read-only in a hidden Excel instance. CompareSheets drives
' the run: it quiets Excel through HardenExcel, then loads both used ranges as value arrays with
' ReadSource. Next it fills a list of DiffRow items plus cell and row coordinates, using either
' ComparePeer (same row positions) or CompareByColumn (rows matched by a key column). BuildOutput
' then copies both sheets into the new workbook, colours changed cells and added or removed rows,
' and has WriteReportSheets list each difference with a jump link. cmpCaseSensitive must be set
' before comparing, because ValsDiffer and the key dictionaries read it.
#Region "Imports"
Imports Microsoft.Office.Interop

Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports System.Text
Imports System.Runtime.InteropServices
#End Region

Public Class UCsheetscompare

#Region "Variables"

  ''' <summary>
  ''' Returns the system tick count in milliseconds; used only by Sleep to measure elapsed time.
  ''' </summary>
  Private Declare Function GetTickCount Lib "kernel32" () As Long

  Private fnt As System.Drawing.Font
  ''' <summary>
  ''' Set to the pane instance in the Load handler, giving shared access to the loaded pane.
  ''' </summary>
  Public Shared f As UCsheetscompare

  ''' <summary>
  ''' Report lines per Differences sheet; for example, 2,500,000 differences give ceil(2.5) = 3
  ''' report sheets.
  ''' </summary>
  Private Const ROWS_PER_SHEET As Integer = 1000000   ' limite dure 1 048 576 lignes / onglet Excel
  ''' <summary>
  ''' Rows in each array written to Excel in one assignment, so a part of 1,000,000 lines takes 40
  ''' writes instead of one per cell.
  ''' </summary>
  Private Const WRITE_BLOCK    As Integer = 25000      ' lignes ecrites par bloc
  ''' <summary>
  ''' Read by ValsDiffer and by the key dictionaries in CompareByColumn; header lookup in
  ''' HeaderIndex ignores it and always ignores case.
  ''' </summary>
  Private cmpCaseSensitive As Boolean = False          ' id.; pose par CompareSheets

#End Region

#Region "Inner types"

  ''' <summary>
  ''' Snapshot of a used range. Vals holds the range's Value: a 1-based two-dimensional array, or a
  ''' single scalar when the range is one cell (see CellAt). Ok is False when reading failed or
  ''' fewer than two cells are non-empty.
  ''' </summary>
  Private Class SheetData          ' donnees d'une feuille (lecture en bloc)
    Public Vals   As Object
    Public Rows   As Long
    Public Cols   As Long
    Public Ok     As Boolean
  End Class

  ''' <summary>
  ''' Each item becomes one report line; TargetSheet and TargetAddr build the HYPERLINK formula that
  ''' jumps to the cell or row in the copied sheets.
  ''' </summary>
  Private Class DiffRow            ' une ligne du rapport de differences
    Public Kind        As String   ' "Changed" / "Added" / "Removed"
    Public KeyText     As String
    Public ColName     As String
    Public OldVal      As String
    Public NewVal      As String
    Public TargetSheet As String
    Public TargetAddr  As String
  End Class

  ''' <summary>
  ''' Excel application settings captured before a run so SoftenExcel can put them back.
  ''' </summary>
  Private Structure ExcelState
    Public ScreenUpdating As Boolean
    Public DisplayAlerts  As Boolean
    Public EnableEvents   As Boolean
    Public Cursor         As Excel.XlMousePointer
  End Structure

#End Region

#Region "Excel hygiene & progress"

  ''' <summary>
  ''' Records the four settings, then turns off screen updating, alerts and events and shows the
  ''' wait cursor, so bulk writes run without redraws or prompts. Any COM error is swallowed and the
  ''' fields read so far are returned.
  ''' </summary>
  Private Function HardenExcel(ByVal xl As Object) As ExcelState
    HardenExcel = New ExcelState()
    Try
      HardenExcel.ScreenUpdating = xl.ScreenUpdating
      HardenExcel.DisplayAlerts = xl.DisplayAlerts
      HardenExcel.EnableEvents = xl.EnableEvents
      HardenExcel.Cursor = xl.Cursor
      xl.ScreenUpdating = False
      xl.DisplayAlerts = False
      xl.EnableEvents = False
      xl.Cursor = Excel.XlMousePointer.xlWait
    Catch
    End Try
  End Function

  ''' <summary>
  ''' Restores the settings in reverse order of HardenExcel; called from the Finally of
  ''' CompareSheets, so it runs on success, early exit and error alike.
  ''' </summary>
  Private Sub SoftenExcel(ByVal xl As Object, ByVal prev As ExcelState)
    Try
      xl.Cursor = prev.Cursor
      xl.EnableEvents = prev.EnableEvents
      xl.DisplayAlerts = prev.DisplayAlerts
      xl.ScreenUpdating = prev.ScreenUpdating
    Catch
    End Try
  End Sub

  ''' <summary>
  ''' Refresh repaints the label at once so the text appears while the comparison is still running
  ''' on the same thread.
  ''' </summary>
  Private Sub UpdateLabel(ByVal text As String)
    Try
      Label5.Visible = True
      Label5.Text = text
      Label5.Refresh()
    Catch
    End Try
  End Sub

  ''' <summary>
  ''' Clears the progress label after a run; errors are ignored as in UpdateLabel.
  ''' </summary>
  Private Sub HideLabel()
    Try
      Label5.Visible = False
      Label5.Text = ""
    Catch
    End Try
  End Sub

  ''' <summary>
  ''' Shows a percentage only when it has grown by at least 5 points since the last shown value, or
  ''' reached 100, to limit repaints. Example: lastPct 0 and current 64 of 1,000 give 6, so "6 %" is
  ''' shown and lastPct becomes 6. A total of zero or less shows nothing, avoiding division by zero.
  ''' </summary>
  Private Sub ShowProgress(ByVal phase As String, ByVal current As Long, ByVal total As Long, ByRef lastPct As Integer)
    If total <= 0 Then Return
    Dim pct As Integer = CInt(current * 100 \ total)
    If (pct - lastPct) >= 5 OrElse pct = 100 Then
      UpdateLabel(phase & "  " & pct.ToString() & " %")
      lastPct = pct
    End If
  End Sub

  ''' <summary>
  ''' Prefixes an apostrophe to values starting with "=" so Excel stores them as text instead of
  ''' evaluating them as formulas when the report array is written; Nothing becomes an empty string.
  ''' </summary>
  Private Function SafeText(ByVal s As String) As String
    If s Is Nothing Then Return ""
    If s.Length > 0 AndAlso s(0) = "="c Then Return "'" & s
    Return s
  End Function

  ''' <summary>
  ''' Converts a 1-based column number to letters in bijective base 26. Example 28: (27 Mod 26) = 1
  ''' gives "B" and col becomes 27 \ 26 = 1; then 0 gives "A", so the result is "AB". Zero or a
  ''' negative number returns an empty string.
  ''' </summary>
  Private Function ColumnLetter(ByVal col As Long) As String
    Dim result As String = ""
    While col > 0
      Dim m As Long = (col - 1) Mod 26
      result = ChrW(65 + m) & result
      col = (col - 1) \ 26
    End While
    Return result
  End Function

#End Region

#Region "Compare Sheets entry point"

  ''' <summary>
  ''' Asks for confirmation, then checks that both sheet names, and in key-column mode the column
  ''' name, are filled. Missing field names are listed in one message and nothing runs until all are
  ''' present.
  ''' </summary>
  Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
    If MsgBox(LocalizationService.T("Old and New sheets must have the same format and number of columns, do you want to continue?"), MsgBoxStyle.YesNo, LocalizationService.T("Compare Sheets")) = vbYes Then
      Dim missingFields As String = ""
      If coldsheet.Text = "" Then missingFields += "Old Sheet" & vbCrLf
      If cnewsheet.Text = "" Then missingFields += "New Sheet" & vbCrLf
      If rbasedoncolumn.Checked And (ccolumn.Text = "") Then missingFields += "Based on Column" & vbCrLf

      If missingFields <> "" Then
        MsgBox(missingFields, vbCritical, LocalizationService.T("Missing Data"))
        Exit Sub
      End If

      CompareSheets()
    End If
  End Sub

  ''' <summary>
  ''' Waits the given number of seconds while pumping Windows messages with DoEvents, so the pane
  ''' keeps responding during the wait.
  ''' </summary>
  Public Sub Sleep(Seconds As Long)
    Dim lEnd As Long = GetTickCount + Seconds * 1000
    Do While GetTickCount < lEnd
      System.Windows.Forms.Application.DoEvents()
    Loop
  End Sub

  ''' <summary>
  ''' Releases the COM reference held by the runtime wrapper; any exception from the release is
  ''' ignored.
  ''' </summary>
  Private Sub ReleaseComObject(ByVal obj As Object)
    Try
      Marshal.ReleaseComObject(obj)
      obj = Nothing
    Catch ex As Exception
      obj = Nothing
    End Try
  End Sub

  ''' <summary>
  ''' Runs one comparison: read both sheets, compare in the chosen mode, build the output workbook.
  ''' The Finally block quits the hidden helper instance if ReadSource created one, hides the
  ''' progress label and restores Excel settings, whether the run ended normally, by early exit or
  ''' by error.
  ''' </summary>
  Private Sub CompareSheets()

    Dim xl As Excel.Application = Globals.ThisAddIn.Application
    Dim helper As Excel.Application = Nothing
    Dim prev As ExcelState = HardenExcel(xl)
    ' get_out is checked inside the comparison loops, which stop early when it is True; it is
    ' reset here so only a later change stops this run.
    get_out = False
    cmpCaseSensitive = chkCaseSensitive.Checked

    Try
      UpdateLabel(LocalizationService.T("Reading sheets..."))

      ' helper is passed ByRef, so the first external read creates the hidden instance and the
      ' second one reuses it.
      Dim oldData As SheetData = ReadSource(xl, helper, True)
      Dim newData As SheetData = ReadSource(xl, helper, False)

      ' Ok is False when a read failed or a sheet had fewer than two non-empty cells, for example
      ' a sheet holding only one header cell.
      If oldData Is Nothing OrElse newData Is Nothing OrElse Not oldData.Ok OrElse Not newData.Ok Then
        MsgBox(LocalizationService.T("Nothing to compare, old or new sheets or both sheets are empty. Make sure first row is the columns headers"), vbCritical, LocalizationService.T("Compare sheets"))
        Exit Sub
      End If

      UpdateLabel(LocalizationService.T("Comparing..."))

      ' The comparison fills these four lists together. diffs feeds the report, changedNew holds
      ' (row, column) pairs to colour in the New copy, and the two row lists mark whole rows to
      ' colour in the New and Old copies.
      Dim diffs        As New List(Of DiffRow)
      Dim changedNew   As New List(Of Long())   ' (ligne, colonne) en couleur "Update"
      Dim addedNewRows As New List(Of Long)
      Dim removedOldRows As New List(Of Long)

      If rpeertopeer.Checked Then
        ComparePeer(oldData, newData, diffs, changedNew, addedNewRows, removedOldRows)
      Else
        ' CompareByColumn returns False only when the key column is missing from a sheet; it has
        ' already shown a message, so no output is built.
        If Not CompareByColumn(oldData, newData, diffs, changedNew, addedNewRows, removedOldRows) Then
          Exit Sub
        End If
      End If

      UpdateLabel(LocalizationService.T("Building report..."))
      BuildOutput(xl, oldData, newData, diffs, changedNew, addedNewRows, removedOldRows)

    Catch ex As Exception
      MsgBox(LocalizationService.T("Error:") & ex.Message, vbCritical, LocalizationService.T("Compare Sheets"))
    Finally
      Try
        If helper IsNot Nothing Then
          helper.Quit()
          ReleaseComObject(helper)
        End If
      Catch
      End Try
      HideLabel()
      SoftenExcel(xl, prev)
    End Try

  End Sub

  ''' <summary>
  ''' Reads one side's used range into a SheetData. A file source opens the path stored in the
  ''' browse button's Tag, read-only, in the hidden helper instance; otherwise a worksheet of the
  ''' active workbook is used. Values are copied into d.Vals before the Finally closes the helper
  ''' workbook without saving. Any error leaves Ok False instead of propagating.
  ''' </summary>
  Private Function ReadSource(ByVal xl As Object, ByRef helper As Excel.Application, ByVal isOld As Boolean) As SheetData
    Dim d As New SheetData()
    Dim wbHelper As Object = Nothing

    Try
      Dim isExternal As Boolean = If(isOld, roldexternal.Checked, rnewexternal.Checked)
      Dim sName As String = If(isOld, coldsheet.Text, cnewsheet.Text)
      Dim xlSheet, xlUsed As Object

      If isExternal Then
        ' Lecture silencieuse sans suivi du fichier source
        Dim sourcePath As String = CStr(If(isOld, btnoldbrowse.Tag, btnnewbrowse.Tag))
        ' No stored path means no file was picked; the empty SheetData has Ok False and the run
        ' stops with the nothing-to-compare message.
        If String.IsNullOrEmpty(sourcePath) Then Return d

        ' Created once and kept in the ByRef parameter; CompareSheets quits it in its Finally.
        If helper Is Nothing Then
          helper = New Excel.Application()
          helper.Visible = False
          helper.DisplayAlerts = False
          helper.ScreenUpdating = False
        End If
        ' The third argument opens the file read-only, so the source file is not changed.
        wbHelper = helper.Workbooks.Open(sourcePath, 0, True)
        xlSheet = wbHelper.Sheets(sName)
      Else
        xlSheet = xl.ActiveWorkbook.Worksheets(sName)
      End If

      xlUsed = xlSheet.UsedRange

      ' Counts start at the used range's own first cell, so row 1 of the array is the first used
      ' row, which the comparison treats as the header.
      d.Rows = xlUsed.Rows.Count
      d.Cols = xlUsed.Columns.Count
      d.Vals = xlUsed.Value
      ' CountA must come from the application that owns the range, hence helper for files; more
      ' than one non-empty cell is required, for example a header plus at least one value.
      d.Ok = (CLng(If(isExternal, CObj(helper), xl).WorksheetFunction.CountA(xlUsed)) > 1)

    Catch
      d.Ok = False
    Finally
      Try
        If wbHelper IsNot Nothing Then
          wbHelper.Close(False)
          ReleaseComObject(wbHelper)
        End If
      Catch
      End Try
    End Try
    Return d
  End Function

  ''' <summary>
  ''' Compares cell by cell at the same positions, row 1 included, over the larger of the two row
  ''' and column counts. Rows past the end of New are reported as Removed and rows past the end of
  ''' Old as Added. Rows present in both get one Changed entry per differing cell, with out-of-range
  ''' cells read as empty through CellAt.
  ''' </summary>
  Private Sub ComparePeer(ByVal od As SheetData, ByVal nd As SheetData, ByVal diffs As List(Of DiffRow), ByVal changedNew As List(Of Long()), ByVal addedNewRows As List(Of Long), ByVal removedOldRows As List(Of Long))
    Dim totalRows As Long = Math.Max(od.Rows, nd.Rows)
    Dim totalCols As Long = Math.Max(od.Cols, nd.Cols)
    Dim lastPct As Integer = 0

    Dim i As Long = 1
    While i <= totalRows
      ' Leaving here keeps what was found so far; CompareSheets still builds the report from the
      ' partial lists.
      If get_out Then Exit Sub
      ' Progress is updated only every 64 rows, since each update repaints the label.
      If (i And 63) = 0 Then ShowProgress(LocalizationService.T("Comparing..."), i, totalRows, lastPct)

      ' Example: Old has 120 rows and New 100, so rows 101 to 120 are Removed; with the counts
      ' swapped they would be Added.
      If i > nd.Rows Then
        removedOldRows.Add(i)
        diffs.Add(MakeRowDiff("Removed", "Row " & i.ToString(), "Old Sheet", i, od))
      ElseIf i > od.Rows Then
        addedNewRows.Add(i)
        diffs.Add(MakeRowDiff("Added", "Row " & i.ToString(), "New Sheet", i, nd))
      Else
        Dim j As Long = 1
        While j <= totalCols
          Dim ov As Object = CellAt(od, i, j)
          Dim nv As Object = CellAt(nd, i, j)
          If ValsDiffer(ov, nv) Then
            changedNew.Add(New Long() {i, j})
            ' The column label comes from New's header row, and the link points at that cell in
            ' the copied New Sheet.
            diffs.Add(New DiffRow() With {.Kind = "Changed", .KeyText = "Row " & i.ToString(), .ColName = HeaderName(nd, j), .OldVal = ObjToStr(ov), .NewVal = ObjToStr(nv), .TargetSheet = "New Sheet", .TargetAddr = ColumnLetter(j) & i.ToString()})
          End If
          j += 1
        End While
      End If
      i += 1
    End While
  End Sub

  ''' <summary>
  ''' Matches rows by the value in the named key column, found by header text in each sheet so the
  ''' key may sit in different columns. Headers are compared position by position first. Each Old
  ''' data row is then looked up in the New index and its common columns compared, or it is reported
  ''' Removed. Finally each New row whose key is absent from Old is reported Added.
  ''' </summary>
  Private Function CompareByColumn(ByVal od As SheetData, ByVal nd As SheetData, ByVal diffs As List(Of DiffRow), ByVal changedNew As List(Of Long()), ByVal addedNewRows As List(Of Long), ByVal removedOldRows As List(Of Long)) As Boolean
    Dim colName As String = ccolumn.Text
    Dim oldIdx As Long = HeaderIndex(od, colName)
    Dim newIdx As Long = HeaderIndex(nd, colName)

    ' HeaderIndex returns 0 when no header cell matches.
    If oldIdx = 0 OrElse newIdx = 0 Then
      MsgBox(LocalizationService.T("Select a valid column"), vbCritical, LocalizationService.T("Compare Sheets"))
      Return False
    End If

    ' Keys follow the case option, and the same comparer serves both dictionaries, so lookups
    ' agree with ValsDiffer.
    Dim cmp As StringComparer = If(cmpCaseSensitive, StringComparer.Ordinal, StringComparer.OrdinalIgnoreCase)

    ' Key to row number in New, data rows only (row 2 on). With duplicate keys the first row wins,
    ' so later duplicate rows in New are never matched against Old.
    Dim newIndex As New Dictionary(Of String, Long)(cmp)
    Dim r As Long = 2
    While r <= nd.Rows
      Dim _v As String = ObjToStr(CellAt(nd, r, newIdx))
      If Not newIndex.ContainsKey(_v) Then newIndex.Add(_v, r)
      r += 1
    End While

    ' Keys of Old, first occurrence kept as above; used only to detect Added rows in the last
    ' pass.
    Dim oldKeys As New Dictionary(Of String, Long)(cmp)
    r = 2
    While r <= od.Rows
      Dim _v As String = ObjToStr(CellAt(od, r, oldIdx))
      If Not oldKeys.ContainsKey(_v) Then oldKeys.Add(_v, r)
      r += 1
    End While

    ' Data cells are compared only over columns both sheets have; extra columns show up only
    ' through the header pass below.
    Dim commonCols As Long = Math.Min(od.Cols, nd.Cols)

    ' Header pass: compares row 1 across every column of the wider sheet, so a renamed or extra
    ' column appears as a Changed "Header" entry.
    Dim c As Long = 1
    While c <= Math.Max(od.Cols, nd.Cols)
      Dim ov As Object = CellAt(od, 1, c)
      Dim nv As Object = CellAt(nd, 1, c)
      If ValsDiffer(ov, nv) Then
        changedNew.Add(New Long() {1, c})
        diffs.Add(New DiffRow() With {.Kind = "Changed", .KeyText = "Header", .ColName = ColumnLetter(c), .OldVal = ObjToStr(ov), .NewVal = ObjToStr(nv), .TargetSheet = "New Sheet", .TargetAddr = ColumnLetter(c) & "1"})
      End If
      c += 1
    End While

    Dim lastPct As Integer = 0
    Dim ri As Long = 2
    While ri <= od.Rows
      ' Returning True keeps the partial results, which are still written to the report.
      If get_out Then Return True
      If (ri And 63) = 0 Then ShowProgress(LocalizationService.T("Comparing..."), ri, od.Rows, lastPct)

      ' Old values are compared with the matched New row nr, which may sit at another position,
      ' for example Old row 5 against New row 9.
      Dim key As String = ObjToStr(CellAt(od, ri, oldIdx))
      If newIndex.ContainsKey(key) Then
        Dim nr As Long = newIndex(key)
        Dim j As Long = 1
        While j <= commonCols
          Dim ov As Object = CellAt(od, ri, j)
          Dim nv As Object = CellAt(nd, nr, j)
          If ValsDiffer(ov, nv) Then
            changedNew.Add(New Long() {nr, j})
            diffs.Add(New DiffRow() With {.Kind = "Changed", .KeyText = colName & " = " & key, .ColName = HeaderName(nd, j), .OldVal = ObjToStr(ov), .NewVal = ObjToStr(nv), .TargetSheet = "New Sheet", .TargetAddr = ColumnLetter(j) & nr.ToString()})
          End If
          j += 1
        End While
      Else
        removedOldRows.Add(ri)
        diffs.Add(MakeRowDiff("Removed", colName & " = " & key, "Old Sheet", ri, od))
      End If
      ri += 1
    End While

    ' Second pass over New finds keys that never occur in Old; these rows become Added and are
    ' coloured in the New copy.
    Dim ri2 As Long = 2
    While ri2 <= nd.Rows
      If get_out Then Return True
      Dim key As String = ObjToStr(CellAt(nd, ri2, newIdx))
      If Not oldKeys.ContainsKey(key) Then
        addedNewRows.Add(ri2)
        diffs.Add(MakeRowDiff("Added", colName & " = " & key, "New Sheet", ri2, nd))
      End If
      ri2 += 1
    End While

    Return True
  End Function

#End Region

#Region "Output workbook (clone + highlighting)"

  ''' <summary>
  ''' Creates a new workbook with report sheets first, then copies of the New and Old data at
  ''' positions parts+1 and parts+2. It applies the three highlights, then writes the report text.
  ''' Colours from the pane's text boxes are converted to OLE colour values, the form Excel's
  ''' Interior.Color takes.
  ''' </summary>
  Private Sub BuildOutput(ByVal xl As Object, ByVal od As SheetData, ByVal nd As SheetData, ByVal diffs As List(Of DiffRow), ByVal changedNew As List(Of Long()), ByVal addedNewRows As List(Of Long), ByVal removedOldRows As List(Of Long))
    ' Les 3 seuls formats utiles : fond de chaque type de ligne.
    Dim oleUpdate As Integer = ColorTranslator.ToOle(txtupdatecolor.BackColor)
    Dim oleNew    As Integer = ColorTranslator.ToOle(txtnewcolor.BackColor)
    Dim oleRemoved As Integer = ColorTranslator.ToOle(txtremovedcolor.BackColor)

    ' Example: 2,500,000 differences exceed ROWS_PER_SHEET, so parts = ceil(2.5) = 3 and five
    ' sheets are needed: Differences parts at 1 to 3, New Sheet at 4, Old Sheet at 5.
    Dim totalDiffs As Integer = diffs.Count
    Dim reportParts As Integer = 1
    If totalDiffs > ROWS_PER_SHEET Then reportParts = CInt(Math.Ceiling(CDbl(totalDiffs) / CDbl(ROWS_PER_SHEET)))

    ' Classeur avec les onglets Differences + 2 copies (New Sheet / Old Sheet);
    ' on en ajoute autant qu'il faut pour un rapport long
    Dim wb As Object = xl.Workbooks.Add()
    ' Only adds sheets; a new workbook that already has enough keeps its own, and all positions
    ' are taken by index.
    Do While wb.Sheets.Count < reportParts + 2
      wb.Sheets.Add(After:=wb.Sheets(wb.Sheets.Count))
    Loop

    Dim shNew As Object = wb.Sheets(reportParts + 1)
    Dim shOld As Object = wb.Sheets(reportParts + 2)
    shNew.Name = "New Sheet"
    shOld.Name = "Old Sheet"

    UpdateLabel(LocalizationService.T("Writing sheets..."))
    ' Writes each value array back in one assignment, so row and column numbers in the lists map
    ' directly onto these copies.
    WriteBlock(shNew, nd)
    WriteBlock(shOld, od)

    Dim updateAddrs As New List(Of String)()
    ' Each pair is (row, column); for example {12, 3} becomes "C12".
    For Each c As Long() In changedNew
      updateAddrs.Add(ColumnLetter(c(1)) & c(0).ToString())
    Next
    SetInterior(shNew, xl, updateAddrs, oleUpdate)

    Dim newAddrs As New List(Of String)()
    For Each rw As Long In addedNewRows
      ' Added rows are coloured from column A to New's last column, for example "A7:F7" for six
      ' columns; removed rows below use Old's column count.
      newAddrs.Add("A" & rw.ToString() & ":" & ColumnLetter(nd.Cols) & rw.ToString())
    Next
    SetInterior(shNew, xl, newAddrs, oleNew)

    Dim remAddrs As New List(Of String)()
    For Each rw As Long In removedOldRows
      remAddrs.Add("A" & rw.ToString() & ":" & ColumnLetter(od.Cols) & rw.ToString())
    Next
    SetInterior(shOld, xl, remAddrs, oleRemoved)

    Dim changedCount As Integer = 0, addedCount As Integer = 0, removedCount As Integer = 0
    ' Counts per kind for the stats line repeated on every report sheet.
    For Each d As DiffRow In diffs
      Select Case d.Kind
        Case "Changed" : changedCount += 1
        Case "Added" : addedCount += 1
        Case "Removed" : removedCount += 1
      End Select
    Next

    WriteReportSheets(xl, wb, diffs, reportParts, changedCount, addedCount, removedCount,
                      oleUpdate, oleNew, oleRemoved)
    Try
      ' Brings the first Differences sheet to the front; a failure here does not affect the
      ' output.
      wb.Sheets(1).Activate()
    Catch
    End Try
  End Sub

  ''' <summary>
  ''' Writes the report over parts sheets, each with a title in row 1, stats in row 2, headers in
  ''' row 4 and lines from row 5. Line numbers run on across parts, so part 2 starts at 1,000,001.
  ''' Column B gets conditional colouring by kind, and the table gets an AutoFilter.
  ''' </summary>
  Private Sub WriteReportSheets(ByVal xl As Object, ByVal wb As Object, ByVal diffs As List(Of DiffRow), ByVal parts As Integer, ByVal changedCount As Integer, ByVal addedCount As Integer, ByVal removedCount As Integer, ByVal oleUpdate As Integer, ByVal oleNew As Integer, ByVal oleRemoved As Integer)
    ' Colonnes : A n°, B type, C ligne/cle, D colonne, E ancienne valeur, F nouvelle valeur, G lien.
    Dim totalDiffs As Integer = diffs.Count
    ' A double quote, used to build the HYPERLINK formula text.
    Dim DQ As String = """"
    Dim textGo As String = LocalizationService.T("Go")
    Dim headers As String() = {"#", LocalizationService.T("Change"), LocalizationService.T("Row / Key"), LocalizationService.T("Column"), LocalizationService.T("Old Value"), LocalizationService.T("New Value"), LocalizationService.T("Go")}
    Dim lastPct As Integer = 0

    For p As Integer = 1 To parts
      Dim sh As Object = wb.Sheets(p)
      If p = 1 Then
        sh.Name = "Differences"
      Else
        sh.Name = "Differences (" & p.ToString() & ")"
      End If

      ' Titre + stats + en-tetes
      sh.Cells(1, 1).Value = LocalizationService.T("Compare Sheets") & " - Old: " & coldsheet.Text & "   New: " & cnewsheet.Text

      Dim statsTxt As String
      statsTxt = changedCount.ToString() & " " & LocalizationService.T("changed") & "   |   " & addedCount.ToString() & " " & LocalizationService.T("added") & "   |   " & removedCount.ToString() & " " & LocalizationService.T("removed")

      If parts > 1 Then statsTxt = statsTxt & "      (" & LocalizationService.T("part") & " " & p.ToString() & " / " & parts.ToString() & ")"

      sh.Cells(2, 1).Value = statsTxt

      Dim hdrRow As Integer = 4
      For hi As Integer = 0 To headers.Length - 1
        sh.Cells(hdrRow, hi + 1).Value = headers(hi)
      Next

      Try
        sh.Range(sh.Cells(hdrRow, 1), sh.Cells(hdrRow, 7)).Font.Bold = True
      Catch
      End Try

      ' With no differences, each sheet gets one message line, and the colouring and filter are
      ' skipped.
      If totalDiffs = 0 Then
        sh.Cells(hdrRow + 1, 1).Value = LocalizationService.T("No differences found.")
        ApplyReportWidths(sh)
        Continue For
      End If

      ' Example for 2,500,000 lines: part 3 has start 2,000,000 and cnt = min(1,000,000, 500,000)
      ' = 500,000.
      Dim start As Integer = (p - 1) * ROWS_PER_SHEET
      Dim cnt As Integer = Math.Min(ROWS_PER_SHEET, totalDiffs - start)
      Dim written As Integer = 0
      While written < cnt
        ' Each block is a b by 7 array written with a single Range assignment; 500,000 lines make
        ' 20 blocks of 25,000, and a last block may be smaller.
        Dim b As Integer = Math.Min(WRITE_BLOCK, cnt - written)
        Dim buf(b - 1, 6) As Object
        For i As Integer = 0 To b - 1
          Dim d As DiffRow = diffs((start + written + i))
          buf(i, 0) = start + written + i + 1
          buf(i, 1) = d.Kind
          buf(i, 2) = d.KeyText
          buf(i, 3) = d.ColName
          buf(i, 4) = SafeText(d.OldVal)
          buf(i, 5) = SafeText(d.NewVal)
          ' Builds, for example, =HYPERLINK("#'New Sheet'!C12","Go"). The leading # makes the link
          ' jump inside this workbook, and the sheet name is quoted because it contains a space.
          buf(i, 6) = "=HYPERLINK(" & DQ & "#'" & d.TargetSheet & "'!" & d.TargetAddr & DQ & "," & DQ & textGo & DQ & ")"
        Next
        ' Anchors each block right below the previous one: the first at row 5, the next at row
        ' 25,005.
        sh.Range("A" & (hdrRow + 1 + written).ToString()).Resize(b, 7).Value = buf
        written += b
        ShowProgress(LocalizationService.T("Building report..."), start + written, totalDiffs, lastPct)
      End While

      ' Format des cellules "Change" (col. B) : fond colore selon le type de ligne
      ApplyChangeColumnFormat(sh, hdrRow + 1, hdrRow + cnt, oleUpdate, oleNew, oleRemoved)

      Try
        ' The filter range covers the header row plus cnt lines.
        sh.Range(sh.Cells(hdrRow, 1), sh.Cells(hdrRow + cnt, 7)).AutoFilter()
      Catch
      End Try

      ApplyReportWidths(sh)
    Next p
  End Sub

  ''' <summary>
  ''' Colours the Change column with conditional formatting instead of per-cell fills: one rule per
  ''' kind over the whole block, so a million lines need three rules. Existing rules are deleted
  ''' first; an empty range or any error leaves the column unformatted.
  ''' </summary>
  Private Sub ApplyChangeColumnFormat(ByVal sh As Object, ByVal firstRow As Integer, ByVal lastRow As Integer, ByVal oleUpdate As Integer, ByVal oleNew As Integer, ByVal oleRemoved As Integer)
    If lastRow < firstRow Then Exit Sub
    Try
      Dim rng As Object = sh.Range("B" & firstRow.ToString() & ":B" & lastRow.ToString())
      Try
        rng.FormatConditions.Delete()
      Catch
      End Try
      AddChangeRule(rng, firstRow, "Changed", oleUpdate)
      AddChangeRule(rng, firstRow, "Added", oleNew)
      AddChangeRule(rng, firstRow, "Removed", oleRemoved)
    Catch
    End Try
  End Sub

  ''' <summary>
  ''' Adds one rule that fills a cell whose value equals kind with the given OLE colour; errors are
  ''' ignored so one failed rule does not stop the report.
  ''' </summary>
  Private Sub AddChangeRule(ByVal rng As Object, ByVal firstRow As Integer, ByVal kind As String, ByVal oleColor As Integer)
    Try
      ' Each cell of column B compares its own value with the kind, e.g. ="Added".
      Dim f1 As String = "=""" & kind & """"
      ' Type 1 is a cell-value rule (xlCellValue); operator 3 is xlEqual.
      Dim cond As Object = rng.FormatConditions.Add(Type:=Excel.XlFormatConditionType.xlCellValue, Operator:=Excel.XlFormatConditionOperator.xlEqual, Formula1:=f1)
      cond.Interior.Color = oleColor
    Catch
    End Try
  End Sub

  ''' <summary>
  ''' Fixed widths for the seven report columns A to G.
  ''' </summary>
  Private Sub ApplyReportWidths(ByVal sh As Object)
    Try
      sh.Columns("A").ColumnWidth = 8
      sh.Columns("B").ColumnWidth = 11
      sh.Columns("C").ColumnWidth = 26
      sh.Columns("D").ColumnWidth = 24
      sh.Columns("E").ColumnWidth = 30
      sh.Columns("F").ColumnWidth = 30
      sh.Columns("G").ColumnWidth = 7
    Catch
    End Try
  End Sub

  ''' <summary>
  ''' Writes the whole value array at A1 with one assignment; empty or missing data is skipped and
  ''' errors are ignored.
  ''' </summary>
  Private Sub WriteBlock(ByVal sh As Object, ByVal d As SheetData)
    If d Is Nothing OrElse d.Rows < 1 OrElse d.Cols < 1 Then Exit Sub
    Try
      sh.Range("A1").Resize(d.Rows, d.Cols).Value = d.Vals
    Catch
    End Try
  End Sub

  ''' <summary>
  ''' Colours many addresses with few automation calls by joining them into comma-separated
  ''' multi-area address strings.
  ''' </summary>
  Private Sub SetInterior(ByVal sh As Object, ByVal xl As Object, ByVal addrs As List(Of String), ByVal oleColor As Integer)
    If addrs Is Nothing OrElse addrs.Count = 0 Then Exit Sub

    ' Coloration groupee : adresses regroupees par lots de 50 en une seule zone.
    ' On evite ainsi des milliers d'appels d'automation, un par cellule.
    Dim sb As New StringBuilder(2000)
    Dim inGroup As Integer = 0
    Dim processed As Long = 0
    Dim total As Long = addrs.Count
    Dim lastPct As Integer = 0

    For Each a As String In addrs
      If sb.Length > 0 Then sb.Append(","c)
      sb.Append(a)
      inGroup += 1
      ' Every 50 addresses are flushed; a shorter last group is applied after the loop.
      If inGroup >= 50 Then
        ApplyColor(sh, sb.ToString(), oleColor)
        sb.Clear()
        inGroup = 0
      End If
      processed += 1
      ' Progress every 1,024 addresses, tested with a bit mask.
      If (processed And 1023) = 0 Then
        ShowProgress(LocalizationService.T("Highlighting..."), processed, total, lastPct)
      End If
    Next

    If sb.Length > 0 Then ApplyColor(sh, sb.ToString(), oleColor)
  End Sub

  ''' <summary>
  ''' Applies a colour to a comma-joined address list. When Excel rejects the list, it is split into
  ''' halves and each half is retried recursively: 50 addresses become 25 and 25, then 12 and 13,
  ''' down to single addresses. A single address that still fails is skipped.
  ''' </summary>
  Private Sub ApplyColor(ByVal sh As Object, ByVal addrList As String, ByVal oleColor As Integer)
  Try
    sh.Range(addrList).Interior.Color = oleColor
  Catch
    Dim parts As String() = addrList.Split(","c)
    If parts.Length <= 1 Then Exit Sub
    Dim half As Integer = parts.Length \ 2
    ApplyColor(sh, String.Join(",", parts, 0, half), oleColor)
    ApplyColor(sh, String.Join(",", parts, half, parts.Length - half), oleColor)
  End Try
  End Sub

  ''' <summary>
  ''' Reads one value by 1-based row and column. It returns Nothing outside the range or on error,
  ''' which ObjToStr turns into an empty string.
  ''' </summary>
  Private Function CellAt(ByVal d As SheetData, ByVal i As Long, ByVal j As Long) As Object
    If d Is Nothing OrElse i < 1 OrElse j < 1 OrElse i > d.Rows OrElse j > d.Cols Then Return Nothing
    Try
      ' A one-cell range's Value is a scalar, not an array, so it is returned directly.
      If d.Rows = 1 AndAlso d.Cols = 1 Then Return d.Vals
      Return d.Vals(i, j)
    Catch
      Return Nothing
    End Try
  End Function

  ''' <summary>
  ''' Empty and DBNull cells become empty strings; other values go through CStr, so numbers and
  ''' dates are compared by their text form.
  ''' </summary>
  Private Function ObjToStr(ByVal o As Object) As String
    If o Is Nothing OrElse IsDBNull(o) Then Return ""
    Return CStr(o)
  End Function

  ''' <summary>
  ''' Compares text forms ordinally, with or without case per cmpCaseSensitive; "abc" and "ABC"
  ''' differ only in case-sensitive mode, while 1 and "1" never differ.
  ''' </summary>
  Private Function ValsDiffer(ByVal a As Object, ByVal b As Object) As Boolean
    If cmpCaseSensitive Then
      Return Not String.Equals(ObjToStr(a), ObjToStr(b), StringComparison.Ordinal)
    End If
    Return Not String.Equals(ObjToStr(a), ObjToStr(b), StringComparison.OrdinalIgnoreCase)
  End Function

  ''' <summary>
  ''' Returns the first 1-based column whose header cell equals name, ignoring case whatever the
  ''' option says; 0 when none matches.
  ''' </summary>
  Private Function HeaderIndex(ByVal d As SheetData, ByVal name As String) As Long
    For c As Long = 1 To d.Cols
      If String.Equals(ObjToStr(CellAt(d, 1, c)), name, StringComparison.OrdinalIgnoreCase) Then Return c
    Next
    Return 0
  End Function

  ''' <summary>
  ''' Uses the header text, or a label such as "Column C" when the header cell is empty.
  ''' </summary>
  Private Function HeaderName(ByVal d As SheetData, ByVal j As Long) As String
    Dim h As String = ObjToStr(CellAt(d, 1, j))
    If h = "" Then Return "Column " & ColumnLetter(j)
    Return h
  End Function

  ''' <summary>
  ''' Builds a whole-row entry linking to column A of that row. Removed rows put the preview in the
  ''' old value, Added rows in the new value.
  ''' </summary>
  Private Function MakeRowDiff(ByVal kind As String, ByVal keyText As String, ByVal sheet As String, ByVal rowIdx As Long, ByVal d As SheetData) As DiffRow
    Dim pv As String = RowPreview(d, rowIdx)
    Dim dr As DiffRow = New DiffRow() With {.Kind = kind, .KeyText = keyText, .ColName = "(whole row)", .TargetSheet = sheet, .TargetAddr = "A" & rowIdx.ToString()}
    If kind = "Removed" Then
      dr.OldVal = pv
      dr.NewVal = ""
    Else
      dr.OldVal = ""
      dr.NewVal = pv
    End If
    Return dr
  End Function

  ''' <summary>
  ''' Joins up to the first 8 cells with " | " and appends " | ..." when there are more; 10 columns
  ''' give 8 values followed by " | ...".
  ''' </summary>
  Private Function RowPreview(ByVal d As SheetData, ByVal rowIdx As Long) As String
    Dim sb As New System.Text.StringBuilder()
    Dim cmax As Long = Math.Min(d.Cols, 8)
    For cc As Long = 1 To cmax
      If cc > 1 Then sb.Append(" | ")
      sb.Append(ObjToStr(CellAt(d, rowIdx, cc)))
    Next
    If d.Cols > cmax Then sb.Append(" | ...")
    Return sb.ToString()
  End Function
#End Region

#Region "Utility procedures"

  ''' <summary>
  ''' Returns a range as HTML text. It copies the range into a new workbook in a separate Excel
  ''' instance and publishes that sheet's used range as static HTML to a temp file named by
  ''' timestamp. It reads the file back, turns the centre alignment next to x:publishsource into
  ''' left alignment, and deletes the file.
  ''' </summary>
  Public Function RangetoHTML(ByVal rng As Excel.Range)
    Dim xlapp As New Excel.Application
    Dim xlw As Excel.Workbook
    Dim thefile As String, ts As Object
    Dim fs As Object

    thefile = Environ("temp") & "/" & Format(Now, "dd-mm-yy h-mm-ss") & ".htm"

    rng.Copy()

    xlw = xlapp.Workbooks.Add(1)
    Dim xlShT = xlw.Sheets(1)

    With xlShT

      ' Pastes the copied range into A1 in three passes before the clipboard mode is cleared.
      .Cells(1).PasteSpecial(Paste:=8)
      .Cells(1).PasteSpecial(Excel.XlPasteType.xlPasteValues, , False, False)
      .Cells(1).PasteSpecial(Excel.XlPasteType.xlPasteAllUsingSourceTheme, , False, False)
      .Cells(1).Select()
      xlapp.CutCopyMode = False

      ' Pictures and shapes are removed; errors are ignored for sheets without any.
      On Error Resume Next
      .DrawingObjects.Visible = True
      .DrawingObjects.Delete()
      On Error GoTo 0

    End With
    xlShT = Nothing

    With xlw.PublishObjects.Add( _
       SourceType:=Excel.XlSourceType.xlSourceRange, _
       filename:=thefile, _
       Sheet:=xlw.Sheets(1).Name, _
       Source:=xlw.Sheets(1).UsedRange.Address, _
       HtmlType:=Excel.XlHtmlType.xlHtmlStatic)
      .Publish(True)
    End With

    ' FileSystemObject reads the published file back as one text string.
    fs = CreateObject("Scripting.FileSystemObject")

    ts = fs.GetFile(thefile).OpenAsTextStream(1, -2)

    RangetoHTML = ts.ReadAll

    ts.Close()

    RangetoHTML = Replace(RangetoHTML, "align=center x:publishsource=", _
               "align=left x:publishsource=")

    xlw.Close(False)
    xlapp.Quit()
    ReleaseComObject(xlapp)

    Kill(thefile)

    ts = Nothing
    fs = Nothing
    xlw = Nothing
  End Function

#End Region

#Region "Form"

  ''' <summary>
  ''' Saves the pane width in per-user settings on each resize, unless PaneChrome.SuppressSave
  ''' returns True for this pane.
  ''' </summary>
  Private Sub UCsheetscompare_Resize(sender As Object, e As EventArgs) Handles Me.Resize
    On Error Resume Next
    If Not PaneChrome.SuppressSave(Me) Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\" & "DFE\Panes", "UCsheetscompare", CLng(CTP_sheetscompare.Width))
  End Sub

  ''' <summary>
  ''' Sets the shared instance, applies translations, empties the three pickers and sets the file
  ''' filter before restoring saved settings.
  ''' </summary>
  Private Sub UCsheetscompare_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    On Error Resume Next
    f = Me
    LocalizationService.Instance.ApplyTo(Me)
    coldsheet.Items.Clear()
    cnewsheet.Items.Clear()
    ccolumn.Items.Clear()

    OpenFileDialog1.Filter = "Excel files (*.xlsx)|*.xlsx|Excel files (*.xls)|*.xls|All files (*.*)|*.*"
    OpenFileDialog1.FilterIndex = 1
    OpenFileDialog1.RestoreDirectory = True
    LoadRememberedSettings()
  End Sub

  ''' <summary>
  ''' Restores the pane's controls from per-user settings written by the Remember menu item, each
  ''' value named after the pane and the control. If the settings key is absent nothing changes.
  ''' When the stored roldexternal entry is empty, the same defaults as the Reset item are applied
  ''' instead. On Error Resume Next skips any value that cannot be read.
  ''' </summary>
  Private Sub LoadRememberedSettings()
    On Error Resume Next
    Dim reg1 As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
    If reg1 Is Nothing Then
    Else
      If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "roldexternal", True) = "" Then
        roldexternal.Checked = True
        coldsheet.Text = ""
        rnewexternal.Checked = True
        cnewsheet.Text = ""
        rbasedoncolumn.Checked = True
        ccolumn.Text = ""
        chkCaseSensitive.Checked = False
        txtupdatecolor.BackColor = Color.Green
        txtnewcolor.BackColor = Color.Blue
        txtremovedcolor.BackColor = Color.Red
      Else
        For Each ctrl As Control In Controls
          If TypeOf ctrl Is GroupBox Then
            For Each c In ctrl.Controls.OfType(Of CheckBox)()
              c.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, True)
            Next
            For Each c In ctrl.Controls.OfType(Of RadioButton)()
              c.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, True)
            Next
            For Each c In ctrl.Controls.OfType(Of TextBox)()
              c.BackColor = ColorTranslator.FromHtml("#" & My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, Drawing.Color.Red))
              c.BackColor = ColorTranslator.FromHtml(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, Drawing.Color.Red))
            Next
            For Each c In ctrl.Controls.OfType(Of NumericUpDown)()
              c.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, c.Value)
            Next
          End If

          If TypeOf ctrl Is CheckBox Then
            For Each c In Me.Controls.OfType(Of CheckBox)()
              c.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, True)
            Next
          End If

          If TypeOf ctrl Is RadioButton Then
            For Each c In Me.Controls.OfType(Of RadioButton)()
              c.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, True)
            Next
          End If

          If TypeOf ctrl Is TextBox Then
            For Each c In Me.Controls.OfType(Of TextBox)()
              c.BackColor = ColorTranslator.FromHtml("#" & My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, Drawing.Color.Red))
              c.BackColor = ColorTranslator.FromHtml(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, Drawing.Color.Red))
            Next
          End If

          If TypeOf ctrl Is NumericUpDown Then
            For Each c In Me.Controls.OfType(Of NumericUpDown)()
              c.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, c.Value)
            Next
          End If
        Next
      End If
      reg1.Close()
    End If
  End Sub

  ''' <summary>
  ''' Typed text that does not exactly match a listed sheet is cleared with a message; an empty box
  ''' is accepted.
  ''' </summary>
  Private Sub coldsheet_LostFocus(sender As Object, e As EventArgs) Handles coldsheet.LostFocus
    Dim index As Integer = coldsheet.FindStringExact(coldsheet.Text)

    If Not coldsheet.Text = "" AndAlso index <= -1 Then
      coldsheet.Text = ""

      MessageBox.Show(LocalizationService.T("Select a valid sheet"))
    End If
  End Sub

  Private Sub cnewsheet_LostFocus(sender As Object, e As EventArgs) Handles cnewsheet.LostFocus
    Dim index As Integer = cnewsheet.FindStringExact(cnewsheet.Text)

    If Not cnewsheet.Text = "" AndAlso index <= -1 Then
      cnewsheet.Text = ""

      MessageBox.Show(LocalizationService.T("Select a valid sheet"))
    End If
  End Sub

  ''' <summary>
  ''' Lets the user pick the Old file and keeps its path in the button's Tag for ReadSource and the
  ''' column list. It lists the file's sheets by opening it read-only in a hidden Excel instance,
  ''' which the Finally closes and quits.
  ''' </summary>
  Private Sub btnoldbrowse_Click(sender As Object, e As EventArgs) Handles btnoldbrowse.Click
    ' if the file is not supported, the following code will display an error message
    If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
      coldsheet.Items.Clear()
      ccolumn.Items.Clear()
      coldsheet.Text = ""
      ccolumn.Text = ""
      btnoldbrowse.Tag = OpenFileDialog1.FileName
      Me.Cursor = Cursors.WaitCursor
      Dim xl As Excel.Application = Nothing
      Dim xlWb As Object = Nothing
      Try
        xl = New Excel.Application()
        xl.Visible = False
        xl.DisplayAlerts = False
        xlWb = xl.Workbooks.Open(OpenFileDialog1.FileName, 0, True)
        For Each xlSheet In xlWb.Sheets
          coldsheet.Items.Add(xlSheet.Name)
        Next
      Catch ex As Exception
        MsgBox(LocalizationService.T("Error:") & ex.Message, vbCritical, LocalizationService.T("Compare Sheets"))
      Finally
        Try
          If xlWb IsNot Nothing Then xlWb.Close(False)
        Catch
        End Try
        Try
          If xl IsNot Nothing Then
            xl.Quit()
            ReleaseComObject(xl)
          End If
        Catch
        End Try
        Me.Cursor = Cursors.Default
      End Try
      ' With no sheet chosen yet, this call only clears the column list; setting SelectedIndex
      ' below raises SelectedIndexChanged, which fills it for the first sheet.
      If rbasedoncolumn.Checked Then rbasedoncolumn_CheckedChanged(Nothing, EventArgs.Empty)
      If coldsheet.Items.Count > 0 Then
        coldsheet.SelectedIndex = 0
      End If
    End If
  End Sub

  ''' <summary>
  ''' Switching Old to a file enables the browse button and clears the sheet and column pickers
  ''' until a file is chosen.
  ''' </summary>
  Private Sub roldexternal_CheckedChanged(sender As Object, e As EventArgs) Handles roldexternal.CheckedChanged
    If roldexternal.Checked Then
      btnoldbrowse.Enabled = True
      coldsheet.Items.Clear()
      ccolumn.Items.Clear()
      coldsheet.Text = ""
      ccolumn.Text = ""
    End If
  End Sub

  ''' <summary>
  ''' Switching Old to the active workbook clears the stored path and lists the workbook's sheets;
  ''' Worksheets is 1-based, hence k + 1.
  ''' </summary>
  Private Sub roldcurrent_CheckedChanged(sender As Object, e As EventArgs) Handles roldcurrent.CheckedChanged
    If roldcurrent.Checked Then
      btnoldbrowse.Enabled = False
      btnoldbrowse.Tag = ""
      coldsheet.Items.Clear()
      coldsheet.Text = ""
      For k = 0 To Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets.Count - 1
        coldsheet.Items.Add(Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(k + 1).Name)
      Next
    End If
  End Sub

  ''' <summary>
  ''' New-side counterpart of roldexternal_CheckedChanged; the key column list depends only on the
  ''' Old sheet, so it is left alone.
  ''' </summary>
  Private Sub rnewexternal_CheckedChanged(sender As Object, e As EventArgs) Handles rnewexternal.CheckedChanged
    If rnewexternal.Checked Then
      btnnewbrowse.Enabled = True
      cnewsheet.Items.Clear()
      cnewsheet.Text = ""
    End If
  End Sub

  ''' <summary>
  ''' New-side counterpart of roldcurrent_CheckedChanged.
  ''' </summary>
  Private Sub rnewcurrent_CheckedChanged(sender As Object, e As EventArgs) Handles rnewcurrent.CheckedChanged
    If rnewcurrent.Checked Then
      btnnewbrowse.Enabled = False
      btnnewbrowse.Tag = ""
      cnewsheet.Items.Clear()
      cnewsheet.Text = ""
      For k = 0 To Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets.Count - 1
        cnewsheet.Items.Add(Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(k + 1).Name)
      Next
    End If
  End Sub

  ''' <summary>
  ''' New-side counterpart of btnoldbrowse_Click; the column list is not refreshed because key
  ''' columns come from the Old sheet.
  ''' </summary>
  Private Sub btnnewbrowse_Click(sender As Object, e As EventArgs) Handles btnnewbrowse.Click
    ' if the file is not supported, the following code will display an error message
    If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
      cnewsheet.Items.Clear()
      cnewsheet.Text = ""
      btnnewbrowse.Tag = OpenFileDialog1.FileName
      Me.Cursor = Cursors.WaitCursor
      Dim xl As Excel.Application = Nothing
      Dim xlWb As Object = Nothing
      Try
        xl = New Excel.Application()
        xl.Visible = False
        xl.DisplayAlerts = False
        xlWb = xl.Workbooks.Open(OpenFileDialog1.FileName, 0, True)
        For Each xlSheet In xlWb.Sheets
          cnewsheet.Items.Add(xlSheet.Name)
        Next
      Catch ex As Exception
        MsgBox(LocalizationService.T("Error:") & ex.Message, vbCritical, LocalizationService.T("Compare Sheets"))
      Finally
        Try
          If xlWb IsNot Nothing Then xlWb.Close(False)
        Catch
        End Try
        Try
          If xl IsNot Nothing Then
            xl.Quit()
            ReleaseComObject(xl)
          End If
        Catch
        End Try
        Me.Cursor = Cursors.Default
      End Try
      If cnewsheet.Items.Count > 0 Then
        cnewsheet.SelectedIndex = 0
      End If
    End If
  End Sub

  ''' <summary>
  ''' Same-position mode needs no key column, so the list is emptied and disabled.
  ''' </summary>
  Private Sub rpeertopeer_CheckedChanged(sender As Object, e As EventArgs) Handles rpeertopeer.CheckedChanged
    If rpeertopeer.Checked Then
      ccolumn.Items.Clear()
      ccolumn.Enabled = False
    End If
  End Sub

  ''' <summary>
  ''' Fills the key column list from the Old sheet's header row, stopping at the first empty header
  ''' cell, so columns after a gap cannot be chosen. A file source is reopened read-only in a
  ''' separate hidden instance on each call. An active-workbook source is read through the
  ''' selection, which selects that sheet and its used range in the user's window.
  ''' </summary>
  Private Sub rbasedoncolumn_CheckedChanged(sender As Object, e As EventArgs) Handles rbasedoncolumn.CheckedChanged
    On Error Resume Next
    If rbasedoncolumn.Checked Then
      ccolumn.Enabled = True
      ccolumn.Text = ""
      ccolumn.Items.Clear()

      If roldexternal.Checked And Not coldsheet.Text = "" Then
        Dim xlp As Excel.Application = New Excel.Application()
        xlp.Visible = False
        xlp.DisplayAlerts = False
        xlp.Workbooks.Open(btnoldbrowse.Tag, 0, True)
        Dim xlws As Excel.Worksheet = xlp.Sheets(coldsheet.Text)
        Dim usedRng As Excel.Range = xlws.UsedRange
        Dim columnCount As Integer = usedRng.Columns.Count
        Dim x1 As Integer
        For x1 = 1 To columnCount
          If usedRng.Cells(1, x1).value <> "" Then
            ccolumn.Items.Add(usedRng.Cells(1, x1).value)
          Else
            Exit For
          End If
        Next
        ' The workbook is closed by its file name, taken from the stored path.
        xlp.Workbooks(System.IO.Path.GetFileName(btnoldbrowse.Tag)).Close(False)
        xlp.Quit()
        ReleaseComObject(xlp)
      End If
      If roldcurrent.Checked And Not coldsheet.Text = "" Then
        Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(coldsheet.Text).select()
        Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(coldsheet.Text).UsedRange.Select()
        Dim x As Object
        For x = 1 To Globals.ThisAddIn.Application.Selection.Columns.Count
          If Globals.ThisAddIn.Application.Selection.Cells(1, x).value <> "" Then
            ccolumn.Items.Add(Globals.ThisAddIn.Application.Selection.Cells(1, x).value)
          Else
            Exit For
          End If
        Next
      End If
    End If
  End Sub

  ''' <summary>
  ''' Same exact-match check as the sheet pickers, against the listed column names.
  ''' </summary>
  Private Sub ccolumn_LostFocus(sender As Object, e As EventArgs) Handles ccolumn.LostFocus
    Dim index As Integer = ccolumn.FindStringExact(ccolumn.Text)

    If Not ccolumn.Text = "" AndAlso index <= -1 Then
      ccolumn.Text = ""

      MessageBox.Show(LocalizationService.T("Select a valid column"))
    End If
  End Sub

  ''' <summary>
  ''' Opens the colour dialog preset to the current Changed colour and keeps the choice on OK;
  ''' BuildOutput uses this colour for changed cells.
  ''' </summary>
  Private Sub txtview_Click(sender As Object, e As EventArgs) Handles txtupdatecolor.Click
    On Error Resume Next
    ColorDialog1.AllowFullOpen = True
    ColorDialog1.AnyColor = True
    ColorDialog1.SolidColorOnly = False
    ColorDialog1.ShowHelp = True
    ColorDialog1.Color = txtupdatecolor.BackColor
    If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
      txtupdatecolor.BackColor = ColorDialog1.Color
    End If
  End Sub

  ''' <summary>
  ''' Picks the Added colour, then stores its colour name in per-user settings under NC and in
  ''' cs_nc_highlightcolor.
  ''' </summary>
  Private Sub txtnewcolor_Click(sender As Object, e As EventArgs) Handles txtnewcolor.Click
    On Error Resume Next
    ColorDialog1.AllowFullOpen = True
    ColorDialog1.AnyColor = True
    ColorDialog1.SolidColorOnly = False
    ColorDialog1.ShowHelp = True
    ColorDialog1.Color = txtnewcolor.BackColor
    If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
      txtnewcolor.BackColor = ColorDialog1.Color
    End If
    Dim reg1 As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\CS", True)
    If reg1 IsNot Nothing Then reg1.Close()

    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\CS", "NC", txtnewcolor.BackColor.Name)
    cs_nc_highlightcolor = txtnewcolor.BackColor.Name
  End Sub

  ''' <summary>
  ''' Removed-row counterpart of txtnewcolor_Click, stored under RC and in cs_rc_highlightcolor.
  ''' </summary>
  Private Sub txtremovedcolor_Click(sender As Object, e As EventArgs) Handles txtremovedcolor.Click
    On Error Resume Next
    ColorDialog1.AllowFullOpen = True
    ColorDialog1.AnyColor = True
    ColorDialog1.SolidColorOnly = False
    ColorDialog1.ShowHelp = True
    ColorDialog1.Color = txtremovedcolor.BackColor
    If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
      txtremovedcolor.BackColor = ColorDialog1.Color
    End If
    Dim reg1 As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\CS", True)
    If reg1 IsNot Nothing Then reg1.Close()
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\CS", "RC", txtremovedcolor.BackColor.Name)
    cs_rc_highlightcolor = txtremovedcolor.BackColor.Name
  End Sub

  ''' <summary>
  ''' Each newly chosen Old sheet reloads the key column list.
  ''' </summary>
  Private Sub coldsheet_SelectedIndexChanged(sender As Object, e As EventArgs) Handles coldsheet.SelectedIndexChanged
    rbasedoncolumn_CheckedChanged(Nothing, EventArgs.Empty)
  End Sub

  ''' <summary>
  ''' The left button opens the settings menu at the click point.
  ''' </summary>
  Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown
    If e.Button = System.Windows.Forms.MouseButtons.Left Then
      ContextMenuStrip1.Show(btnslide, e.Location)
    End If
  End Sub

  ''' <summary>
  ''' Saves the state of the check boxes, radio buttons, colour boxes and numeric boxes, both inside
  ''' group boxes and directly on the pane. Each value is named from the pane name and the control
  ''' name, and colours are stored by Color.Name. CreateSubKey makes sure the key exists before the
  ''' writes.
  ''' </summary>
  Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
    On Error Resume Next
    My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF").Close()
    Dim reg2 As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)

    For Each ctrl As Control In Controls
      If TypeOf ctrl Is GroupBox Then
        For Each c In ctrl.Controls.OfType(Of CheckBox)()
          My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, c.Checked)
        Next
        For Each c In ctrl.Controls.OfType(Of RadioButton)()
          My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, c.Checked)
        Next
        For Each c In ctrl.Controls.OfType(Of TextBox)()
          My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, c.BackColor.Name)
        Next
        For Each c In ctrl.Controls.OfType(Of NumericUpDown)()
          My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, c.Value)
        Next
      End If

      If TypeOf ctrl Is CheckBox Then
        For Each c In Me.Controls.OfType(Of CheckBox)()
          My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, c.Checked)
        Next
      End If

      If TypeOf ctrl Is RadioButton Then
        For Each c In Me.Controls.OfType(Of RadioButton)()
          My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, c.Checked)
        Next
      End If

      If TypeOf ctrl Is TextBox Then
        For Each c In Me.Controls.OfType(Of TextBox)()
          My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, c.BackColor.Name)
        Next
      End If

      If TypeOf ctrl Is NumericUpDown Then
        For Each c In Me.Controls.OfType(Of NumericUpDown)()
          My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & c.Name, c.Value)
        Next
      End If
    Next
    reg2.Close()
  End Sub

  ''' <summary>
  ''' Restores the defaults (file sources, key-column mode, case-insensitive, green, blue and red)
  ''' and deletes each control's stored value; On Error Resume Next skips controls with no stored
  ''' value.
  ''' </summary>
  Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
    On Error Resume Next

    roldexternal.Checked = True
    coldsheet.Text = ""
    rnewexternal.Checked = True
    cnewsheet.Text = ""
    rbasedoncolumn.Checked = True
    ccolumn.Text = ""
    chkCaseSensitive.Checked = False
    txtupdatecolor.BackColor = Color.Green
    txtnewcolor.BackColor = Color.Blue
    txtremovedcolor.BackColor = Color.Red

    For Each ctrl As Control In Controls
      If TypeOf ctrl Is GroupBox Then
        For Each c In ctrl.Controls.OfType(Of Control)()
          Dim reg As Microsoft.Win32.RegistryKey
          reg = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
          reg.DeleteValue(Me.Name & c.Name)
          reg.Close()
        Next
      End If
      For Each c In Me.Controls.OfType(Of Control)()
        Dim reg As Microsoft.Win32.RegistryKey
        reg = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        reg.DeleteValue(Me.Name & c.Name)
        reg.Close()
      Next
    Next
  End Sub

  ''' <summary>
  ''' Passes the help page address to Navigate1.
  ''' </summary>
  Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
    Navigate1("https://symetra.com/excel-compare-sheets/")
  End Sub
#End Region

End Class
