' Handles ribbon button clicks for an Excel add-in. Each handler first checks reading_layout, and
' when it is false it shows frmregister modally and stops there. Three handlers work directly on
' the active sheet: one finds and selects merged cells, and two stretch the selection to the used
' range's last row or last column. The rest each open a task pane: they read a saved width from
' the registry, replace any earlier pane of the same kind, then size, dock and show it and pass it
' to PaneChrome.Attach. The cursor shows wait while the work runs and is set back to default
' afterwards.
Imports Microsoft.Office.Tools.Ribbon
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class Ribbon1
    Inherits RibbonBase


    ''' <summary>
    ''' Selects every merged cell in the selection's part of the used range and reports how many it
    ''' found. The count is of cells, not merged blocks: a merged block A1:B2 inside the selection
    ''' adds 4, because each of its cells reports MergeCells as True.
    ''' </summary>
    Private Sub btnselectmerge_Click(sender As Object, e As RibbonControlEventArgs)
        ' With On Error Resume Next, a failing statement is skipped and the handler goes on with
        ' the next one.
        On Error Resume Next
        Dim first_merged_cell, result_rangetoprocess, ws_rng, ws_cell As Excel.Range
        Dim ws As Excel.Worksheet
        Dim totalcellsnr As Long = 0
        Dim progress As Long = 0
        Dim merged_cells_nr As Long


        ' Every handler in this class checks reading_layout the same way before doing anything
        ' else.
        If Not reading_layout Then
            Dim frmR As New frmregister
            frmR.ShowDialog()
            Exit Sub
        End If

        merged_cells_nr = 0
        ws = Globals.ThisAddIn.Application.ActiveSheet
        ws_rng = ws.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)


        ' Intersecting with UsedRange keeps whole-column selections small. For example, selecting
        ' columns A:C when UsedRange is A1:F20 leaves only A1:C20, which is 60 cells to scan.
        result_rangetoprocess = Globals.ThisAddIn.Application.Intersect(ws_rng, Globals.ThisAddIn.Application.ActiveSheet.UsedRange)
        result_rangetoprocess.Select() 'in order to establish the original

        ' totalcellsnr goes to PBarStep, so the bar ends when progress equals the cell count.
        totalcellsnr = result_rangetoprocess.Cells.Count
        progress = 0


        PBarStart()
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        For Each ws_cell In result_rangetoprocess

            ' ScanKeyboard runs once per cell so the loop can react to get_out. When get_out is
            ' set, the loop exits, and the merged cells gathered so far are still selected and
            ' reported.
            ScanKeyboard("")

            If Not get_out Then
                If ws_cell.MergeCells Then
                    If first_merged_cell Is Nothing Then
                        first_merged_cell = ws_cell
                        merged_cells_nr += 1
                    Else
                        ' Union builds one multi-area range, so a single Select at the end
                        ' highlights all merged cells at once.
                        first_merged_cell = Globals.ThisAddIn.Application.Union(first_merged_cell, ws_cell)
                        merged_cells_nr += 1
                    End If
                End If
                progress += 1
                PBarStep(progress, totalcellsnr)
            Else
                Exit For
            End If
        Next

        ' Both branches restore the cursor and close the progress bar. Only the branch that found
        ' merged cells changes the selection.
        If first_merged_cell IsNot Nothing Then
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
            PBarDone()
            first_merged_cell.Select()
            MsgBox(merged_cells_nr & LocalizationService.T(" merged cell(s)"), vbInformation + vbOKOnly, LocalizationService.T("Dose for Excel"))

        Else
            MsgBox(LocalizationService.T("No merged cells found in range"), vbCritical + vbOKOnly, LocalizationService.T("Dose for Excel"))
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
            PBarDone()
        End If

    End Sub

    ''' <summary>
    ''' Opens the select-interval pane. The other pane handlers below repeat these same steps with
    ''' their own control, registry value and pane field.
    ''' </summary>
    Private Sub btnSelectInterval_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        Dim panel_width As Integer

        If Not reading_layout Then
            Dim frmR As New frmregister
            frmR.ShowDialog()
            Exit Sub
        End If

        ' The registry value name matches the control type. When the key or value is absent,
        ' GetValue returns Nothing, which becomes 0 in panel_width, so the computed width is used
        ' instead.
        panel_width = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCselectinterval", Nothing)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        ' Removing the earlier pane keeps at most one pane of this kind open, and each click
        ' builds a fresh control.
        If CTP_selectinterval IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_selectinterval)
        CTP_selectinterval = Globals.ThisAddIn.CustomTaskPanes.Add(New UCselectinterval, " ")
        ' The pane stays hidden while its width and dock position are set, and is shown only once
        ' it is configured.
        CTP_selectinterval.Visible = False
        ' With no saved width, the pane is as wide as Label3 plus one twenty-third of it. For
        ' example, a Label3 width of 230 gives 230 + 10 = 240.
        CTP_selectinterval.Width = IIf(panel_width > 0, panel_width, UCselectinterval.f.Label3.Width + UCselectinterval.f.Label3.Width / 23)
        CTP_selectinterval.DockPosition = CTP_dock_position
        CTP_selectinterval.Visible = True

        ' PaneChrome.Attach is called only after the pane is visible.
        PaneChrome.Attach(CTP_selectinterval)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub


    ''' <summary>
    ''' Opens the UCselectspecificcells pane using the same remove, size, dock, show and attach
    ''' order as the select-interval handler.
    ''' </summary>
    Private Sub btnSelectSpecificCells_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        Dim panel_width As Integer

        If Not reading_layout Then
            Dim frmR As New frmregister
            frmR.ShowDialog()
            Exit Sub
        End If

        panel_width = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCselectspecificcells", Nothing)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        If CTP_selectspecificcells IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_selectspecificcells)
        CTP_selectspecificcells = Globals.ThisAddIn.CustomTaskPanes.Add(New UCselectspecificcells, " ")
        CTP_selectspecificcells.Visible = False
        CTP_selectspecificcells.Width = IIf(panel_width > 0, panel_width, UCselectspecificcells.f.Label3.Width + UCselectspecificcells.f.Label3.Width / 23)
        CTP_selectspecificcells.DockPosition = CTP_dock_position
        CTP_selectspecificcells.Visible = True

        PaneChrome.Attach(CTP_selectspecificcells)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub

    ''' <summary>
    ''' Resolves the selection again on the active sheet from its address, then stretches it
    ''' downward.
    ''' </summary>
    Private Sub btnselectlastrow_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        Dim ws_rng As Excel.Range
        Dim ws As Excel.Worksheet
        If Not reading_layout Then
            Dim frmR As New frmregister
            frmR.ShowDialog()
            Exit Sub
        End If

        ws = Globals.ThisAddIn.Application.ActiveSheet
        ws_rng = ws.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)
        ' Extends the selection down to the used range's last row (by .Row, not by count), keeping
        ' the selection's columns: selection B3:C5 with UsedRange A1:F20 gives B3:C20.
        rng = ws.Range(ws.Cells(ws_rng.Rows(1).row, ws_rng.Cells(1).Column), ws.Cells(ws.UsedRange.Rows(ws.UsedRange.Rows.Count).Row, ws_rng.Cells(ws_rng.Columns.Count).column))
        ' rng is not declared in this handler, so the stretched range stays in that shared
        ' variable after the click.
        rng.Select()
    End Sub

    ''' <summary>
    ''' Works like the last-row handler, but extends the columns instead of the rows.
    ''' </summary>
    Private Sub btnselectlastcolumn_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        Dim ws_rng As Excel.Range
        Dim ws As Excel.Worksheet

        If Not reading_layout Then
            Dim frmR As New frmregister
            frmR.ShowDialog()
            Exit Sub
        End If
        ws = Globals.ThisAddIn.Application.ActiveSheet
        ws_rng = ws.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)
        ' Extends the selection right to the used range's last column (by .Column, not by count),
        ' keeping the selection's rows: selection B3:C5 with UsedRange A1:F20 gives B3:F5.
        rng = ws.Range(ws.Cells(ws_rng.Rows(1).Row, ws_rng.Cells(1).Column), ws.Cells(ws_rng.Cells(ws_rng.Rows.Count, 1).Row, ws.UsedRange.Columns(ws.UsedRange.Columns.Count).Column))
        rng.Select()
    End Sub

    ''' <summary>
    ''' Opens the UCinsertempty pane with the same registry read, replacement and sizing steps as
    ''' the other panes.
    ''' </summary>
    Private Sub btninsertempty_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        Dim panel_width As Integer

        If Not reading_layout Then
            Dim frmR As New frmregister
            frmR.ShowDialog()
            Exit Sub
        End If

        panel_width = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCinsertempty", Nothing)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        If CTP_insertempty IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_insertempty)
        CTP_insertempty = Globals.ThisAddIn.CustomTaskPanes.Add(New UCinsertempty, " ")
        CTP_insertempty.Visible = False
        CTP_insertempty.Width = IIf(panel_width > 0, panel_width, UCinsertempty.f.Label3.Width + UCinsertempty.f.Label3.Width / 23)
        CTP_insertempty.DockPosition = CTP_dock_position
        CTP_insertempty.Visible = True

        PaneChrome.Attach(CTP_insertempty)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub


    ''' <summary>
    ''' Unlike the other pane handlers, this one keeps the control in ucrandom so it can be given
    ''' its pane after the pane is created.
    ''' </summary>
    Private Sub btnrandomgenerator_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        Dim panel_width As Integer
        Dim ucrandom As UCrandomgenerator


        If Not reading_layout Then
            Dim frmR As New frmregister
            frmR.ShowDialog()
            Exit Sub
        End If


        panel_width = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCrandomgenerator", Nothing)
        ucrandom = New UCrandomgenerator
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        If CTP_randomgenerator IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_randomgenerator)
        CTP_randomgenerator = Globals.ThisAddIn.CustomTaskPanes.Add(ucrandom, " ")
        CTP_randomgenerator.Visible = False
        CTP_randomgenerator.Width = IIf(panel_width > 0, panel_width, UCrandomgenerator.f.Label3.Width + UCrandomgenerator.f.Label3.Width / 23)
        ' ParentCTP gives the control a reference to the pane that hosts it, and it is set before
        ' the pane becomes visible.
        ucrandom.ParentCTP = CTP_randomgenerator
        CTP_randomgenerator.DockPosition = CTP_dock_position
        CTP_randomgenerator.Visible = True

        PaneChrome.Attach(CTP_randomgenerator)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub

    ''' <summary>
    ''' The calendar pane is kept in myCustomTaskPane rather than a CTP_ field, but it is replaced,
    ''' sized and shown by the same rules.
    ''' </summary>
    Private Sub btncalendarshow_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        Dim panel_width As Integer

        If Not reading_layout Then
            Dim frmR As New frmregister
            frmR.ShowDialog()
            Exit Sub
        End If

        panel_width = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCcalendar", Nothing)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        If myCustomTaskPane IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(myCustomTaskPane)
        myCustomTaskPane = Globals.ThisAddIn.CustomTaskPanes.Add(New UCcalendar, " ")

        myCustomTaskPane.Visible = False
        myCustomTaskPane.Width = IIf(panel_width > 0, panel_width, UCcalendar.f.Label3.Width + UCcalendar.f.Label3.Width / 23)

        myCustomTaskPane.DockPosition = CTP_dock_position
        myCustomTaskPane.Visible = True

        PaneChrome.Attach(myCustomTaskPane)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub


    ''' <summary>
    ''' Opens the UCinserttitlerows pane, reading its width from the UCinserttitlerows registry
    ''' value.
    ''' </summary>
    Private Sub btnInsertTitleRows_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        Dim panel_width As Integer

        If Not reading_layout Then
            Dim frmR As New frmregister
            frmR.ShowDialog()
            Exit Sub
        End If

        panel_width = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCinserttitlerows", Nothing)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        If CTP_inserttitlerows IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_inserttitlerows)
        CTP_inserttitlerows = Globals.ThisAddIn.CustomTaskPanes.Add(New UCinserttitlerows(), " ")

        CTP_inserttitlerows.Visible = False
        CTP_inserttitlerows.Width = IIf(panel_width > 0, panel_width, UCinserttitlerows.f.Label3.Width + UCinserttitlerows.f.Label3.Width / 23)

        CTP_inserttitlerows.DockPosition = CTP_dock_position

        ' As in the other handlers, the pane is shown only after its dock position is set, and
        ' PaneChrome attaches to it after that.
        CTP_inserttitlerows.Visible = True
        PaneChrome.Attach(CTP_inserttitlerows)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub

End Class
