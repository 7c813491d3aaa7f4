' Ribbon button handlers for the range-selection group, run against the active Excel sheet. Each
' handler first checks reading_layout. When it is False, the handler opens the frmregister dialog
' and does nothing else. Otherwise it runs its task, which is one of three kinds. It either
' selects the merged cells of the selection, or extends the selection to the last used row or
' column, or rebuilds a custom task pane. The pane handlers share one shape: a saved width from
' the registry, removal of the old pane held in a shared field, then a new hidden pane that is
' sized, docked and shown.
Imports System.Drawing
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools.Excel
Imports Microsoft.Office.Tools.Word
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Interop.Excel
Imports System.Windows.Forms
Partial Public Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase


#Region "Select Range"

    ''' <summary>
    ''' Selects every merged cell inside the part of the selection that falls within the used range,
    ''' then reports how many were found in the language code stored in the registry. On Error
    ''' Resume Next means any failing step is skipped and the handler goes on to the next line.
    ''' </summary>
    Private Sub btnselectmerge_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs)
        On Error Resume Next
        ' Same gate as every handler here: when reading_layout is False, only the dialog is shown
        ' and the selection is left untouched.
        If reading_layout = False Then
            Dim myform As New frmregister
            myform.ShowDialog()
        Else

            ' The language code chosen here only affects the wording of the final message box.
            readValue2 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", Nothing)
            q = 0
            Dim selRng As Excel.Range
            Dim mycell As Excel.Range
            Dim mcell As Excel.Range = Nothing
            Dim myrange As Excel.Range
            Dim MySheet As Excel.Worksheet
            MySheet = Globals.ThisAddIn.Application.ActiveSheet
            myrange = MySheet.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)
            ' The selection is clipped to the used range so the loop does not walk whole empty
            ' columns or rows. For example, selecting A:A with used range A1:D50 scans only
            ' A1:A50.
            selRng = (Globals.ThisAddIn.Application.Intersect(myrange, Globals.ThisAddIn.Application.ActiveSheet.UsedRange))
            selRng.Select()
            wnd.Show()
            ' The clipped range is selected before this line, so Selection.cells.count equals the
            ' number of cells the loop visits and the bar can reach its maximum.
            wnd.ProgressBar1.Maximum = Globals.ThisAddIn.Application.Selection.cells.count
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait

            For Each mycell In selRng
                ' ScanKeyboard runs once per cell. When get_out comes back True the loop stops
                ' early, and the merged cells gathered up to then are still selected and counted.
                ScanKeyboard(readValue2)
                If get_out = False Then
                    ' Every cell of a merge area reports MergeCells as True, so q counts cells,
                    ' not areas. With A1:B2 merged inside a selection of A1:C3, q ends at 4 and
                    ' mcell covers A1:B2.
                    If mycell.MergeCells Then

                        ' The first match starts the union, because Application.Union needs an
                        ' existing range to join with.
                        If mcell Is Nothing Then
                            mcell = mycell
                            q = q + 1
                        Else
                            mcell = Globals.ThisAddIn.Application.Union(mcell, mycell)
                            q = q + 1
                        End If
                    End If
                    wnd.ProgressBar1.Value += 1
                    UpdatePBar()
                Else
                    Exit For
                End If
            Next

            ' The wait cursor is restored and the progress window is reset before the message box,
            ' so Excel is usable while the message is open.
            If Not mcell Is Nothing Then
                Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
                wnd.Hide()
                wnd.ProgressBar1.Value = 0
                mcell.Select()
                ' English is used for "en", for an empty value, or for any value longer than three
                ' characters. "ar", "de", "it" and "es" get their own text, and any other short
                ' code shows no message.
                If readValue2 = "en" Or readValue2 = "" Or (Len(readValue2) > 3) Then MsgBox(q & " merged cell(s)", vbInformation + vbOKOnly, "Dose for Excel")
                If readValue2 = "ar" Then MsgBox(q & "خلية مدمجة", vbCritical, "جرعة للإكسل")
                If readValue2 = "de" Then MsgBox(q & "verbundene Zelle", vbCritical, "Dosis für Excel")
                If readValue2 = "it" Then MsgBox(q & "cella unita", vbCritical, "Dose per Excel")
                If readValue2 = "es" Then MsgBox(q & "celda fusionada", vbCritical, "Dosis para Excel")
            Else
                ' No merged cell was found, either because none exist or because the loop stopped
                ' before reaching one. Here the cursor and progress window are reset only after
                ' the message closes.
                If readValue2 = "en" Or readValue2 = "" Or (Len(readValue2) > 3) Then MsgBox("No merged cells found in range", vbCritical + vbOKOnly, "Dose for Excel")
                If readValue2 = "ar" Then MsgBox("لم يتم العثور على خلايا مدمجة في النطاق", vbCritical, "جرعة للإكسل")
                If readValue2 = "de" Then MsgBox("Keine verbundenen Zellen in Reichweite gefunden", vbCritical, "Dosis für Excel")
                If readValue2 = "it" Then MsgBox("Nessuna cella unita trovata nell'intervallo", vbCritical, "Dose per Excel")
                If readValue2 = "es" Then MsgBox("No se encontraron celdas combinadas en el rango", vbCritical, "Dosis para Excel")
                Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
                wnd.Hide()
                wnd.ProgressBar1.Value = 0
            End If
        End If
    End Sub

    Private Sub btnSelectInterval_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim myform As New frmregister
            myform.ShowDialog()
        Else
            Dim my_Width As Integer
            ' A missing registry value comes back as Nothing, which converts to 0 for the Integer
            ' and so selects the fallback width below.
            my_Width = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCselectinterval", Nothing)
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            ' The previous pane is removed before a new one is added, so repeated clicks leave
            ' only one pane in this field.
            If CTP_selectinterval IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_selectinterval)
            CTP_selectinterval = Globals.ThisAddIn.CustomTaskPanes.Add(New UCselectinterval, " ")
            ' Width and dock position are set while the pane is hidden, and it is made visible
            ' only after both are applied.
            CTP_selectinterval.Visible = False
            ' The fallback width is Label3's width plus one twenty-third of it. For example, a
            ' label 230 wide gives 230 + 10 = 240.
            CTP_selectinterval.Width = IIf(my_Width > 0, my_Width, UCselectinterval.f.Label3.Width + UCselectinterval.f.Label3.Width / 23)
            CTP_selectinterval.DockPosition = CTP_dock_position
            CTP_selectinterval.Visible = True
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End If
    End Sub

    Private Sub btnSelectSpecificCells_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim myform As New frmregister
            myform.ShowDialog()
        Else
            Dim my_Width As Integer
            ' Same pane sequence as the interval handler, using its own registry value, pane field
            ' and user control.
            my_Width = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCselectspecificcells", Nothing)
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            If CTP_selectspecificcells IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_selectspecificcells)
            CTP_selectspecificcells = Globals.ThisAddIn.CustomTaskPanes.Add(New UCselectspecificcells, " ")
            CTP_selectspecificcells.Visible = False
            CTP_selectspecificcells.Width = IIf(my_Width > 0, my_Width, UCselectspecificcells.f.Label3.Width + UCselectspecificcells.f.Label3.Width / 23)
            CTP_selectspecificcells.DockPosition = CTP_dock_position
            CTP_selectspecificcells.Visible = True
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End If
    End Sub

    Private Sub btnselectlastrow_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim myform As New frmregister
            myform.ShowDialog()
        Else

            Dim myrange As Excel.Range
            Dim MySheet As Excel.Worksheet
            MySheet = Globals.ThisAddIn.Application.ActiveSheet
            ' The selection address is re-resolved on the active sheet, so the result is a
            ' worksheet range even if the selection spans several areas.
            myrange = MySheet.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)
            ' Keeps the selected columns and extends from the first selected row to the last used
            ' row of the used range. Selection B3:C5 with used range A1:F40 gives B3:C40.
            rng = MySheet.Range(MySheet.Cells(myrange.Rows(1).row, myrange.Cells(1).Column), MySheet.Cells(MySheet.UsedRange.Row + MySheet.UsedRange.Rows.Count - 1, myrange.Cells(myrange.Columns.Count).column))
            ' rng is a shared field, so the extended range stays available after this handler
            ' ends.
            rng.Select()
        End If
    End Sub

    Private Sub btnselectlastcolumn_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim myform As New frmregister
            myform.ShowDialog()
        Else
            Dim myrange As Excel.Range
            Dim MySheet As Excel.Worksheet
            MySheet = Globals.ThisAddIn.Application.ActiveSheet
            myrange = MySheet.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)
            ' Keeps the selected rows and extends from the first selected column to the last used
            ' column of the used range. Selection B3:C5 with used range A1:F40 gives B3:F5.
            rng = MySheet.Range(MySheet.Cells(myrange.Rows(1).Row, myrange.Cells(1).Column), MySheet.Cells(myrange.Cells(myrange.Rows.Count, 1).Row, MySheet.UsedRange.Column + MySheet.UsedRange.Columns.Count - 1))
            rng.Select()
        End If
    End Sub

    Private Sub btninsertempty_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim myform As New frmregister
            myform.ShowDialog()
        Else
            Dim my_Width As Integer
            ' Insert-empty pane, built and sized the same way as the other panes.
            my_Width = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCinsertempty", Nothing)
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            If CTP_insertempty IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_insertempty)
            CTP_insertempty = Globals.ThisAddIn.CustomTaskPanes.Add(New UCinsertempty, " ")
            CTP_insertempty.Visible = False
            CTP_insertempty.Width = IIf(my_Width > 0, my_Width, UCinsertempty.f.Label3.Width + UCinsertempty.f.Label3.Width / 23)
            CTP_insertempty.DockPosition = CTP_dock_position
            CTP_insertempty.Visible = True
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End If
    End Sub

    Private Sub btnrandomgenerator_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim myform As New frmregister
            myform.ShowDialog()
        Else
            Dim my_Width As Integer
            ' Random-generator pane, built and sized the same way as the other panes.
            my_Width = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCrandomgenerator", Nothing)
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            If CTP_randomgenerator IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_randomgenerator)
            CTP_randomgenerator = Globals.ThisAddIn.CustomTaskPanes.Add(New UCrandomgenerator, " ")
            CTP_randomgenerator.Visible = False
            CTP_randomgenerator.Width = IIf(my_Width > 0, my_Width, UCrandomgenerator.f.Label3.Width + UCrandomgenerator.f.Label3.Width / 23)
            CTP_randomgenerator.DockPosition = CTP_dock_position
            CTP_randomgenerator.Visible = True
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End If
    End Sub

    Private Sub btncalendarshow_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim myform As New frmregister
            myform.ShowDialog()
        Else
            Dim my_Width As Integer
            my_Width = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCcalendar", Nothing)
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            ' The calendar pane is held in myCustomTaskPane instead of a CTP_ field, but it is
            ' removed, rebuilt, sized and docked in the same order.
            If myCustomTaskPane IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(myCustomTaskPane)
            myCustomTaskPane = Globals.ThisAddIn.CustomTaskPanes.Add(New UCcalendar, " ")
            myCustomTaskPane.Visible = False
            ' Like the other panes, it falls back to the UCcalendar label-based width when no
            ' saved width above zero exists.
            myCustomTaskPane.Width = IIf(my_Width > 0, my_Width, UCcalendar.f.Label3.Width + UCcalendar.f.Label3.Width / 23)
            myCustomTaskPane.DockPosition = CTP_dock_position
            myCustomTaskPane.Visible = True
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End If
    End Sub


#End Region


End Class
