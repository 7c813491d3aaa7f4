' A task pane that works on cell comments in the active Excel workbook: it shows, hides, deletes
' and repositions comments, copies comment text into cells and cell text into comments, replaces
' text inside comments, and lists every comment of the workbook on a new sheet. Most actions
' follow one pipeline. They take the active worksheet, reject oversized selections with TooHuge,
' resolve the selection with ResolveInput, optionally back up the sheet, clip to the used range
' with WorkRange, and pick target cells with CommentCells or NonBlankCells. They then loop over
' the areas and cells between HardenExcel and SoftenExcel. The shared mprocedures.get_out flag is
' cleared before each loop and checked after every mprocedures.ScanKeyboard call, so the loop can
' stop early; Label5 shows the percentage done. Control values persist in the current user's
' registry under names made from this control's Name plus each child control's Name.
Imports Excel = Microsoft.Office.Interop.Excel

Public Class UCcomments
    Dim fnt As System.Drawing.Font
    ''' <summary>
    ''' Set to the loaded instance in UCcomments_Load, so code outside the form can reach this pane
    ''' through the class.
    ''' </summary>
    Public Shared f As UCcomments
    ' --- Hardened workbook state helpers -----------------------------------------
    Private Structure ExcelState
        ''' <summary>
        ''' Holds the application settings read before a batch, so that SoftenExcel can write the
        ''' same values back afterwards.
        ''' </summary>
        Public EnableEvents As Boolean
        Public Calculation As Excel.XlCalculation
        Public ScreenUpdating As Boolean
        Public DisplayAlerts As Boolean
        Public Cursor As Excel.XlMousePointer
    End Structure

    ''' <summary>
    ''' Reads the five settings and then switches Excel into a quiet batch mode: events off, manual
    ''' calculation, no screen updating, no alerts, wait cursor. Reads and writes share one Try, so
    ''' if a read fails partway, the fields not yet read keep their default values (False or 0), and
    ''' those are the values SoftenExcel later writes back. Callers pair it with SoftenExcel in a
    ''' Finally block.
    ''' </summary>
    Private Function HardenExcel(ByVal xl As Object) As ExcelState
        Dim s As New ExcelState
        Try
            s.EnableEvents = CBool(xl.EnableEvents)
            ' xl is late bound, so the property comes back as Object; CInt turns it into a number
            ' that fits the enum field.
            s.Calculation = CInt(xl.Calculation)
            s.ScreenUpdating = CBool(xl.ScreenUpdating)
            s.DisplayAlerts = CBool(xl.DisplayAlerts)
            s.Cursor = CInt(xl.Cursor)
            xl.EnableEvents = False
            xl.Calculation = Excel.XlCalculation.xlCalculationManual
            xl.ScreenUpdating = False
            xl.DisplayAlerts = False
            xl.Cursor = Excel.XlMousePointer.xlWait
        Catch
            ' best-effort hardening
        End Try
        Return s
    End Function

    ''' <summary>
    ''' Puts back the settings captured by HardenExcel. Any failing write ends the restore, so
    ''' settings later in the list stay as HardenExcel left them.
    ''' </summary>
    Private Sub SoftenExcel(ByVal xl As Object, ByVal prev As ExcelState)
        Try
            xl.Cursor = prev.Cursor
            xl.Calculation = prev.Calculation
            xl.EnableEvents = prev.EnableEvents
            xl.ScreenUpdating = prev.ScreenUpdating
            xl.DisplayAlerts = prev.DisplayAlerts
        Catch
        End Try
    End Sub

    ' --- Progress feedback in Label5 ---------------------------------------------
    Private Sub UpdateLabel(ByVal text As String)
        ' Refresh repaints the WinForms label at once. The processing loops run on the UI thread
        ' and pump no paint messages, so without it the text would not change until the loop ends.
        Try
            Label5.Visible = True
            Label5.Text = text
            Label5.Refresh()
        Catch
        End Try
    End Sub

    Private Sub HideLabel()
        Try
            Label5.Visible = False
            Label5.Text = ""
        Catch
        End Try
    End Sub

    ' Updates the status label at most every 5% of total work ---------------------
    Private Sub ShowProgress(ByVal current As Long, ByVal total As Long, ByRef lastPct As Integer)
        ' A total of zero or less shows nothing, which also keeps the division below from failing
        ' when a count could not be read.
        If total <= 0 Then Return
        ' Integer division yields whole percents. For example, with total 200 and current 11, 1100
        ' \ 200 = 5.
        Dim pct As Integer = CInt(current * 100 \ total)
        ' The label is redrawn only when the percentage has risen by at least five since the last
        ' redraw, or the work is complete. With total 200: 11 cells gives 5% (shown, lastPct
        ' becomes 5), 12 cells gives 6% (skipped), 21 cells gives 10% (shown).
        If pct - lastPct >= 5 OrElse pct = 100 Then
            UpdateLabel(pct & LocalizationService.T(" % (Press 'ESC' to cancel)"))
            lastPct = pct
        End If
    End Sub

    ''' <summary>
    ''' Counts the cells where the selection meets the used range and refuses the action above
    ''' 1,100,000 cells. For example, A1:Z50000 inside the used range is 26 × 50,000 = 1,300,000
    ''' cells, so the message appears and True is returned.
    ''' </summary>
    Private Function TooHuge(ByVal xl As Object, ByVal ws As Excel.Worksheet) As Boolean
        Dim total As Long = 0
        Try
            ' When the selection lies wholly outside the used range, Intersect returns Nothing and
            ' z.Rows throws; total then stays 0 and the selection passes the check.
            Dim z As Excel.Range = CType(xl.Intersect(ws.Range(xl.ActiveWindow.Selection.address), xl.ActiveSheet.UsedRange), Excel.Range)
            total = CLng(z.Rows.Count) * CLng(z.Columns.Count)
        Catch
        End Try
        If total > 1100000 Then
            MsgBox(LocalizationService.T("-You selected a huge range, Please select a smaller range."), MsgBoxStyle.Critical, LocalizationService.T("Comments Assistant"))
            Return True
        End If
        Return False
    End Function

    ' Resolve the user's input to a concrete range:
    ' - If the whole sheet is selected, fall back to the sheet's used range.
    ' - Otherwise use the raw selection.
    Private Function ResolveInput(ByVal xl As Object, ByVal ws As Excel.Worksheet) As Excel.Range
        Dim c As Excel.Range = Nothing
        Try
            ' The selection address is compared with the address of the whole sheet's cell block,
            ' so a full-sheet selection is recognised by its address text.
            If ws.Range(ws.Cells(1), ws.Cells(ws.Rows.Count, ws.Columns.Count)).Address = xl.ActiveWindow.Selection.address Then
                ' With the whole sheet selected, only the used range is taken, so the loops do not
                ' walk more than a million empty rows.
                c = ws.Range(xl.ActiveSheet.UsedRange.address)
            Else
                c = ws.Range(xl.ActiveWindow.Selection.address)
            End If
        Catch
        End Try
        ' Nothing here means the selection could not be read as a range, for example when a shape
        ' is selected; every caller then returns without a message.
        Return c
    End Function

    ' Intersect the input with the sheet's used range so cells
    ' outside the data don't waste iterations.
    Private Function WorkRange(ByVal xl As Object, ByVal z As Excel.Range) As Excel.Range
        Dim c As Excel.Range = Nothing
        Try
            ' Intersect returns Nothing when the selection and the used range do not overlap.
            c = CType(xl.Intersect(z, xl.ActiveSheet.UsedRange), Excel.Range)
        Catch
        End Try
        ' With no overlap, the unclipped input is processed instead, so the later comment search
        ' still runs on what the user selected.
        If c Is Nothing Then c = z
        Return c
    End Function

    ' True if the cell is inside a hidden row or column ---------------------------
    Private Function IsHiddenCell(ByVal k As Excel.Range) As Boolean
        Try
            ' Both the row and the column are checked; any error while reading them counts the
            ' cell as visible.
            If CBool(k.EntireRow.Hidden) Then Return True
            If CBool(k.EntireColumn.Hidden) Then Return True
        Catch
        End Try
        Return False
    End Function

    Private Sub NoCommentsMsg()
        MsgBox(LocalizationService.T("-No comments were found in the selected range."), MsgBoxStyle.Information, LocalizationService.T("Comments Assistant"))
    End Sub

    ' True when the range is a single cell ----------------------------------------
    Private Function IsSingleCell(ByVal r As Excel.Range) As Boolean
        Dim n As Long = 0
        Try
            n = CLng(r.Cells.Count)
        Catch
        End Try
        Return n = 1
    End Function

    ' Returns the commented cells inside the work range ---------------------------
    Private Function CommentCells(ByVal work As Excel.Range) As Excel.Range
        ' A single cell gets its own branch because SpecialCells called on one cell searches the
        ' whole used range of the sheet rather than just that cell.
        If IsSingleCell(work) Then
            Dim hasCmt As Boolean = False
            Try : hasCmt = (work.Comment IsNot Nothing) : Catch : End Try
            If hasCmt Then Return work
            Return Nothing
        Else
            Dim cmt As Excel.Range = Nothing
            ' SpecialCells raises an error when no cell matches; the empty Catch turns that into
            ' Nothing, which callers read as "no comments".
            Try : cmt = work.SpecialCells(Excel.XlCellType.xlCellTypeComments) : Catch : End Try
            Return cmt
        End If
    End Function

    ' Returns cells that hold non-blank data, constants or formulas ---------------
    Private Function NonBlankCells(ByVal xl As Object, ByVal work As Excel.Range) As Excel.Range
        ' For one cell, an empty value (Nothing) or a value whose text is empty means there is
        ' nothing to convert.
        If IsSingleCell(work) Then
            Dim v As Object = Nothing
            Try : v = work.Value : Catch : End Try
            If v Is Nothing Then Return Nothing
            If CStr(v) = "" Then Return Nothing
            Return work
        Else
            ' Constants and formulas are collected separately because each SpecialCells call takes
            ' a single cell type; a formula cell counts even when its result is empty text.
            Dim cvs As Excel.Range = Nothing, fts As Excel.Range = Nothing
            Try : cvs = work.SpecialCells(Excel.XlCellType.xlCellTypeConstants) : Catch : End Try
            Try : fts = work.SpecialCells(Excel.XlCellType.xlCellTypeFormulas) : Catch : End Try
            ' Union is needed only when both kinds exist; otherwise whichever one was found is
            ' returned, or Nothing when neither was.
            If cvs IsNot Nothing AndAlso fts IsNot Nothing Then
                Dim re As Excel.Range = Nothing
                Try : re = CType(xl.Union(cvs, fts), Excel.Range) : Catch : End Try
                Return re
            ElseIf cvs IsNot Nothing Then
                Return cvs
            Else
                Return fts
            End If
        End If
    End Function
    ''' <summary>
    ''' Every checked option runs in the order written, so several can fire in one click. If "show
    ''' selected" and "hide selected" are both checked, the comments end up hidden.
    ''' </summary>
    Private Sub btnok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnok.Click
        Dim xl = Globals.ThisAddIn.Application

        If chkshowselectedcomments.Checked Then
            ' Only the show action passes the backup checkbox; the other calls from this handler
            ' never copy the sheet.
            SetCommentsVisible(True, chkbackupsheet.Checked)
        End If
        If chkshowselectedindicators.Checked Then
            ' The indicator mode is application-wide. Indicator-only mode is set first, and then
            ' the selected comments are hidden quietly, with no message when none are found.
            Try : xl.DisplayCommentIndicator = Excel.XlCommentDisplayMode.xlCommentIndicatorOnly : Catch : End Try
            SetCommentsVisible(False, False, True)
        End If
        If chksheetshowcomments.Checked Then
            ShowAllSheetComments()
        End If
        If chkselectedhidecomments.Checked Then
            SetCommentsVisible(False, False)
        End If
        If chkhideallindicators.Checked Then
            ' xlNoIndicator changes the display for the whole application, not just the selection.
            Try : xl.DisplayCommentIndicator = Excel.XlCommentDisplayMode.xlNoIndicator : Catch : End Try
        End If
    End Sub

    ' Shows or hides the comments of the selected cells, ESC cancels ---------------
    Private Sub SetCommentsVisible(ByVal visible As Boolean, ByVal doBackup As Boolean, Optional ByVal quiet As Boolean = False)
        Dim xl = Globals.ThisAddIn.Application

        Dim ws As Excel.Worksheet = Nothing
        Try : ws = CType(xl.ActiveSheet, Excel.Worksheet) : Catch : End Try
        If ws Is Nothing Then Return
        If TooHuge(xl, ws) Then Return

        Dim c As Excel.Range = ResolveInput(xl, ws)
        If c Is Nothing Then Return
        ' The backup is taken before the comment search, so it is made even when the selection
        ' holds no comments.
        If doBackup Then mprocedures.CopySheet()
        Dim work As Excel.Range = WorkRange(xl, c)
        If work Is Nothing Then Return
        Dim cmt As Excel.Range = CommentCells(work)
        If cmt Is Nothing Then
            If Not quiet Then NoCommentsMsg()
            Return
        End If

        Dim totalCells As Long = 0
        ' The total counts every commented cell, hidden ones included, because the loop also
        ' counts hidden cells in done.
        Try : totalCells = cmt.Cells.Count : Catch : End Try

        Dim state = HardenExcel(xl)
        ' The cancel flag is shared through mprocedures and may still be True from an earlier run,
        ' so it must be cleared before the loop or the loop would stop at once.
        mprocedures.get_out = False
        Try
            UpdateLabel(LocalizationService.T("Preparing..."))
            Dim done As Long = 0
            Dim lastPct As Integer = 0
            ' SpecialCells may return a multi-area range, so the loop walks each area and then
            ' each cell in it, checking the keyboard at both levels.
            For Each z As Excel.Range In cmt.Areas
                mprocedures.ScanKeyboard("")
                If mprocedures.get_out Then Exit For
                For Each k As Excel.Range In z.Cells
                    mprocedures.ScanKeyboard("")
                    If mprocedures.get_out Then Exit For
                    ' Cells in hidden rows or columns are left alone but still counted, so the
                    ' percentage reaches 100 at the end.
                    If Not IsHiddenCell(k) Then
                        Try : k.Comment.Visible = visible : Catch : End Try
                    End If
                    done += 1
                    ShowProgress(done, totalCells, lastPct)
                Next
                ' Exit For in the inner loop leaves only that loop; this second check also stops
                ' the walk over the remaining areas.
                If mprocedures.get_out Then Exit For
            Next
        Catch ex As Exception
            MsgBox(LocalizationService.T("Error:") & ex.Message, MsgBoxStyle.Critical, LocalizationService.T("Comments Assistant"))
        Finally
            ' Runs after success, error or cancel alike, so the label is cleared and the captured
            ' settings are put back every time.
            HideLabel()
            SoftenExcel(xl, state)
        End Try
    End Sub

    ' Show all comments on the active sheet ---------------------------------------
    Private Sub ShowAllSheetComments()
        ' Works on the whole sheet's Comments collection, so there is no selection, size check or
        ' backup on this path.
        Dim xl = Globals.ThisAddIn.Application

        Dim ws As Excel.Worksheet = Nothing
        Try : ws = CType(xl.ActiveSheet, Excel.Worksheet) : Catch : End Try
        If ws Is Nothing Then Return

        Dim total As Long = 0
        Try : total = ws.Comments.Count : Catch : End Try
        If total = 0 Then
            NoCommentsMsg()
            Return
        End If

        ' Turn the indicators on if they are switched off
        Try
            ' Value 0 is xlNoIndicator in the comment display enum; any other mode is left
            ' unchanged.
            If CInt(xl.DisplayCommentIndicator) = 0 Then xl.DisplayCommentIndicator = Excel.XlCommentDisplayMode.xlCommentIndicatorOnly
        Catch : End Try

        Dim state = HardenExcel(xl)
        mprocedures.get_out = False
        Try
            UpdateLabel(LocalizationService.T("Preparing..."))
            Dim done As Long = 0
            Dim lastPct As Integer = 0
            ' Comments are iterated directly rather than through cells, so hidden rows and columns
            ' are not skipped here.
            For Each cmt As Excel.Comment In ws.Comments
                mprocedures.ScanKeyboard("")
                If mprocedures.get_out Then Exit For
                Try : cmt.Visible = True : Catch : End Try
                done += 1
                ShowProgress(done, total, lastPct)
            Next
        Catch ex As Exception
            MsgBox(LocalizationService.T("Error:") & ex.Message, MsgBoxStyle.Critical, LocalizationService.T("Comments Assistant"))
        Finally
            HideLabel()
            SoftenExcel(xl, state)
        End Try
    End Sub
    ''' <summary>
    ''' The actions run in this order and On Error Resume Next lets an error in one move on to the
    ''' next. If delete and convert-to-cells are both checked, the comments are deleted first and
    ''' the conversion then finds none.
    ''' </summary>
    Private Sub btnok1_Click(sender As Object, e As EventArgs) Handles btnok1.Click
        On Error Resume Next
        If chkdeleteselectedcomments.Checked Then deleteSelectedComments()
        If chkconvertselectedcommentstocells.Checked Then convertCommentsToCells()
        If chkconvertcelltocomments.Checked Then convertCellsToComments()
        If chkresizeandpositioncomments.Checked Then resizePositionComments()
        If chkallsheetslistcomments.Checked Then listAllSheetsComments()
    End Sub

    ''' <summary>
    ''' Copies each comment's text into a cell block anchored at the single cell named in txtRange2,
    ''' keeping the layout the commented cells have inside the work range.
    ''' </summary>
    Private Sub convertCommentsToCells()
        Dim xl = Globals.ThisAddIn.Application

        Dim ws As Excel.Worksheet = Nothing
        Try : ws = CType(xl.ActiveSheet, Excel.Worksheet) : Catch : End Try
        If ws Is Nothing Then Return
        If TooHuge(xl, ws) Then Return

        Dim c As Excel.Range = ResolveInput(xl, ws)
        If c Is Nothing Then Return

        ' Validate destination range before backup / processing
        Dim dest As Excel.Range = Nothing
        ' The text may carry a workbook and sheet prefix, as written by btnselect2_Click, so the
        ' destination can be on another sheet.
        Try : dest = CType(xl.Range(txtRange2.Text), Excel.Range) : Catch : End Try
        ' Exactly one cell is accepted; it serves as the top-left anchor of the output.
        If dest Is Nothing OrElse dest.Cells.Count <> 1 Then
            MsgBox(LocalizationService.T("-Please select one cell."), MsgBoxStyle.Critical, LocalizationService.T("Comments Assistant"))
            Return
        End If

        If chkbackupsheet1.Checked Then mprocedures.CopySheet()

        Dim work As Excel.Range = WorkRange(xl, c)
        If work Is Nothing Then Return
        Dim cmt As Excel.Range = CommentCells(work)
        If cmt Is Nothing Then
            NoCommentsMsg()
            Return
        End If

        ' Offsets are measured from the top-left of the clipped work range, not from the raw
        ' selection.
        Dim startRow As Long = work.Row
        Dim startCol As Long = work.Column

        Dim total As Long = 0
        Try : total = cmt.Cells.Count : Catch : End Try

        Dim state = HardenExcel(xl)
        mprocedures.get_out = False
        Try
            UpdateLabel(LocalizationService.T("Preparing..."))
            Dim done As Long = 0
            Dim lastPct As Integer = 0
            For Each zone As Excel.Range In cmt.Areas
                mprocedures.ScanKeyboard("")
                If mprocedures.get_out Then Exit For
                For Each k As Excel.Range In zone.Cells
                    mprocedures.ScanKeyboard("")
                    If mprocedures.get_out Then Exit For
                    If Not IsHiddenCell(k) Then
                        Try
                            ' Item indexing on dest is relative to dest's own top-left cell. With
                            ' work at B3:D10, a comment at C5 and dest F1, the row is 5-3+1=3 and
                            ' the column 3-2+1=2, so the text lands in G3.
                            dest(k.Row - startRow + 1, k.Column - startCol + 1).Value = k.Comment.Text
                        Catch
                        End Try
                    End If
                    done += 1
                    ShowProgress(done, total, lastPct)
                Next
                If mprocedures.get_out Then Exit For
            Next
        Catch ex As Exception
            MsgBox(LocalizationService.T("Error:") & ex.Message, MsgBoxStyle.Critical, LocalizationService.T("Comments Assistant"))
        Finally
            HideLabel()
            SoftenExcel(xl, state)
        End Try
    End Sub
    ''' <summary>
    ''' The reverse of convertCommentsToCells: each non-blank cell's value becomes a comment on the
    ''' cell at the same offset from the anchor named in txtRange1.
    ''' </summary>
    Private Sub convertCellsToComments()
        Dim xl = Globals.ThisAddIn.Application

        Dim ws As Excel.Worksheet = Nothing
        Try : ws = CType(xl.ActiveSheet, Excel.Worksheet) : Catch : End Try
        If ws Is Nothing Then Return
        If TooHuge(xl, ws) Then Return

        Dim c As Excel.Range = ResolveInput(xl, ws)
        If c Is Nothing Then Return

        ' Quick non-blank count check (fast WorksheetFunction.CountA) ------------
        Dim nonblankCount As Long = 0
        ' CountA counts every non-empty cell in the unclipped input, including formulas that
        ' return empty text. If the call fails, the count stays 0 and the "non-blank" message is
        ' shown.
        Try : nonblankCount = CLng(xl.WorksheetFunction.CountA(c)) : Catch : End Try
        If nonblankCount = 0 Then
            MsgBox(LocalizationService.T("-Please select NON-Blank cells."), MsgBoxStyle.Critical, LocalizationService.T("Comments Assistant"))
            Return
        End If

        ' Validate destination range before backup / processing
        Dim dest As Excel.Range = Nothing
        Try : dest = CType(xl.Range(txtRange1.Text), Excel.Range) : Catch : End Try
        If dest Is Nothing OrElse dest.Cells.Count <> 1 Then
            MsgBox(LocalizationService.T("-Please select one cell."), MsgBoxStyle.Critical, LocalizationService.T("Comments Assistant"))
            Return
        End If

        If chkbackupsheet1.Checked Then mprocedures.CopySheet()

        Dim work As Excel.Range = WorkRange(xl, c)
        If work Is Nothing Then Return
        Dim nonblank As Excel.Range = NonBlankCells(xl, work)
        ' Unlike the CountA check above, this path returns without a message.
        If nonblank Is Nothing Then Return

        Dim startRow As Long = work.Row
        Dim startCol As Long = work.Column

        Dim total As Long = 0
        Try : total = nonblank.Cells.Count : Catch : End Try

        Dim state = HardenExcel(xl)
        mprocedures.get_out = False
        Try
            UpdateLabel(LocalizationService.T("Preparing..."))
            Dim done As Long = 0
            Dim lastPct As Integer = 0
            For Each zone As Excel.Range In nonblank.Areas
                mprocedures.ScanKeyboard("")
                If mprocedures.get_out Then Exit For
                For Each k As Excel.Range In zone.Cells
                    mprocedures.ScanKeyboard("")
                    If mprocedures.get_out Then Exit For
                    If Not IsHiddenCell(k) Then
                        Try
                            ' The anchor arithmetic matches convertCommentsToCells: the offset
                            ' from work's top-left cell, plus one, indexes into dest.
                            Dim kk As Excel.Range = CType(dest(k.Row - startRow + 1, k.Column - startCol + 1), Excel.Range)
                            ' AddComment raises an error on a cell that already has a comment, so
                            ' any existing one is removed first.
                            Try : kk.Comment.Delete() : Catch : End Try
                            ' A value that cannot be cast to String lands in the Catch, and the
                            ' cell is skipped.
                            kk.AddComment(CType(k.Value, String))
                        Catch
                        End Try
                    End If
                    done += 1
                    ShowProgress(done, total, lastPct)
                Next
                If mprocedures.get_out Then Exit For
            Next
        Catch ex As Exception
            MsgBox(LocalizationService.T("Error:") & ex.Message, MsgBoxStyle.Critical, LocalizationService.T("Comments Assistant"))
        Finally
            HideLabel()
            SoftenExcel(xl, state)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a three-column table of sheet name, cell text and comment text for every worksheet in
    ''' the active workbook, on a new sheet, and writes it in a single Value assignment.
    ''' </summary>
    Private Sub listAllSheetsComments()
        Dim xl = Globals.ThisAddIn.Application

        Dim wb As Object = Nothing
        Try
            wb = xl.ActiveWorkbook
        Catch
        End Try
        If wb Is Nothing Then Return

        ' Pre-scan to size the output array
        Dim totalComments As Long = 0
        Try
            ' Worksheets excludes chart sheets. The count must come before the new sheet is added;
            ' the new sheet has no comments, so the later loop over the same collection adds none.
            For Each s As Excel.Worksheet In wb.Worksheets
                Try : totalComments += s.Comments.Count : Catch : End Try
            Next
        Catch
        End Try

        Dim state = HardenExcel(xl)
        mprocedures.get_out = False
        Dim sh As Excel.Worksheet = Nothing
        Try
            ' New sheet in front of the first one for the list
            sh = wb.Worksheets.Add(wb.Worksheets(1))
            sh.Cells(1, 1).Value = "Sheet Name"
            sh.Cells(1, 2).Value = "Cell Text"
            sh.Cells(1, 3).Value = "Comment"

            If totalComments > 0 Then
                ' The array is sized from the pre-scan, one row per comment and three columns.
                Dim arr(0 To CInt(totalComments) - 1, 0 To 2) As Object
                Dim done As Long = 0
                UpdateLabel(LocalizationService.T("Preparing..."))
                Dim counted As Long = 0
                Dim lastPct As Integer = 0
                For Each s As Excel.Worksheet In wb.Worksheets
                    mprocedures.ScanKeyboard("")
                    If mprocedures.get_out Then Exit For
                    For Each cmt As Excel.Comment In s.Comments
                        mprocedures.ScanKeyboard("")
                        If mprocedures.get_out Then Exit For
                        Try
                            arr(done, 0) = s.Name
                            ' cmt.Parent is the commented cell; Text returns the cell's displayed
                            ' text, which depends on its number format and column width.
                            arr(done, 1) = cmt.Parent.Text
                            arr(done, 2) = cmt.Text
                        Catch
                        End Try
                        done += 1
                        counted += 1
                        ShowProgress(counted, totalComments, lastPct)
                    Next
                    If mprocedures.get_out Then Exit For
                Next
                If done > 0 Then
                    Try
                        ' Data starts in row 2 below the headers. With done = 120 the block is
                        ' A2:C121.
                        Dim rng As Excel.Range = sh.Range(sh.Cells(2, 1), sh.Cells(CInt(done) + 1, 3))
                        ' After a cancel, only the filled rows are copied into an array that has
                        ' exactly as many rows as rng. For example, if ESC is pressed after 120 of
                        ' 500 comments, small holds rows 0 to 119.
                        If done = totalComments Then
                            rng.Value = arr
                        Else
                            Dim small(0 To CInt(done) - 1, 0 To 2) As Object
                            For i As Integer = 0 To CInt(done) - 1
                                For j As Integer = 0 To 2
                                    small(i, j) = arr(i, j)
                                Next
                            Next
                            rng.Value = small
                        End If
                    Catch
                    End Try
                End If
            End If
            ' Activates the new sheet so the list is on screen when the pane finishes.
            Try : sh.Select() : Catch : End Try
        Catch ex As Exception
            MsgBox(LocalizationService.T("Error:") & ex.Message, MsgBoxStyle.Critical, LocalizationService.T("Comments Assistant"))
        Finally
            HideLabel()
            SoftenExcel(xl, state)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same selection pipeline as deleteSelectedComments, but applies RepositionOne to
    ''' each visible commented cell.
    ''' </summary>
    Private Sub resizePositionComments()
        Dim xl = Globals.ThisAddIn.Application
        Dim ws As Excel.Worksheet = Nothing
        Try : ws = CType(xl.ActiveSheet, Excel.Worksheet) : Catch : End Try
        If ws Is Nothing Then Return
        If TooHuge(xl, ws) Then Return

        Dim c As Excel.Range = ResolveInput(xl, ws)
        If c Is Nothing Then Return
        If chkbackupsheet1.Checked Then mprocedures.CopySheet()
        Dim work As Excel.Range = WorkRange(xl, c)
        If work Is Nothing Then Return
        Dim cmt As Excel.Range = CommentCells(work)
        If cmt Is Nothing Then
            NoCommentsMsg()
            Return
        End If

        Dim total As Long = 0
        Try : total = cmt.Cells.Count : Catch : End Try

        Dim state = HardenExcel(xl)
        mprocedures.get_out = False
        Try
            UpdateLabel(LocalizationService.T("Preparing..."))
            Dim done As Long = 0
            Dim lastPct As Integer = 0
            For Each z As Excel.Range In cmt.Areas
                mprocedures.ScanKeyboard("")
                If mprocedures.get_out Then Exit For
                For Each k As Excel.Range In z.Cells
                    mprocedures.ScanKeyboard("")
                    If mprocedures.get_out Then Exit For
                    If Not IsHiddenCell(k) Then RepositionOne(k)
                    done += 1
                    ShowProgress(done, total, lastPct)
                Next
                If mprocedures.get_out Then Exit For
            Next
        Catch ex As Exception
            MsgBox(LocalizationService.T("Error:") & ex.Message, MsgBoxStyle.Critical, LocalizationService.T("Comments Assistant"))
        Finally
            HideLabel()
            SoftenExcel(xl, state)
        End Try
    End Sub

    ''' <summary>
    ''' On Error Resume Next lets each step fail on its own without stopping the later ones.
    ''' </summary>
    Private Sub RepositionOne(ByVal k As Excel.Range)
        On Error Resume Next
        ' Places the box 5 points above the top of its cell.
        k.Comment.Shape.Top = k.Comment.Parent.Top - 5
        ' The left edge of the cell one column to the right equals the right edge of the commented
        ' cell, so the box starts 5 points past that edge.
        k.Comment.Shape.Left = k.Comment.Parent.Offset(0, 1).Left + 5
        ' AutoSize first fits the box to its text, so the width test below sees the text's natural
        ' width.
        k.Comment.Shape.TextFrame.AutoSize = True
        'Resize the comment if too large
        If k.Comment.Shape.Width > 300 Then
            Dim area As Double = k.Comment.Shape.Width * k.Comment.Shape.Height
            k.Comment.Shape.Width = 200
            k.Comment.Shape.Height = area / 200 * 1.1
        End If
    End Sub

    ''' <summary>
    ''' Comments on cells in hidden rows or columns survive, because those cells are skipped.
    ''' </summary>
    Private Sub deleteSelectedComments()
        Dim xl = Globals.ThisAddIn.Application

        Dim ws As Excel.Worksheet = Nothing
        Try : ws = CType(xl.ActiveSheet, Excel.Worksheet) : Catch : End Try
        If ws Is Nothing Then Return
        If TooHuge(xl, ws) Then Return

        Dim c As Excel.Range = ResolveInput(xl, ws)
        If c Is Nothing Then Return
        If chkbackupsheet1.Checked Then mprocedures.CopySheet()
        Dim work As Excel.Range = WorkRange(xl, c)
        If work Is Nothing Then Return
        Dim cmt As Excel.Range = CommentCells(work)
        If cmt Is Nothing Then
            NoCommentsMsg()
            Return
        End If

        Dim total As Long = 0
        Try : total = cmt.Cells.Count : Catch : End Try

        Dim state = HardenExcel(xl)
        mprocedures.get_out = False
        Try
            UpdateLabel(LocalizationService.T("Preparing..."))
            Dim done As Long = 0
            Dim lastPct As Integer = 0
            For Each z As Excel.Range In cmt.Areas
                mprocedures.ScanKeyboard("")
                If mprocedures.get_out Then Exit For
                For Each k As Excel.Range In z.Cells
                    mprocedures.ScanKeyboard("")
                    If mprocedures.get_out Then Exit For
                    If Not IsHiddenCell(k) Then
                        Try : k.Comment.Delete() : Catch : End Try
                    End If
                    done += 1
                    ShowProgress(done, total, lastPct)
                Next
                If mprocedures.get_out Then Exit For
            Next
        Catch ex As Exception
            MsgBox(LocalizationService.T("Error:") & ex.Message, MsgBoxStyle.Critical, LocalizationService.T("Comments Assistant"))
        Finally
            HideLabel()
            SoftenExcel(xl, state)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces text inside each visible comment in the selection, reading the search and
    ''' replacement strings from txtoldvalue and txtnewvalue.
    ''' </summary>
    Private Sub btnok2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok2.Click
        Dim xl = Globals.ThisAddIn.Application

        Dim v As String = ""
        ' Both messages are gathered into one box, so an empty replacement string is refused along
        ' with an empty search string.
        If txtoldvalue.Text = "" Then v = v & LocalizationService.T("Please fill in Old value") & vbNewLine
        If txtnewvalue.Text = "" Then v = v & LocalizationService.T("Please fill in New Value") & vbNewLine
        If v <> "" Then
            MsgBox(v, MsgBoxStyle.Critical, LocalizationService.T("Invalid Data"))
            Exit Sub
        End If

        Dim ws As Excel.Worksheet = Nothing
        Try : ws = CType(xl.ActiveSheet, Excel.Worksheet) : Catch : End Try
        If ws Is Nothing Then Return
        If TooHuge(xl, ws) Then Return

        Dim c As Excel.Range = ResolveInput(xl, ws)
        If c Is Nothing Then Return
        If chkbackupsheet2.Checked Then mprocedures.CopySheet()
        Dim work As Excel.Range = WorkRange(xl, c)
        If work Is Nothing Then Return
        Dim cmt As Excel.Range = CommentCells(work)
        If cmt Is Nothing Then
            NoCommentsMsg()
            Exit Sub
        End If

        ' The texts are read once before the loop, so typing during the run does not change them.
        Dim oldVal As String = txtoldvalue.Text
        Dim newVal As String = txtnewvalue.Text

        Dim total As Long = 0
        Try : total = cmt.Cells.Count : Catch : End Try

        Dim state = HardenExcel(xl)
        mprocedures.get_out = False
        Try
            UpdateLabel(LocalizationService.T("Preparing..."))
            Dim done As Long = 0
            Dim lastPct As Integer = 0
            For Each z As Excel.Range In cmt.Areas
                mprocedures.ScanKeyboard("")
                If mprocedures.get_out Then Exit For
                For Each k As Excel.Range In z.Cells
                    mprocedures.ScanKeyboard("")
                    If mprocedures.get_out Then Exit For
                    If Not IsHiddenCell(k) Then
                        Try
                            Dim str As String = k.Comment.Text
                            ' In VB, comparing a String to Nothing with = treats Nothing as an
                            ' empty string, so comments with empty text are skipped.
                            If Not str = Nothing Then
                                ' Replace with its default comparison is case-sensitive and
                                ' replaces every occurrence.
                                Dim replaced As String = Replace(str, oldVal, newVal)
                                ' The comment is deleted and re-added, even when nothing was
                                ' replaced, so the new comment gets default size, position and
                                ' formatting.
                                k.Comment.Delete()
                                k.AddComment(replaced)
                            End If
                        Catch
                        End Try
                    End If
                    done += 1
                    ShowProgress(done, total, lastPct)
                Next
                If mprocedures.get_out Then Exit For
            Next
        Catch ex As Exception
            MsgBox(LocalizationService.T("Error:") & ex.Message, MsgBoxStyle.Critical, LocalizationService.T("Comments Assistant"))
        Finally
            HideLabel()
            SoftenExcel(xl, state)
        End Try
    End Sub


    ''' <summary>
    ''' Pressing Enter on any of the first tab's checkboxes runs the same handler as its OK button.
    ''' </summary>
    Private Sub chkshowselectedcomments_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkshowselectedcomments.KeyDown
        On Error Resume Next

        If e.KeyCode = Keys.Enter Then

            Me.btnok_Click(Nothing, EventArgs.Empty)
        End If

    End Sub
    Private Sub chkshowselectedindicators_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkshowselectedindicators.KeyDown
        On Error Resume Next

        If e.KeyCode = Keys.Enter Then
            Me.btnok_Click(Nothing, EventArgs.Empty)
        End If

    End Sub
    Private Sub chksheetshowcomments_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chksheetshowcomments.KeyDown
        On Error Resume Next

        If e.KeyCode = Keys.Enter Then
            Me.btnok_Click(Nothing, EventArgs.Empty)
        End If

    End Sub
    Private Sub chkselectedhidecomments_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkselectedhidecomments.KeyDown
        On Error Resume Next

        If e.KeyCode = Keys.Enter Then
            Me.btnok_Click(Nothing, EventArgs.Empty)
        End If

    End Sub
    Private Sub chkhideallindicators_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkhideallindicators.KeyDown
        On Error Resume Next

        If e.KeyCode = Keys.Enter Then
            Me.btnok_Click(Nothing, EventArgs.Empty)
        End If

    End Sub
    ''' <summary>
    ''' Enter on this group's checkboxes runs btnok1_Click, so every checked action of that group
    ''' runs, not just the focused one.
    ''' </summary>
    Private Sub chkconvertcelltocomments_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkconvertcelltocomments.KeyDown
        On Error Resume Next

        If e.KeyCode = Keys.Enter Then
            Me.btnok1_Click(Nothing, EventArgs.Empty)
        End If

    End Sub

    Private Sub chkconvertselectedcommentstocells_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkconvertselectedcommentstocells.KeyDown
        On Error Resume Next

        If e.KeyCode = Keys.Enter Then
            Me.btnok1_Click(Nothing, EventArgs.Empty)
        End If

    End Sub
    Private Sub chkdeleteselectedcomments_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkdeleteselectedcomments.KeyDown
        On Error Resume Next

        If e.KeyCode = Keys.Enter Then
            Me.btnok1_Click(Nothing, EventArgs.Empty)
        End If

    End Sub
    Private Sub chkallsheetslistcomments_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkallsheetslistcomments.KeyDown
        On Error Resume Next

        If e.KeyCode = Keys.Enter Then
            Me.btnok1_Click(Nothing, EventArgs.Empty)
        End If

    End Sub
    Private Sub chkresizeandpositioncomments_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkresizeandpositioncomments.KeyDown
        On Error Resume Next

        If e.KeyCode = Keys.Enter Then
            Me.btnok1_Click(Nothing, EventArgs.Empty)
        End If

    End Sub

    ''' <summary>
    ''' Enter in either text box starts the replace through btnok2_Click, which first validates both
    ''' boxes.
    ''' </summary>
    Private Sub txtoldvalue_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtoldvalue.KeyDown
        On Error Resume Next

        If e.KeyCode = Keys.Enter Then
            Me.btnok2_Click(Nothing, EventArgs.Empty)
        End If

    End Sub
    Private Sub txtnewvalue_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtnewvalue.KeyDown
        On Error Resume Next

        If e.KeyCode = Keys.Enter Then
            Me.btnok2_Click(Nothing, EventArgs.Empty)
        End If

    End Sub
    Private Sub UCcomments_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' Publishes this instance through the shared field before the settings load.
        f = Me
        LocalizationService.Instance.ApplyTo(Me)

        ' The range boxes are cleared before the load. RememberMySettings also clears them before
        ' saving, so they are stored and reloaded empty.
        txtRange1.Text = ""
        txtRange2.Text = ""

        LoadRememberedSettings()
    End Sub
    Private Sub LoadRememberedSettings()
        On Error Resume Next

        ' The key is opened only to test whether saved settings exist; the values themselves are
        ' read through My.Computer.Registry.GetValue.
        Dim regkey1 As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)

        If regkey1 IsNot Nothing Then

            ' The saved value for chkshowselectedcomments acts as a marker; when it reads as
            ' empty, the built-in defaults are applied instead of the saved values.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + "chkshowselectedcomments", True) = "" Then

                chkshowselectedcomments.Checked = True
                chkconvertcelltocomments.Checked = True
                chkbackupsheet.Checked = False
                chkbackupsheet1.Checked = False
                txtoldvalue.Text = ""
                txtnewvalue.Text = ""
                chkbackupsheet2.Checked = False
                txtRange1.Text = ""
                txtRange2.Text = ""
            Else

                ' Only two levels are restored: direct children of each TabPage inside a top-level
                ' TabControl, and direct children of this control; controls nested deeper are not
                ' visited.
                For Each control As Control In Me.Controls

                    If TypeOf control Is TabControl Then

                        For Each container As TabPage In control.Controls.OfType(Of TabPage)

                            For Each cb As CheckBox In container.Controls.OfType(Of CheckBox)
                                ' Checkboxes with no saved value default to checked; values were
                                ' written as "True"/"False" text and convert back to Boolean on
                                ' assignment.
                                cb.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + cb.Name, True)
                            Next

                            For Each rbb As RadioButton In container.Controls.OfType(Of RadioButton)
                                rbb.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + rbb.Name, True)
                            Next

                            For Each txt As TextBox In container.Controls.OfType(Of TextBox)
                                ' A missing text value gives an empty box.
                                txt.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txt.Name, "")
                            Next

                            For Each nd As NumericUpDown In container.Controls.OfType(Of NumericUpDown)
                                ' A missing value defaults to the control's current Value, leaving
                                ' it unchanged.
                                nd.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + nd.Name, nd.Value)
                            Next


                        Next
                    End If


                    ' Each matching top-level control triggers a reload of every top-level
                    ' checkbox, so the outcome does not depend on how many there are.
                    If TypeOf control Is CheckBox Then

                        For Each cb As CheckBox In Me.Controls.OfType(Of CheckBox)
                            cb.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + cb.Name, True)
                        Next


                    End If

                    If TypeOf control Is RadioButton Then

                        For Each rbb As RadioButton In Me.Controls.OfType(Of RadioButton)
                            rbb.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + rbb.Name, True)
                        Next


                    End If


                    If TypeOf control Is TextBox Then

                        For Each txt As TextBox In Me.Controls.OfType(Of TextBox)
                            txt.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txt.Name, "")
                        Next


                    End If

                    If TypeOf control Is NumericUpDown Then

                        For Each nd As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)
                            nd.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + nd.Name, nd.Value)
                        Next

                    End If

                Next

            End If
            ' The key opened only for the existence test is closed here.
            regkey1.Close()
        End If

    End Sub

    Private Sub UCcomments_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        On Error Resume Next

        ' Stores the pane width as a Long on each resize, unless PaneChrome.SuppressSave returns
        ' True for this pane.
        If Not PaneChrome.SuppressSave(Me) Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCcomments", CLng(mprocedures.CTP_comments.Width))

    End Sub

    ''' <summary>
    ''' Lets the user pick the anchor cell for comment-to-cell output through Excel's range picker
    ''' and writes the result into txtRange2.
    ''' </summary>
    Private Sub btnselect2_Click(sender As Object, e As EventArgs) Handles btnselect2.Click
        Dim r As Excel.Range
        On Error GoTo 1
        ' The current selection is the fallback suggestion when the box is empty.
        r = Globals.ThisAddIn.Application.Selection

        If txtRange2.Text <> "" Then

            Dim ss As String = txtRange2.Text

            ' Re-reading the address converts the stored text into the absolute form in the user's
            ' reference style. If the text is not a valid reference, the error jumps to the end of
            ' the sub without showing the picker.
            ss = Globals.ThisAddIn.Application.Range(ss).Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle)

            ' Type 8 makes InputBox return a Range. Cancel returns False, the assignment then
            ' fails, and the jump to label 1 leaves the box unchanged.
            r = Globals.ThisAddIn.Application.InputBox(("Range"), "Dose for Excel", ss, Type:=8)

        Else

            r = Globals.ThisAddIn.Application.InputBox(("Range"), "Dose for Excel", r.Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle), Type:=8)

        End If

        ' Arguments (0, 0, , True) give a relative address with the workbook and sheet prefix, so
        ' xl.Range can resolve it later from any active sheet.
        txtRange2.Text = r.Address(0, 0, , True)
1:
    End Sub
    ''' <summary>
    ''' Saves the current control values under the names LoadRememberedSettings reads, after
    ''' blanking both range boxes so stored ranges never carry over between sessions.
    ''' </summary>
    Private Sub RememberMySettingsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next

        txtRange1.Text = ""
        txtRange2.Text = ""

        ' Values are written under the names LoadRememberedSettings reads: this control's Name followed by the
        ' child's Name. Booleans are stored as text.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF").Close()
        Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True).Close()

        ' Covers the same two levels as the loader: direct children of each TabPage in a top-level
        ' TabControl, and direct children of this control.
        For Each control As Control In Me.Controls


            If TypeOf control Is TabControl Then

                For Each container As TabPage In control.Controls.OfType(Of TabPage)

                    For Each cb As CheckBox In container.Controls.OfType(Of CheckBox)

                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + cb.Name, cb.Checked)
                    Next

                    For Each rbb As RadioButton In container.Controls.OfType(Of RadioButton)

                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + rbb.Name, rbb.Checked)

                    Next

                    For Each txt As TextBox In container.Controls.OfType(Of TextBox)

                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txt.Name, txt.Text)
                    Next


                    For Each nd As NumericUpDown In container.Controls.OfType(Of NumericUpDown)

                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + nd.Name, nd.Value)
                    Next

                Next


            End If

            If TypeOf control Is CheckBox Then

                For Each cb As CheckBox In Me.Controls.OfType(Of CheckBox)

                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + cb.Name, cb.Checked)
                Next


            End If

            If TypeOf control Is RadioButton Then

                For Each rbb As RadioButton In Me.Controls.OfType(Of RadioButton)

                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + rbb.Name, rbb.Checked)
                Next


            End If


            If TypeOf control Is TextBox Then

                For Each txr As TextBox In Me.Controls.OfType(Of TextBox)

                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txr.Name, txr.Text)
                Next


            End If


            If TypeOf control Is NumericUpDown Then

                For Each nd As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)

                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + nd.Name, nd.Value)
                Next


            End If

        Next

    End Sub
    ''' <summary>
    ''' Applies the built-in defaults and then deletes the saved value of every control at both
    ''' levels, so the next load finds the marker empty and uses the defaults.
    ''' </summary>
    Private Sub ResetToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next

        chkshowselectedcomments.Checked = True
        chkconvertcelltocomments.Checked = True
        chkbackupsheet.Checked = False
        chkbackupsheet1.Checked = False
        txtoldvalue.Text = ""
        txtnewvalue.Text = ""
        chkbackupsheet2.Checked = False

        For Each control As Control In Me.Controls

            If TypeOf control Is TabControl Then

                For Each container As TabPage In control.Controls.OfType(Of TabPage)

                    For Each cb As Control In container.Controls.OfType(Of Control)

                        ' DeleteValue raises an error for a name with no saved value, and
                        ' OpenSubKey returns Nothing when the key is missing; On Error Resume Next
                        ' skips both cases.
                        Dim regkey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                        regkey.DeleteValue(Me.Name + cb.Name)
                        regkey.Close()
                    Next

                Next

            End If

            ' This loop sits inside the outer one and runs once per top-level control. After the
            ' first pass, its deletes find nothing and the errors are skipped.
            For Each c As Control In Me.Controls.OfType(Of Control)

                Dim regkey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                regkey.DeleteValue(Me.Name + c.Name)
                regkey.Close()
            Next


        Next

    End Sub
    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown

        On Error Resume Next
        ' Only the left button opens the menu, which appears at the click point relative to the
        ' button.
        If e.Button = MouseButtons.Left Then
            ContextMenuStrip1.Show(btnslide, e.Location)
        End If
    End Sub
    Private Sub HelpToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        On Error Resume Next

        ' Opens the help page through mprocedures.Navigate1.
        mprocedures.Navigate1("https://symetra.com/excel-remove-or-replace-comments/")
    End Sub
    ''' <summary>
    ''' The same picker flow as btnselect2_Click, here filling txtRange1, the anchor that
    ''' convertCellsToComments reads.
    ''' </summary>
    Private Sub btnselect1_Click(sender As Object, e As EventArgs) Handles btnselect1.Click
        Dim r As Excel.Range
        On Error GoTo 1
        r = Globals.ThisAddIn.Application.Selection

        If txtRange1.Text <> "" Then

            Dim ss As String = txtRange1.Text

            ss = Globals.ThisAddIn.Application.Range(ss).Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle)

            r = Globals.ThisAddIn.Application.InputBox(("Range"), "Dose for Excel", ss, Type:=8)

        Else

            r = Globals.ThisAddIn.Application.InputBox(("Range"), "Dose for Excel", r.Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle), Type:=8)

        End If

        ' The workbook and sheet prefix lets the anchor point to a different sheet from the one
        ' being read.
        txtRange1.Text = r.Address(0, 0, , True)
1:
    End Sub
End Class
