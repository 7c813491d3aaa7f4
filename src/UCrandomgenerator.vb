' Fills the selected Excel cells with random integers, reals, strings, dates, boolean words or
' entries from user-saved lists, from a task pane user control. Each generate handler resolves the
' selection, rejects ranges larger than MAX_CELLS, and can back up the sheet. It then puts Excel
' into a quiet mode with HardenExcel, builds a zero-based 2-D array through SetLinear, and writes
' that array to the range in one assignment before SoftenExcel restores the earlier settings. All
' randomness comes from the single rgen instance; unique modes draw distinct values with
' SampleDistinct or from a shuffled pool. The loops poll ScanKeyboard and check get_out so a run
' can be cancelled, and then nothing is written. Custom lists and remembered control values are
' kept in the current user's registry, read on Load and written from the context menu.
Imports Newtonsoft.Json
Imports System.Linq
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.Win32
Imports Excel = Microsoft.Office.Interop.Excel

Public Class UCrandomgenerator

    Private fnt As Font

    ''' <summary>
    ''' Shared reference that the Load handler sets to the loaded instance, so other code can reach
    ''' this control without holding it.
    ''' </summary>
    Public Shared f As UCrandomgenerator
    ''' <summary>
    ''' Backing field for ParentCTP. The Resize handler saves a width only after this has been set.
    ''' </summary>
    Private _ParentCTP As Microsoft.Office.Tools.CustomTaskPane
    Public Property ParentCTP() As Microsoft.Office.Tools.CustomTaskPane
        Get
            Return _ParentCTP
        End Get
        Set(value As Microsoft.Office.Tools.CustomTaskPane)
            _ParentCTP = value
        End Set
    End Property

    ''' <summary>
    ''' Integer mode enables its From and To boxes and the unique option. Leaving integer mode
    ''' disables all three.
    ''' </summary>
    Private Sub rbinteger_CheckedChanged(sender As Object, e As EventArgs) Handles rbinteger.CheckedChanged
        If rbinteger.Checked = True Then
            UDintegerfrom.Enabled = True
            UDintegerto.Enabled = True
            chkunique.Enabled = True
        Else
            UDintegerfrom.Enabled = False
            UDintegerto.Enabled = False
            chkunique.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Real mode has no unique option, so chkunique is disabled while rbreal is checked and enabled
    ''' again when rbreal is cleared.
    ''' </summary>
    Private Sub rbreal_CheckedChanged(sender As Object, e As EventArgs) Handles rbreal.CheckedChanged
        If rbreal.Checked = True Then
            UDrealfrom.Enabled = True
            UDrealto.Enabled = True
            chkunique.Enabled = False
        Else
            UDrealfrom.Enabled = False
            UDrealto.Enabled = False
            chkunique.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Snapshot of the Application settings that HardenExcel overrides. It is handed back to
    ''' SoftenExcel so the same values can be restored.
    ''' </summary>
    Private Structure ExcelState
        Public EnableEvents As Boolean
        Public Calculation As Excel.XlCalculation
        Public ScreenUpdating As Boolean
        Public DisplayAlerts As Boolean
        Public Cursor As Excel.XlMousePointer
    End Structure

    ''' <summary>
    ''' Limit on rows times columns, checked by TooManyCells. Keeping selections at or below it also
    ''' keeps array bounds and SampleDistinct counts within Integer range for the CInt conversions.
    ''' </summary>
    Private Const MAX_CELLS As Long = 1048576L   ' 2^20, hard cap

    ' One RNG for the whole control.
    Private ReadOnly rgen As New Random()

    ' --- perf helpers ---------------------------------------------------------

    Private Function HardenExcel(xl As Object) As ExcelState
        ' Reads all five settings first, then turns off events, automatic calculation, screen
        ' updating and alerts and shows the wait cursor, so the cell write fires no handlers and
        ' triggers no recalculation along the way. xl is late-bound, so any member failure is
        ' caught, and the caller still receives whatever was captured before the failure.
        Dim prev As ExcelState
        Try
            prev.EnableEvents = xl.EnableEvents
            prev.Calculation = xl.Calculation
            prev.ScreenUpdating = xl.ScreenUpdating
            prev.DisplayAlerts = xl.DisplayAlerts
            prev.Cursor = xl.Cursor
            xl.EnableEvents = False
            xl.Calculation = Excel.XlCalculation.xlCalculationManual
            xl.ScreenUpdating = False
            xl.DisplayAlerts = False
            xl.Cursor = Excel.XlMousePointer.xlWait
        Catch
        End Try
        Return prev
    End Function

    ''' <summary>
    ''' Puts back each setting that HardenExcel captured; calculation is restored before events are
    ''' switched back on. Errors are ignored so the Finally blocks that call this cannot throw from
    ''' here.
    ''' </summary>
    Private Sub SoftenExcel(xl As Object, prev As ExcelState)
        Try
            xl.Cursor = prev.Cursor
            xl.Calculation = prev.Calculation
            xl.EnableEvents = prev.EnableEvents
            xl.ScreenUpdating = prev.ScreenUpdating
            xl.DisplayAlerts = prev.DisplayAlerts
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Shows the text in Label1 and forces an immediate repaint, because the generate loops keep
    ''' the UI thread busy until they finish.
    ''' </summary>
    Private Sub UpdateLabel(text As String)
        Try
            Label1.Visible = True
            Label1.Text = text
            Label1.Refresh()
        Catch
        End Try
    End Sub

    ' "Generating..." on entry, then "%" updates while still working;
    ' nothing after completion or ESC.
    Private Sub BarStart(total As Long)
        ' Puts the localized generating text in the label until BarShow reports its first
        ' percentage.
        UpdateLabel(LocalizationService.T("Generating..."))
    End Sub
    ''' <summary>
    ''' The percentage is integer-divided from current and total, and the label changes only when it
    ''' has risen at least 5 points or reached 100. Callers invoke this every 8192 cells, so with
    ''' 100000 cells the first call at 8192 gives 819200 \ 100000 = 8 and shows 8 %. A zero or
    ''' negative total returns at once.
    ''' </summary>
    Private Sub BarShow(current As Long, total As Long, ByRef lastPct As Integer)
        If total <= 0 Then Exit Sub
        Dim p As Integer = CInt(current * 100 \ total)
        If p - lastPct >= 5 OrElse p = 100 Then
            UpdateLabel(CStr(p) & " % (Press 'ESC' to cancel)")
            lastPct = p
        End If
    End Sub
    ''' <summary>
    ''' Hides and clears the label. Every Finally block calls it, so it runs after success, error or
    ''' cancel.
    ''' </summary>
    Private Sub BarDone()
        Try
            Label1.Visible = False
            Label1.Text = ""
        Catch
        End Try
    End Sub

    ' 1-based linear write into outArr(0..numRows-1, 0..numCols-1).
    Private Sub SetLinear(arr As Object, oneBasedIndex As Long, numCols As Long, v As Object)
        ' Converts the 1-based linear index to row-major coordinates. With numCols = 3, index 5
        ' gives lin 4, row 4 \ 3 = 1 and column 4 Mod 3 = 1. Filling indexes 1 to k therefore
        ' fills whole rows from the top left before moving down.
        Dim lin As Long = oneBasedIndex - 1L
        arr(lin \ numCols, lin Mod numCols) = v
    End Sub

    ''' <summary>
    ''' Returns min(m, n) distinct offsets from 0 to n - 1 in random order, or an empty array when
    ''' that count is zero or less.
    ''' </summary>
    Private Function SampleDistinct(n As Long, m As Long) As Long()
        If m > n Then m = n
        If m <= 0 Then Return {}

        ' Robert Floyd: exactly m distinct values, m ops, strictly uniform.
        Dim seen As New HashSet(Of Long)()
        Dim result(0 To CInt(m - 1)) As Long
        Dim idx As Integer = 0
        ' j runs from n - m to n - 1. Each step draws t from 0 to j and takes j itself when t was
        ' already picked, so after each step the set holds distinct values no larger than j. With
        ' n = 5 and m = 3, j takes 2, 3 and 4, giving three distinct values within 0 to 4.
        Dim j As Long = n - m
        While j < n
            ' NextDouble is always below 1, so flooring its product with j + 1 gives an integer
            ' from 0 to j.
            Dim t As Long = CLng(Math.Floor(rgen.NextDouble() * (j + 1)))
            Dim pick As Long
            If seen.Contains(t) Then
                ' j cannot already be in seen, because earlier steps picked only values below j.
                pick = j
            Else
                pick = t
            End If
            seen.Add(pick) : result(idx) = pick : idx += 1 : j += 1L
        End While

        ' Floyd biases position order; one shuffle restores full uniformity.
        ShuffleLong(result)
        Return result
    End Function

    Private Sub ShuffleLong(a() As Long)
        ' In-place shuffle: each position, working back from the end, swaps with a random position
        ' at or before it. ShuffleStr below does the same for strings.
        For i As Integer = a.Length - 1 To 1 Step -1
            Dim j As Integer = rgen.Next(i + 1)
            Dim t As Long = a(i) : a(i) = a(j) : a(j) = t
        Next
    End Sub
    Private Sub ShuffleStr(a() As String)
        For i As Integer = a.Length - 1 To 1 Step -1
            Dim j As Integer = rgen.Next(i + 1)
            Dim t As String = a(i) : a(i) = a(j) : a(j) = t
        Next
    End Sub

    ' Returns True and warns if the selection is too big to generate.
    Private Function TooManyCells(c As Excel.Range, xl As Object) As Boolean
        ' Row and column counts are multiplied as Long so that large selections cannot overflow. A
        ' full single column of 1,048,576 rows equals the cap and passes, while two full columns
        ' exceed it.
        If CLng(c.Rows.Count) * CLng(c.Columns.Count) > MAX_CELLS Then
            Try
                xl.Cursor = Excel.XlMousePointer.xlDefault
            Catch : End Try
            MsgBox(String.Format(LocalizationService.T("Over {0} cells selected, please select fewer cells."), MAX_CELLS.ToString("N0")), MsgBoxStyle.Critical,
                   LocalizationService.T("Random Generator"))
            Return True
        End If
        Return False
    End Function

    ' Copies the range's current values into outArr, so cells that are not generated keep them.
    Private Sub PreserveExisting(c As Excel.Range, outArr As Object, numRows As Long, numCols As Long)
        ' Needed in unique modes, where fewer values than cells are generated but the array is
        ' still written to the whole range at once. A slot left Nothing would overwrite its cell,
        ' so the current values are copied in first.
        Dim vals As Object = Nothing
        Try : vals = c.Value : Catch : End Try
        If vals Is Nothing Then Exit Sub
        ' A single-cell range returns a scalar from Value rather than a 2-D array, hence this
        ' special case. Multi-cell values are 1-based, hence the index shift below.
        If numRows * numCols = 1L Then
            Try : outArr(0, 0) = vals : Catch : End Try
            Exit Sub
        End If
        For i = 1 To numRows
            For j = 1 To numCols
                Try : outArr(i - 1, j - 1) = vals(i, j) : Catch : End Try
            Next
        Next
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click


        Dim xl As Excel.Application = Globals.ThisAddIn.Application
        Dim c As Excel.Range = Nothing
        ' Resolves the current selection's address into a Range on the active sheet. If any step
        ' fails, c stays Nothing and the click ends without changes.
        Try : c = CType(xl.ActiveSheet, Excel.Worksheet)(xl.ActiveWindow.Selection.address) : Catch : End Try
        If c Is Nothing OrElse TooManyCells(c, xl) Then Exit Sub

        ' The backup copy is made before any generation, while Excel's settings are still the
        ' user's own.
        If chkbackupsheet.Checked = True Then CopySheet()
        Dim numRows As Long = c.Rows.Count, numCols As Long = c.Columns.Count
        Dim totalCells As Long = numRows * numCols
        ' From here on, the Finally block is what puts Excel back, so this call must stay directly
        ' before the Try.
        Dim prevState As ExcelState = HardenExcel(xl)
        ' Cleared before the loop, because every loop stops as soon as get_out is set after a
        ' ScanKeyboard poll.
        get_out = False
        Try
            ' Zero-based array with the same shape as the selection. SetLinear fills it and one
            ' assignment to c.Value writes it out.
            Dim Genval(0 To CInt(numRows - 1), 0 To CInt(numCols - 1)) As Object
            Dim lastPct As Integer = 0
            If rbinteger.Checked = True Then

                Dim myfrom As Long = CLng(UDintegerfrom.Value)
                Dim myto As Long = CLng(UDintegerto.Value)
                ' Bounds entered in either order are swapped, so myfrom is always the smaller one.
                If myfrom > myto Then
                    Dim tmp As Long = myfrom : myfrom = myto : myto = tmp
                End If

                ' Number of possible integers with both ends included; from 3 to 7 gives 5.
                Dim range As Long = myto - myfrom + 1L
                If chkunique.Checked = True Then
                    ' With from 1 to 10 on a 4 by 4 selection, range 10 and 16 cells give
                    ' numValues 10. The first two rows and two cells of the third row get ten
                    ' distinct values, and the other six cells keep their contents.
                    Dim numValues As Long = Math.Min(range, totalCells)
                    If numValues < totalCells Then PreserveExisting(c, Genval, numRows, numCols)
                    Dim vals() As Long = SampleDistinct(range, numValues)
                    BarStart(numValues)
                    For i As Long = 1 To numValues
                        ' The mask is zero once every 8192 iterations, which limits keyboard
                        ' polling and label updates to that rate.
                        If (i And &H1FFFL) = 0 Then
                            ScanKeyboard("") : If get_out Then Exit For
                            BarShow(i, numValues, lastPct)
                        End If
                        ' Each distinct offset from SampleDistinct is shifted by myfrom and stored
                        ' as a Double.
                        SetLinear(Genval, i, numCols, CDbl(myfrom + vals(CInt(i - 1))))
                    Next
                Else
                    BarStart(totalCells)
                    For i As Long = 1 To totalCells
                        If (i And &H1FFFL) = 0 Then
                            ScanKeyboard("") : If get_out Then Exit For
                            BarShow(i, totalCells, lastPct)
                        End If
                        ' floor(NextDouble * range) is an offset from 0 to range - 1. With from 3
                        ' and range 5, each cell gets a value from 3 to 7, and repeats are
                        ' allowed.
                        SetLinear(Genval, i, numCols, CDbl(myfrom + CLng(Math.Floor(rgen.NextDouble() * range))))
                    Next
                End If

            ElseIf rbreal.Checked = True Then

                Dim myfrom As Double = CDbl(UDrealfrom.Value)
                Dim myto As Double = CDbl(UDrealto.Value)
                If myfrom > myto Then
                    Dim tmp As Double = myfrom : myfrom = myto : myto = tmp
                End If

                ' Values fall in [myfrom, myto). With bounds 1.5 and 4 the span is 2.5, and 4
                ' itself is never produced; equal bounds put that one value in every cell.
                Dim span As Double = myto - myfrom
                BarStart(totalCells)
                For i As Long = 1 To totalCells
                    If (i And &H1FFFL) = 0 Then
                        ScanKeyboard("") : If get_out Then Exit For
                        BarShow(i, totalCells, lastPct)
                    End If
                    SetLinear(Genval, i, numCols, CDbl(myfrom + span * rgen.NextDouble()))
                Next
            End If

            ' On cancel the array is discarded, so the selected cells are left as they were rather
            ' than half-filled.
            If get_out = False Then
                Try : c.Value = Genval : Catch : End Try
            End If
        Catch ex As Exception
            MsgBox(LocalizationService.T("Error:") & ex.Message,
                   MsgBoxStyle.Critical, LocalizationService.T("Random Generator"))
        Finally
            BarDone()
            SoftenExcel(xl, prevState)
        End Try

    End Sub

    Private Sub btnok1_Click(sender As Object, e As EventArgs) Handles btnok1.Click

        Dim xl As Excel.Application = Globals.ThisAddIn.Application
        Dim c As Excel.Range = Nothing
        Try : c = CType(xl.ActiveSheet, Excel.Worksheet)(xl.ActiveWindow.Selection.address) : Catch : End Try
        If c Is Nothing OrElse TooManyCells(c, xl) Then Exit Sub

        ' Builds the character pool from the ticked groups. A character that appears several times
        ' in the pool is drawn proportionally more often.
        Dim letters As String = ""
        If chkAZupper.Checked = True Then letters = letters & "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        If chkazlower.Checked = True Then letters = letters & "abcdefghijklmnopqrstuvwxyz"
        ' The space is added five times. With only upper case and space ticked the pool has 31
        ' entries, so a space is drawn with probability 5/31.
        If chkspace.Checked = True Then letters = letters & "     "
        If chk09.Checked = True Then letters = letters & "0123456789"
        ' chksymbols is hidden in the designer, but LoadRememberedSettings can still check it from saved settings.
        If chksymbols.Checked = True Then letters = letters & "{[-;|}-_)~+{(#?=>$,]&/`^.:%*<\"
        ' With no group ticked the pool is empty, and the click stops before any backup or change
        ' to Excel.
        If letters = "" Then
            MsgBox(LocalizationService.T("Please select at least one character type."), MsgBoxStyle.Critical, LocalizationService.T("Random Generator"))
            Exit Sub
        End If

        If chkbackupsheet1.Checked = True Then CopySheet()
        Dim numRows As Long = c.Rows.Count, numCols As Long = c.Columns.Count
        Dim totalCells As Long = numRows * numCols
        ' Every cell gets a string of this length; RandomString returns an empty string for zero
        ' or less.
        Dim strLen As Integer = CInt(UDstringlength.Value)
        Dim prevState As ExcelState = HardenExcel(xl)
        get_out = False
        Try
            Dim Genval(0 To CInt(numRows - 1), 0 To CInt(numCols - 1)) As Object
            Dim lastPct As Integer = 0
            BarStart(totalCells)
            For i As Long = 1 To totalCells
                If (i And &H1FFFL) = 0 Then
                    ScanKeyboard("") : If get_out Then Exit For
                    BarShow(i, totalCells, lastPct)
                End If
                ' One RandomString call per cell, so cells are independent and can repeat.
                SetLinear(Genval, i, numCols, RandomString(strLen, letters))
            Next
            If get_out = False Then
                Try : c.Value = Genval : Catch : End Try
            End If
        Catch ex As Exception
            MsgBox(LocalizationService.T("Error:") & ex.Message,
                   MsgBoxStyle.Critical, LocalizationService.T("Random Generator"))
        Finally
            BarDone()
            SoftenExcel(xl, prevState)
        End Try

    End Sub

    ''' <summary>
    ''' Builds cb characters, each picked by a uniform index into mystr through the shared rgen. An
    ''' empty mystr or a non-positive cb gives an empty string.
    ''' </summary>
    Public Function RandomString(ByVal cb As Integer, ByVal mystr As String) As String
        If cb <= 0 OrElse String.IsNullOrEmpty(mystr) Then Return ""
        Dim Result As New System.Text.StringBuilder(cb)
        Dim tmplen As Integer = mystr.Length
        For i = 1 To cb
            Result.Append(mystr(rgen.Next(tmplen)))
        Next
        Return Result.ToString()

    End Function

    Private Sub btnok2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok2.Click


        Dim xl As Excel.Application = Globals.ThisAddIn.Application
        Dim c As Excel.Range = Nothing
        Try : c = CType(xl.ActiveSheet, Excel.Worksheet)(xl.ActiveWindow.Selection.address) : Catch : End Try
        If c Is Nothing OrElse TooManyCells(c, xl) Then Exit Sub

        If chkbackupsheet2.Checked = True Then CopySheet()

        ' Time parts are dropped, so only whole days are counted and generated.
        Dim dtF As Date = dpfrom.Value.Date
        Dim dtT As Date = dpto.Value.Date
        Dim range As Long
        ' When the dates differ, the day count includes both ends. For dates two days apart,
        ' DateDiff gives 2, range becomes 3, and offsets run from 0 to 2.
        If Format(dtF, "dd/MM/yyyy") <> Format(dtT, "dd/MM/yyyy") Then
            range = DateDiff("d", dtF, dtT) + 1
        Else
            range = DateDiff("d", dtF, dtT)
        End If
        Dim numRows As Long = c.Rows.Count, numCols As Long = c.Columns.Count
        Dim totalCells As Long = numRows * numCols
        Dim prevState As ExcelState = HardenExcel(xl)
        get_out = False
        Try
            Dim Genval(0 To CInt(numRows - 1), 0 To CInt(numCols - 1)) As Object
            Dim lastPct As Integer = 0
            If chkunique1.Checked = True Then
                ' Unique dates work like unique integers: each of at most range days is used once,
                ' and cells beyond that count keep their existing values.
                Dim numValues As Long = Math.Min(range, totalCells)
                If numValues < totalCells Then PreserveExisting(c, Genval, numRows, numCols)
                Dim vals() As Long = SampleDistinct(range, numValues)
                BarStart(numValues)
                For i As Long = 1 To numValues
                    If (i And &H1FFFL) = 0 Then
                        ScanKeyboard("") : If get_out Then Exit For
                        BarShow(i, numValues, lastPct)
                    End If
                    ' Each offset from SampleDistinct is added to the start date as a number of
                    ' days.
                    SetLinear(Genval, i, numCols, dtF.AddDays(vals(CInt(i - 1))))
                Next
            Else
                BarStart(totalCells)
                For i As Long = 1 To totalCells
                    If (i And &H1FFFL) = 0 Then
                        ScanKeyboard("") : If get_out Then Exit For
                        BarShow(i, totalCells, lastPct)
                    End If
                    ' Non-unique mode draws an offset from 0 to range - 1 for each cell
                    ' independently.
                    SetLinear(Genval, i, numCols, dtF.AddDays(CLng(Math.Floor(range * rgen.NextDouble()))))
                Next
            End If
            If get_out = False Then
                Try : c.Value = Genval : Catch : End Try
            End If
        Catch ex As Exception
            MsgBox(LocalizationService.T("Error:") & ex.Message,
                   MsgBoxStyle.Critical, LocalizationService.T("Random Generator"))
        Finally
            BarDone()
            SoftenExcel(xl, prevState)
        End Try


    End Sub

    Private Sub btnok3_Click(sender As Object, e As EventArgs) Handles btnok3.Click
        Dim xl As Excel.Application = Globals.ThisAddIn.Application
        Dim c As Excel.Range = Nothing
        Try : c = CType(xl.ActiveSheet, Excel.Worksheet)(xl.ActiveWindow.Selection.address) : Catch : End Try
        If c Is Nothing OrElse TooManyCells(c, xl) Then Exit Sub

        ' Two-entry pool chosen from the combo box text; rgen.Next(2) later picks either entry
        ' with equal chance.
        Dim vals(1) As String

        ' The match is on the exact displayed text, so any other text, including an empty one,
        ' stops before any backup or change.
        If cboolean.Text = "TRUE / FALSE" Then
            vals(0) = "TRUE" : vals(1) = "FALSE"
        ElseIf cboolean.Text = "YES / NO" Then
            vals(0) = "YES" : vals(1) = "NO"
        Else
            MsgBox(LocalizationService.T("Please choose a boolean format."), MsgBoxStyle.Critical,
                  LocalizationService.T("Random Generator"))
            Exit Sub
        End If
        If chkbackupsheet3.Checked = True Then CopySheet()
        Dim numRows As Long = c.Rows.Count, numCols As Long = c.Columns.Count
        Dim totalCells As Long = numRows * numCols
        Dim prevState As ExcelState = HardenExcel(xl)
        get_out = False
        Try
            Dim Genval(0 To CInt(numRows - 1), 0 To CInt(numCols - 1)) As Object
            Dim lastPct As Integer = 0
            BarStart(totalCells)
            For i As Long = 1 To totalCells
                If (i And &H1FFFL) = 0 Then
                    ScanKeyboard("") : If get_out Then Exit For
                    BarShow(i, totalCells, lastPct)
                End If
                ' Cells receive the chosen words as strings.
                SetLinear(Genval, i, numCols, vals(rgen.Next(2)))
            Next
            If get_out = False Then
                Try : c.Value = Genval : Catch : End Try
            End If
        Catch ex As Exception
            MsgBox(LocalizationService.T("Error:") & ex.Message,
                   MsgBoxStyle.Critical, LocalizationService.T("Random Generator"))
        Finally
            BarDone()
            SoftenExcel(xl, prevState)
        End Try


    End Sub

    ''' <summary>
    ''' Turns the selected cells' values into a new comma-joined custom list and stores it.
    ''' </summary>
    Private Sub btninsertlist_Click(sender As Object, e As EventArgs) Handles btninsertlist.Click
        Dim xl As Excel.Application = Globals.ThisAddIn.Application
        Dim c As Excel.Range = Nothing
        Try : c = CType(xl.ActiveSheet, Excel.Worksheet)(xl.ActiveWindow.Selection.address) : Catch : End Try
        If c Is Nothing Then Exit Sub

        Dim numRows As Long = c.Rows.Count, numCols As Long = c.Columns.Count
        Dim totalCells As Long = numRows * numCols
        ' The limit here is stricter: 100 or more cells are refused, so at most 99 values are
        ' read.
        If totalCells >= 100 Then
            Try : xl.Cursor = Excel.XlMousePointer.xlDefault : Catch : End Try
            MsgBox(LocalizationService.T("Please select a smaller range, Maximum range is 100 cells"), MsgBoxStyle.Critical, LocalizationService.T("Random Generator"))
            Exit Sub
        End If

        Dim dataArr As Object = Nothing
        Try : dataArr = c.Value : Catch : End Try

        Dim myset As New HashSet(Of String)
        Dim collectstr As New Text.StringBuilder
        For i As Long = 1 To numRows
            For j As Long = 1 To numCols
                Dim v As Object
                ' A single-cell range returns a scalar Value, so that value is used directly
                ' instead of being indexed.
                If totalCells = 1L Then
                    v = dataArr
                Else
                    Try
                        v = CObj(dataArr(i, j))
                    Catch
                        v = Nothing
                    End Try
                End If
                If v IsNot Nothing AndAlso Not IsDBNull(v) Then
                    Dim t As String = CStr(v)
                    ' Empty and duplicate texts are skipped because HashSet.Add returns False for
                    ' them, so the list keeps first occurrences in row-major order. Cells a, b, a,
                    ' c give "a,b,c".
                    If t <> "" AndAlso myset.Add(t) Then
                        If collectstr.Length > 0 Then collectstr.Append(","c)
                        collectstr.Append(t)
                    End If
                End If
            Next
        Next

        If collectstr.Length > 0 Then
            Dim s As String = collectstr.ToString()
            ' The list is added to the list box and saved under a value name equal to its new
            ' index. This matches the 0-based numbering that the delete handler rewrites.
            lcustom.Items.Add(s)
            My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DCL")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DCL", lcustom.Items.Count - 1, s)
        Else
            MsgBox(LocalizationService.T("No data to insert"), MsgBoxStyle.Critical,
                   LocalizationService.T("Random Generator"))
        End If

    End Sub

    ''' <summary>
    ''' Removes the selected list, then deletes and recreates the registry key and writes each
    ''' remaining item under names 0 to Count - 1, so value names stay consecutive after a removal.
    ''' On Error Resume Next lets each step run even if an earlier one failed.
    ''' </summary>
    Private Sub btndeletelist_Click(sender As Object, e As EventArgs) Handles btndeletelist.Click
        On Error Resume Next
        lcustom.Items.Remove(lcustom.SelectedItem)
        My.Computer.Registry.CurrentUser.DeleteSubKey("Software\Symetra\Dose for Excel\Settings\DCL")
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DCL")
        lcustom.Refresh()
        For i As Integer = 0 To lcustom.Items.Count - 1
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DCL", i, lcustom.Items.Item(i))
        Next
    End Sub

    Private Sub UCrandomgenerator_Load(sender As Object, e As EventArgs) Handles Me.Load
        On Error Resume Next
        ' f is set first, so it points at this instance even if later steps fail under On Error
        ' Resume Next.
        f = Me
        LocalizationService.Instance.ApplyTo(Me)

        '''''customlist
        Dim myregdcl As RegistryKey
        ' Each stored value of the custom-list key becomes one list box entry, in the order
        ' GetValueNames returns them. A missing key leaves the list empty.
        myregdcl = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DCL", False)
        If Not myregdcl Is Nothing Then
            Dim valueNames() As String = myregdcl.GetValueNames()
            Dim valueName As String

            For Each valueName In valueNames
                lcustom.Items.Add(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DCL", valueName, Nothing))
            Next
        End If
        ' Defaults to TRUE / FALSE; LoadRememberedSettings may replace it from saved settings.
        cboolean.SelectedIndex = 0
        ' Runs after the combo default is set, so saved settings can override it.
        LoadRememberedSettings()

    End Sub

    ''' <summary>
    ''' Restores control values saved by the remember menu item; if the settings key does not exist,
    ''' nothing changes. Each value is read under this control's Name followed by the child
    ''' control's Name, and On Error Resume Next moves past any value that fails to convert.
    ''' </summary>
    Private Sub LoadRememberedSettings()
        On Error Resume Next
        Dim myregad As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        If myregad Is Nothing Then

        Else
            '' Defaults if it's the as when released

            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "rbinteger", True) = "" Then
                ' This branch sets the options to the same values the reset menu item uses, except
                ' that the boolean combo text is cleared instead of selecting index 0.
                rbinteger.Checked = True
                UDintegerfrom.Value = 0
                UDintegerto.Value = 1
                UDrealfrom.Value = 0
                UDrealto.Value = 0
                chkunique.Checked = False
                chkbackupsheet.Checked = False
                chkAZupper.Checked = True
                chk09.Checked = False
                chkazlower.Checked = False
                chkspace.Checked = False
                UDstringlength.Value = 1
                chkbackupsheet1.Checked = False
                dpfrom.Value = Now
                dpto.Value = Now
                chkunique1.Checked = False
                chkbackupsheet2.Checked = False
                cboolean.Text = ""

                chkbackupsheet3.Checked = False
                chkunique2.Checked = False
                chkbackupsheet4.Checked = False
            Else

                ' Controls on each tab page are restored by type, and the three unique check boxes
                ' are read on every pass. A top-level control of a listed type triggers a restore
                ' of all top-level controls of that type.
                For Each x As Control In Controls

                    If TypeOf (x) Is TabControl Then
                        For Each xx In x.Controls.OfType(Of TabPage)
                            For Each item In xx.Controls.OfType(Of ComboBox)
                                item.SelectedIndex = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & item.Name, 0)
                            Next
                            For Each item In xx.Controls.OfType(Of DateTimePicker)
                                item.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & item.Name, True)
                            Next
                            For Each item In xx.Controls.OfType(Of CheckBox)
                                ' The settings key is known to exist here, so a check box with no
                                ' saved value receives the default True and ends up checked.
                                item.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & item.Name, True)
                            Next
                            For Each item In xx.Controls.OfType(Of RadioButton)
                                ' Setting Checked on rbinteger or rbreal also runs their
                                ' CheckedChanged handlers, which update which inputs are enabled.
                                item.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & item.Name, True)
                            Next
                            For Each item In xx.Controls.OfType(Of TextBox)
                                item.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & item.Name, "")
                            Next
                            For Each item In xx.Controls.OfType(Of NumericUpDown)
                                ' A NumericUpDown with no saved value keeps its current value,
                                ' because that value is passed as the default.
                                item.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & item.Name, item.Value)
                            Next
                        Next
                    End If
                    ' The unique boxes also default to checked when no value has been saved for
                    ' them.
                    chkunique.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chkunique.Name, True)
                    chkunique1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chkunique1.Name, True)
                    chkunique2.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chkunique2.Name, True)
                    If TypeOf (x) Is ComboBox Then

                        For Each item In Me.Controls.OfType(Of ComboBox)
                            item.SelectedIndex = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & item.Name, 0)
                        Next
                    End If

                    If TypeOf (x) Is DateTimePicker Then
                        For Each item In Me.Controls.OfType(Of DateTimePicker)
                            item.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & item.Name, True)
                        Next
                    End If

                    If TypeOf (x) Is CheckBox Then

                        For Each item In Me.Controls.OfType(Of CheckBox)
                            item.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & item.Name, True)
                        Next
                    End If

                    If TypeOf (x) Is RadioButton Then

                        For Each item In Me.Controls.OfType(Of RadioButton)
                            item.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & item.Name, True)
                        Next
                    End If

                    If TypeOf (x) Is TextBox Then

                        For Each item In Me.Controls.OfType(Of TextBox)
                            item.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & item.Name, "")
                        Next
                    End If

                    If TypeOf (x) Is NumericUpDown Then

                        For Each item In Me.Controls.OfType(Of NumericUpDown)
                            item.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & item.Name, item.Value)
                        Next
                    End If

                Next x

            End If
        End If
    End Sub

    Private Sub btnok4_Click(sender As Object, e As EventArgs) Handles btnok4.Click
        Dim xl As Excel.Application = Globals.ThisAddIn.Application
        Dim c As Excel.Range = Nothing
        Try : c = CType(xl.ActiveSheet, Excel.Worksheet)(xl.ActiveWindow.Selection.address) : Catch : End Try
        If c Is Nothing OrElse TooManyCells(c, xl) Then Exit Sub

        ' A missing or empty list selection stops the click before any backup or change to Excel.
        If lcustom.SelectedItem Is Nothing OrElse CStr(lcustom.SelectedItem) = "" Then
            MsgBox(LocalizationService.T("Please select a list"), MsgBoxStyle.Critical,
                   LocalizationService.T("Random Generator"))
            Exit Sub
        End If

        If chkbackupsheet4.Checked = True Then CopySheet()
        ' Only the whole string is trimmed, so entries keep any spaces next to the commas: "a, b"
        ' yields "a" and " b".
        Dim vals() As String = CStr(lcustom.SelectedItem).Trim().Split(","c)

        Dim numRows As Long = c.Rows.Count, numCols As Long = c.Columns.Count
        Dim totalCells As Long = numRows * numCols
        Dim prevState As ExcelState = HardenExcel(xl)
        get_out = False
        Try
            Dim Genval(0 To CInt(numRows - 1), 0 To CInt(numCols - 1)) As Object
            Dim lastPct As Integer = 0
            If chkunique2.Checked = True Then
                ' unique-only pool with order-preserving dedupe
                Dim uniq As New List(Of String)()
                Dim seen As New HashSet(Of String)()
                For Each s As String In vals
                    ' Duplicates are removed while keeping order, and the pool is then shuffled.
                    ' The list "a,b,a,c" on 6 cells gives a pool of 3, which fills the first three
                    ' cells in random order while the other three keep their contents.
                    If seen.Add(s) Then uniq.Add(s)
                Next
                Dim pool() As String = uniq.ToArray()
                ShuffleStr(pool)
                Dim nV As Long = Math.Min(pool.Length, totalCells)
                If nV < totalCells Then PreserveExisting(c, Genval, numRows, numCols)
                BarStart(nV)
                For i As Long = 1 To nV
                    If (i And &H1FFFL) = 0 Then
                        ScanKeyboard("") : If get_out Then Exit For
                        BarShow(i, nV, lastPct)
                    End If
                    SetLinear(Genval, i, numCols, pool(CInt(i - 1)))
                Next
            Else
                Dim nV As Integer = vals.Length
                BarStart(totalCells)
                For i As Long = 1 To totalCells
                    If (i And &H1FFFL) = 0 Then
                        ScanKeyboard("") : If get_out Then Exit For
                        BarShow(i, totalCells, lastPct)
                    End If
                    ' Non-unique mode picks any split entry for each cell, so repeated entries
                    ' weight the draw. With "a,b,a,c", each cell is "a" with probability 2/4.
                    SetLinear(Genval, i, numCols, vals(rgen.Next(nV)))
                Next
            End If
            If get_out = False Then
                Try : c.Value = Genval : Catch : End Try
            End If
        Catch ex As Exception
            MsgBox(LocalizationService.T("Error:") & ex.Message,
                   MsgBoxStyle.Critical, LocalizationService.T("Random Generator"))
        Finally
            BarDone()
            SoftenExcel(xl, prevState)
        End Try


    End Sub

    ''' <summary>
    ''' Pressing Enter in an integer or real input runs the number generator as if its button had
    ''' been clicked. The handlers below do the same for the string length box and the date pickers.
    ''' </summary>
    Private Sub UDintegerfrom_KeyDown(sender As Object, e As KeyEventArgs) Handles UDintegerfrom.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnok_Click(Nothing, EventArgs.Empty)
        End If
    End Sub

    Private Sub UDintegerto_KeyDown(sender As Object, e As KeyEventArgs) Handles UDintegerto.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnok_Click(Nothing, EventArgs.Empty)
        End If
    End Sub
    Private Sub UDrealfrom_KeyDown(sender As Object, e As KeyEventArgs) Handles UDrealfrom.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnok_Click(Nothing, EventArgs.Empty)
        End If
    End Sub
    Private Sub UDrealto_KeyDown(sender As Object, e As KeyEventArgs) Handles UDrealto.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnok_Click(Nothing, EventArgs.Empty)
        End If
    End Sub
    Private Sub rbinteger_KeyDown(sender As Object, e As KeyEventArgs) Handles rbinteger.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnok_Click(Nothing, EventArgs.Empty)
        End If
    End Sub

    Private Sub rbreal_KeyDown(sender As Object, e As KeyEventArgs) Handles rbreal.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnok_Click(Nothing, EventArgs.Empty)
        End If
    End Sub

    Private Sub UDstringlength_KeyDown(sender As Object, e As KeyEventArgs) Handles UDstringlength.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnok1_Click(Nothing, EventArgs.Empty)
        End If
    End Sub
    Private Sub dpfrom_KeyDown(sender As Object, e As KeyEventArgs) Handles dpfrom.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnok2_Click(Nothing, EventArgs.Empty)
        End If
    End Sub
    Private Sub dpto_KeyDown(sender As Object, e As KeyEventArgs) Handles dpto.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnok2_Click(Nothing, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Saves the task pane width to the current user's registry on every resize, but only once
    ''' ParentCTP is set and only when PaneChrome.SuppressSave does not return True for this
    ''' control.
    ''' </summary>
    Private Sub UCrandomgenerator_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        On Error Resume Next
        If ParentCTP IsNot Nothing Then
            If Not PaneChrome.SuppressSave(Me) Then
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCrandomgenerator", CLng(ParentCTP.Width))
            End If
        End If
    End Sub
    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' A left click on btnslide opens ContextMenuStrip1 at the click point.
            ContextMenuStrip1.Show(btnslide, e.Location)
        End If
    End Sub

    ''' <summary>
    ''' Each control type stores one property: SelectedIndex for combo boxes, Value for date pickers
    ''' and numeric boxes, Checked for check boxes and radio buttons, and Text for text boxes.
    ''' </summary>
    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next
        ' Saves the same values LoadRememberedSettings reads. The key is created first so the next load finds it.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF")
        Dim myregad As RegistryKey
        myregad = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        ' Same walk as the loader: tab page children by type, the unique boxes on every pass, and
        ' top-level controls by type.
        For Each x As Control In Controls
            If TypeOf (x) Is TabControl Then
                For Each xx In x.Controls.OfType(Of TabPage)

                    For Each item In xx.Controls.OfType(Of ComboBox)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & item.Name, item.SelectedIndex)
                    Next
                    For Each item In xx.Controls.OfType(Of DateTimePicker)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & item.Name, item.Value)
                    Next
                    For Each item In xx.Controls.OfType(Of CheckBox)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & item.Name, item.Checked)
                    Next
                    For Each item In xx.Controls.OfType(Of RadioButton)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & item.Name, item.Checked)
                    Next
                    For Each item In xx.Controls.OfType(Of TextBox)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & item.Name, item.Text)
                    Next
                    For Each item In xx.Controls.OfType(Of NumericUpDown)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & item.Name, item.Value)
                    Next
                Next

            End If
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chkunique.Name, chkunique.Checked)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chkunique1.Name, chkunique1.Checked)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chkunique2.Name, chkunique2.Checked)
            If TypeOf (x) Is ComboBox Then
                For Each item In Me.Controls.OfType(Of ComboBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & item.Name, item.SelectedIndex)
                Next
            End If

            If TypeOf (x) Is DateTimePicker Then
                For Each item In Me.Controls.OfType(Of DateTimePicker)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & item.Name, item.Value)
                Next
            End If

            If TypeOf (x) Is CheckBox Then

                For Each item In Me.Controls.OfType(Of CheckBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & item.Name, item.Checked)
                Next
            End If

            If TypeOf (x) Is RadioButton Then

                For Each item In Me.Controls.OfType(Of RadioButton)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & item.Name, item.Checked)
                Next
            End If

            If TypeOf (x) Is TextBox Then

                For Each item In Me.Controls.OfType(Of TextBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & item.Name, item.Text)
                Next
            End If

            If TypeOf (x) Is NumericUpDown Then

                For Each item In Me.Controls.OfType(Of NumericUpDown)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & item.Name, item.Value)
                Next
            End If

        Next x
    End Sub

    ''' <summary>
    ''' Sets the options back to their initial values, then deletes every saved value named after a
    ''' control, so none of those remembered values remain. DeleteValue throws for a name that was
    ''' never saved, and On Error Resume Next moves past those cases.
    ''' </summary>
    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next
        ' Changing rbinteger here also runs its CheckedChanged handler, which enables the integer
        ' inputs again.
        rbinteger.Checked = True
        UDintegerfrom.Value = 0
        UDintegerto.Value = 1
        UDrealfrom.Value = 0
        UDrealto.Value = 0
        chkunique.Checked = False
        chkbackupsheet.Checked = False
        chkAZupper.Checked = True
        chk09.Checked = False
        chkazlower.Checked = False
        chkspace.Checked = False
        UDstringlength.Value = 1
        chkbackupsheet1.Checked = False
        dpfrom.Value = Now
        dpto.Value = Now
        chkunique1.Checked = False
        chkbackupsheet2.Checked = False
        cboolean.SelectedIndex = 0
        chkbackupsheet3.Checked = False
        chkunique2.Checked = False
        chkbackupsheet4.Checked = False
        ' Each control on every tab page and at the top level gets its own open, delete and close
        ' of the settings key.
        For Each x As Control In Controls
            If TypeOf (x) Is TabControl Then
                For Each xx In x.Controls.OfType(Of TabPage)
                    For Each item In xx.Controls.OfType(Of Control)
                        Dim myregad As RegistryKey
                        myregad = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                        myregad.DeleteValue(Me.Name & item.Name)
                        myregad.Close()
                    Next
                Next
            End If
            For Each item In Me.Controls.OfType(Of Control)
                Dim myregad As RegistryKey
                myregad = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                myregad.DeleteValue(Me.Name & item.Name)
                myregad.Close()
            Next
        Next x

        Dim mydeleterad As RegistryKey
        mydeleterad = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        ' The unique boxes are deleted explicitly as well. If the loop already removed them, the
        ' resulting error is skipped.
        mydeleterad.DeleteValue(Me.Name & chkunique.Name)
        mydeleterad.Close()

        Dim mydeleterad1 As RegistryKey
        mydeleterad1 = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        mydeleterad1.DeleteValue(Me.Name & chkunique1.Name)
        mydeleterad1.Close()

        Dim mydeleterad2 As RegistryKey
        mydeleterad2 = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        mydeleterad2.DeleteValue(Me.Name & chkunique2.Name)
        mydeleterad2.Close()
    End Sub


    Private Sub UDstringlength_LostFocus(sender As Object, e As EventArgs) Handles UDstringlength.LostFocus
        On Error Resume Next
        ' When the box loses focus with non-numeric or empty text, the text is reset to a default:
        ' 1 here. The integer and real boxes below do the same with their own defaults.
        If Not IsNumeric(UDstringlength.Text) Or UDstringlength.Text = Nothing Then
            UDstringlength.Text = "1"
        End If
    End Sub
    Private Sub UDintegerfrom_LostFocus(sender As Object, e As EventArgs) Handles UDintegerfrom.LostFocus
        On Error Resume Next
        If Not IsNumeric(UDintegerfrom.Text) Or UDintegerfrom.Text = Nothing Then
            UDintegerfrom.Text = "0"
        End If
    End Sub
    Private Sub UDintegerto_LostFocus(sender As Object, e As EventArgs) Handles UDintegerto.LostFocus
        On Error Resume Next
        If Not IsNumeric(UDintegerto.Text) Or UDintegerto.Text = Nothing Then
            UDintegerto.Text = "1"
        End If
    End Sub
    Private Sub UDintegerto_ValueChanged(sender As Object, e As EventArgs) Handles UDintegerto.ValueChanged

    End Sub
    Private Sub UDrealfrom_LostFocus(sender As Object, e As EventArgs) Handles UDrealfrom.LostFocus
        On Error Resume Next
        If Not IsNumeric(UDrealfrom.Text) Or UDrealfrom.Text = Nothing Then
            UDrealfrom.Text = "0.00"
        End If
    End Sub

    Private Sub UDrealfrom_ValueChanged(sender As Object, e As EventArgs) Handles UDrealfrom.ValueChanged

    End Sub

    Private Sub UDrealto_LostFocus(sender As Object, e As EventArgs) Handles UDrealto.LostFocus
        If Not IsNumeric(UDrealto.Text) Or UDrealto.Text = Nothing Then
            UDrealto.Text = "0.00"
        End If
    End Sub


    ''' <summary>
    ''' Opens the help page through Navigate1.
    ''' </summary>
    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        Navigate1("https://symetra.com/excel-random-generator/")
    End Sub
End Class
