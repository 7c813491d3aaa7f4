' Ribbon click handlers for an Excel add-in: count characters in the visible selection, toggle a
' crosshair highlight of the selected rows and columns through conditional formatting, open a
' comments task pane, and filter or unfilter the sheet by the active cell's value. Every handler
' first checks the shared reading_layout flag and shows frmregister instead of acting when it is
' False. The counting path goes from btncountchars_Click through CountOverSelection, which hands
' each cell value to a Func passed in by the caller and reports progress through the PBar helpers.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Tools.Ribbon


Partial Public Class Ribbon1
    Inherits RibbonBase

#Region "Count Chars"

    Private Sub btncountchars_Click(sender As Object, e As RibbonControlEventArgs)
        If reading_layout = False Then
            Dim registerForm As New frmregister()
            registerForm.ShowDialog()
            Return
        End If

        ' CharCount is wrapped in a Func so CountOverSelection can total any per-value measure.
        Dim counter As New Func(Of Object, Long)(AddressOf CharCount)
        MsgBox(LocalizationService.T("Characters : ") & CountOverSelection(counter), vbInformation, LocalizationService.T("Characters Count"))
    End Sub

    ''' <summary>
    ''' Returns 0 when the active sheet is not a worksheet, the selection misses the used range, or
    ''' no visible cells remain; otherwise it returns the sum of counter over every visible used
    ''' cell it reached.
    ''' </summary>
    Private Function CountOverSelection(counter As Func(Of Object, Long)) As Long
        Dim xlapp As Excel.Application = Globals.ThisAddIn.Application
        Dim xlSheet As Worksheet = Nothing
        Try
            xlSheet = CType(xlapp.ActiveSheet, Worksheet)
        Catch
            ' not a worksheet
        End Try
        If xlSheet Is Nothing Then Return 0

        Dim va As Range = Nothing
        Try
            Dim underCursor As Range = xlSheet.Range(xlapp.ActiveWindow.Selection.address)
            ' Intersecting with UsedRange keeps a whole-column selection from walking about a
            ' million empty rows.
            va = xlapp.Intersect(underCursor, xlSheet.UsedRange)
        Catch
            ' visible selection could not be determined
        End Try
        If va Is Nothing Then Return 0

        Dim visible As Range = Nothing
        Try
            visible = VisibleCellsOf(va)
        Catch
            ' non visible
        End Try
        If visible Is Nothing Then Return 0

        Dim xlOldCursor As XlMousePointer = xlapp.Cursor
        xlapp.Cursor = Excel.XlMousePointer.xlWait

        ' Cleared before the loop; after each ScanKeyboard call the loop checks it and stops early
        ' when it is True, returning the partial total.
        get_out = False

        Dim xlCounter As Long = 0
        Try
            Dim MaxCount As Long = 0
            Try
                ' MaxCount is used only for progress; if reading Count fails it stays 0.
                MaxCount = visible.Cells.Count
            Catch
                ' the count can be a big number
            End Try
            PBarStart()

            Dim Count As Long = 0
            For Each xlarea As Range In visible.Areas
                ScanKeyboard("")
                If get_out = True Then Exit For
                Dim Rows As Long = xlarea.Rows.Count
                Dim Cols As Long = xlarea.Columns.Count
                ' A one-cell area's Value is a scalar rather than a 2-D array, so it cannot be
                ' indexed by row and column and is counted directly.
                If Rows * Cols = 1 Then
                    xlCounter += counter(xlarea.Value)
                    Count += 1
                    PBarStep(Count, MaxCount)
                Else
                    Dim values As Object = Nothing
                    Try
                        ' Reading a multi-cell area's Value once gives a 1-based 2-D array, which
                        ' is much cheaper than fetching each cell over COM.
                        values = xlarea.Value
                    Catch
                        ' something can go wrong - there is no value
                    End Try
                    If values Is Nothing Then Continue For
                    For row = 1 To Rows
                        ScanKeyboard("")
                        If get_out = True Then Exit For
                        For col = 1 To Cols
                            xlCounter += counter(values(row, col))
                        Next col

                        ' Progress advances one row at a time, e.g. a 3×2 area reports 2, 4, then
                        ' 6.
                        Count += Cols
                        PBarStep(Count, MaxCount)
                    Next row

                End If
            Next xlarea

        Catch ex As Exception

        Finally
            ' Runs even after an error or early exit, so the progress bar is closed and the saved
            ' cursor restored.
            PBarDone()
            xlapp.Cursor = xlOldCursor
        End Try
        Return xlCounter
    End Function

#End Region

#Region "Basic Textboxes for the Ribbon"

    Sub btnreadinglayout_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim registerForm As New frmregister()
            registerForm.ShowDialog()
            Return
        End If

        ' On Error Resume Next lets the handler continue past any failing line.
        Dim xlSheet As Worksheet = Globals.ThisAddIn.Application.ActiveSheet
        readinglayout_prev = xlSheet.Cells
        ' Walks backwards because deleting a condition renumbers the ones after it, so a forward
        ' loop would skip entries.
        For i As Integer = readinglayout_prev.FormatConditions.Count To 1 Step -1
            Dim xlcondition As FormatCondition = TryCast(readinglayout_prev.FormatConditions(i), FormatCondition)
            ' Only conditions carrying the formulas this add-in uses are removed, so other
            ' conditional formats on the sheet survive.
            If xlcondition.Type = XlFormatConditionType.xlExpression And _
                (xlcondition.Formula1 = "=ROW()>0" Or xlcondition.Formula1 = "=1") Then _
                xlcondition.Delete()
        Next i

        ' When the button is unchecked, the clean-up above is the whole job and the highlight is
        ' simply removed.
        If Globals.Ribbons.Ribbon1.btnreadinglayout.Checked Then
            Dim mygrid As Range = xlSheet.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)
            ' "=1" is always true, so the union of the selected cells' entire rows and columns is
            ' always coloured, forming a cross.
            Dim xlReadingLayout1 As FormatCondition = Globals.ThisAddIn.Application.Union(mygrid.EntireRow, mygrid.EntireColumn). _
                FormatConditions.Add(XlFormatConditionType.xlExpression, , "=1")
            With xlReadingLayout1
                If cHighlightCrossBackcolor1 = 1 Then _
                    .Interior.Color = ColorTranslator.FromHtml("#" & txtHighlightCrossBackcolor1) : _
                    .Interior.Color = ColorTranslator.FromHtml(txtHighlightCrossBackcolor1)
                If cHighlightCrossFontcolor1 = 1 Then _
                    .Font.Color = ColorTranslator.FromHtml("#" & txtHighlightCrossFontcolor1) : _
                    .Font.Color = ColorTranslator.FromHtml(txtHighlightCrossFontcolor1)
            End With
            xlReadingLayout1.SetFirstPriority()

            ' The selection gets its own condition, falling back to LightSkyBlue fill and red font
            ' when the colour flags are not 1.
            Dim xlReadingLayout2 As FormatCondition = mygrid.FormatConditions.Add(XlFormatConditionType.xlExpression, , "=1")
            With xlReadingLayout2
                If cHighlightCellBackcolor1 = 1 Then _
                    .Interior.Color = ColorTranslator.FromHtml("#" & txtHighlightCellBackcolor1) : _
                    .Interior.Color = ColorTranslator.FromHtml(txtHighlightCellBackcolor1) _
                Else _
                    .Interior.Color = System.Drawing.Color.LightSkyBlue
                If cHighlightCellFontcolor1 = 1 Then _
                    .Font.Color = ColorTranslator.FromHtml("#" & txtHighlightCellFontcolor1) : _
                    .Font.Color = ColorTranslator.FromHtml(txtHighlightCellFontcolor1) _
                Else _
                    .Font.Color = System.Drawing.Color.Red
            End With
            ' Set first priority after the cross condition so the selection's colours win where
            ' the two overlap.
            xlReadingLayout2.SetFirstPriority()
        End If
    End Sub

    ''' <summary>
    ''' Flips the button's checked state in code and then runs the normal click handler, so the
    ''' highlight can be toggled without a ribbon event.
    ''' </summary>
    Sub btnreadinglayout_Click1()
        On Error Resume Next
        If reading_layout = False Then
            Dim registerForm As New frmregister()
            registerForm.ShowDialog()
            Return
        End If

        Dim xlSheet As Worksheet = Globals.ThisAddIn.Application.ActiveSheet
        If Globals.Ribbons.Ribbon1.btnreadinglayout.Checked = True Then _
            Globals.Ribbons.Ribbon1.btnreadinglayout.Checked = False _
        Else _
            Globals.Ribbons.Ribbon1.btnreadinglayout.Checked = True
        Globals.Ribbons.Ribbon1.btnreadinglayout_Click(Nothing, Nothing)
    End Sub

    Private Sub btncommentsassistant_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next

        If reading_layout = False Then
            Dim registerForm As New frmregister()
            registerForm.ShowDialog()
            Return
        End If

        ' A stored width greater than 0 is used; otherwise the width is derived from Label3, e.g.
        ' 230 + 230/23 = 240.
        Dim w As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCcomments", Nothing)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        ' Removes the previous pane first so repeated clicks leave only one comments pane open.
        If CTP_comments IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_comments)
        CTP_comments = Globals.ThisAddIn.CustomTaskPanes.Add(New UCcomments(), " ")
        ' The pane is hidden while its width and dock position are set, then shown.
        CTP_comments.Visible = False
        CTP_comments.Width = IIf(w > 0, w, UCcomments.f.Label3.Width + UCcomments.f.Label3.Width / 23)
        CTP_comments.DockPosition = CTP_dock_position
        CTP_comments.Visible = True
        PaneChrome.Attach(CTP_comments)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub

#End Region

#Region "Filter Repeats"

    Private Sub btnfilter_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim registerForm As New frmregister()
            registerForm.ShowDialog()
            Return
        End If

        Dim xlSheet As Worksheet = Globals.ThisAddIn.Application.ActiveSheet

        Dim bc As Boolean = True

        Dim lastRow As Long = xlSheet.Cells(xlSheet.Rows.Count, 1).End(XlDirection.xlUp).Row
        Dim lastColumn As Long = xlSheet.Cells(1, xlSheet.Columns.Count).End(XlDirection.xlToLeft).Column

        ' AutoFilter needs a header cell, so an empty A1 briefly gets placeholder text, and bc
        ' records that it must be cleared afterwards.
        If xlSheet.Range("A1").Value Is Nothing Then
            xlSheet.Range("A1").Value = "Autofilter"
            bc = False
        End If
        ' Spans from A1 to the last used row and column, so the active cell's column number is
        ' also its field index within the range.
        With xlSheet.Range("A1", xlSheet.Cells(xlSheet.UsedRange.Rows(xlSheet.UsedRange.Rows.Count).Row, xlSheet.UsedRange.Columns(xlSheet.UsedRange.Columns.Count).column).address)
            ' Filters the active cell's column to rows equal to the active cell's value.
            .AutoFilter(Globals.ThisAddIn.Application.ActiveCell.Column, Globals.ThisAddIn.Application.ActiveCell.Value, XlAutoFilterOperator.xlFilterValues)
            If bc = False Then xlSheet.Range("A1").Value = Nothing
        End With
    End Sub

    Private Sub btnclear_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim registerForm As New frmregister()
            registerForm.ShowDialog()
            Return
        End If

        Dim xlSheet As Worksheet = Globals.ThisAddIn.Application.ActiveSheet

        ' ShowAllData is called only while AutoFilter mode is on.
        If xlSheet.AutoFilterMode = True Then xlSheet.ShowAllData()
    End Sub

#End Region

End Class
