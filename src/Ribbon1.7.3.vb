' Handles ribbon button clicks for an Excel add-in: some buttons open custom task panes, some
' reshape the active sheet's selection, one finds merged cells, and one switches the interface
' language. Every handler except the language and navigation ones first checks reading_layout;
' when it is False, frmregister is shown modally and nothing else happens. The pane handlers all
' follow one pattern: read a saved width from the Panes registry key, drop any existing pane held
' in the matching CTP_ field, add a fresh user control, then size, dock and show it. The handlers
' share fields declared outside this file, such as rng, h, readValue2, wnd and get_out, and the
' current language comes from the DCMT registry value named lang.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.Diagnostics
Imports System.Drawing.Image
Imports System.Linq
Imports System.Math
Imports System.Windows.Forms

Partial Public Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase


    Private Sub btndatacleaning_Click(sender As Object, e As RibbonControlEventArgs)
        ' Under On Error Resume Next, any failing step is skipped silently and the handler carries
        ' on.
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister
            f.ShowDialog()
            Exit Sub
        End If
        ' A missing registry value comes back as Nothing, which converts to 0 for an Integer, so
        ' the width falls back to the computed default below.
        Dim width_pane As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCdatacleaning", Nothing)
        Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlWait
        ' Removing the old pane before adding a new one leaves at most one data cleaning pane in
        ' the collection, held in CTP_datacleaning.
        If CTP_datacleaning IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_datacleaning)
        ' Width and dock position are set while the new pane is hidden, so it appears already
        ' sized and docked.
        CTP_datacleaning = Globals.ThisAddIn.CustomTaskPanes.Add(New UCdatacleaning, " ")
        CTP_datacleaning.Visible = False
        ' IIf evaluates both branches. The default is Label3's width plus one twenty-third of it;
        ' for a width of 230 that is 230 + 10 = 240.
        CTP_datacleaning.Width = IIf(width_pane > 0, width_pane, UCdatacleaning.f.Label3.Width + UCdatacleaning.f.Label3.Width / 23)
        CTP_datacleaning.DockPosition = CTP_dock_position
        CTP_datacleaning.Visible = True
        Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlDefault
    End Sub
    Sub Navigate(ByVal NavTo As String)
        ' Process.Start hands the string to the shell, which opens it with its default handler.
        Process.Start(NavTo)
    End Sub


    Private Sub btnspanish_Click(sender As Object, e As RibbonControlEventArgs)
        ' Saving "spanish" under lang changes which message branch btnselectmerge_Click takes,
        ' because that handler reads this value on every click.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", "spanish")
        langs("Ribbon1", "spanish")
    End Sub

    Private Sub btnworksheetscompare_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister
            f.ShowDialog()
            Exit Sub
        End If

        ' Same pane pattern as data cleaning, with the width saved under UCsheetscompare and the
        ' pane kept in CTP_sheetscompare.
        Dim width_pane As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCsheetscompare", Nothing)
        Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlWait
        If CTP_sheetscompare IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_sheetscompare)
        CTP_sheetscompare = Globals.ThisAddIn.CustomTaskPanes.Add(New UCsheetscompare, " ")
        CTP_sheetscompare.Visible = False
        CTP_sheetscompare.Width = IIf(width_pane > 0, width_pane, UCsheetscompare.f.Label3.Width + UCsheetscompare.f.Label3.Width / 23)
        CTP_sheetscompare.DockPosition = CTP_dock_position
        CTP_sheetscompare.Visible = True
        Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlDefault
    End Sub


    Private Sub btnselectrange_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister
            f.ShowDialog()
            Exit Sub
        End If
        Dim ws As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet
        Dim rng As Excel.Range = ws.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)
        Dim lastRow As Long = ws.Cells(ws.Rows.Count, 1).End(XlDirection.xlUp).Row    'Find last ROW.
        Dim lastCol As Long = ws.Cells(1, ws.Columns.Count).End(XlDirection.xlToLeft).Column 'Find last COLUMN.
        ' Range(cell1, cell2) takes the bounding box from the selection to the last used cell, and
        ' SpecialCells keeps only the visible cells, so hidden or filtered rows drop out. With C5
        ' selected and used range B3:F40, Rows.Count is 38, Rows(38).Row is 40, and the visible
        ' cells of C5:F40 are selected.
        ws.Range(rng.Address, ws.Cells(ws.UsedRange.Rows(ws.UsedRange.Rows.Count).Row, ws.UsedRange.Columns(ws.UsedRange.Columns.Count).column).address).Rows.SpecialCells(XlCellType.xlCellTypeVisible).Select()
    End Sub

    Private Sub btnselectmerge_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister
            f.ShowDialog()
            Exit Sub
        End If
        ' A missing lang value yields Nothing, and Nothing = "" is True in VB, so that case takes
        ' the English branches below.
        readValue2 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", Nothing)
        ' h is a shared field, so it is reset here before counting starts.
        h = 0
        Dim ws As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet
        Dim rng As Excel.Range = ws.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)
        ' Intersecting with the used range limits the scan to cells that can hold content.
        ' Selecting the result lets Selection.Cells.Count below set the progress bar maximum.
        Dim merg As Excel.Range = Globals.ThisAddIn.Application.Intersect(rng, Globals.ThisAddIn.Application.ActiveSheet.UsedRange)
        merg.Select()

        wnd.Show()
        wnd.ProgressBar1.Maximum = Globals.ThisAddIn.Application.Selection.cells.count
        Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlWait
        Dim mg As Excel.Range = Nothing
        ' The loop reuses rng as its loop variable, so the original selection range is
        ' overwritten.
        For Each rng In merg
            ' ScanKeyboard is called before get_out is checked on each cell, so the scan can stop
            ' partway. Cells collected up to that point are still selected and counted.
            Call ScanKeyboard(readValue2)
            If Not get_out Then
                ' Every cell inside a merged area reports MergeCells as True, so h counts cells
                ' rather than areas. One merged block A1:B2 gives h = 4.
                If rng.MergeCells Then
                    If mg Is Nothing Then
                        mg = rng
                        h += 1
                    Else
                        ' Union gathers all merged cells into one multi-area range, so they can be
                        ' selected together at the end.
                        mg = Globals.ThisAddIn.Application.Union(mg, rng)
                        h += 1
                    End If
                End If

                wnd.ProgressBar1.Value += 1
                UpdatePBar()
            Else
                Exit For
            End If

        Next
        If Not mg Is Nothing Then
            Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlDefault
            wnd.Hide()
            wnd.ProgressBar1.Value = 0
            mg.Select()
            ' Only English (or no saved language) uses the Information icon; the other languages
            ' use Critical. A lang value outside these five shows no message.
            If readValue2 = "english" Or readValue2 = "" Then
                MsgBox(h & " merged cell(s)", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Dose for Excel")
            End If
            If readValue2 = "arabic" Then
                MsgBox(h & "خلية مدمجة", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "جرعة للإكسل")
            End If
            If readValue2 = "german" Then
                MsgBox(h & "verbundene Zelle", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Dosis für Excel")
            End If
            If readValue2 = "italian" Then
                MsgBox(h & "cella unita", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Dose per Excel")
            End If
            If readValue2 = "spanish" Then
                MsgBox(h & "celda fusionada", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Dosis para Excel")
            End If
            ' Exit Sub skips the "not found" messages below. The cursor and progress window were
            ' already reset in this branch.
            Exit Sub
        End If
        ' Reached only when mg stayed Nothing, either because no scanned cell was merged or
        ' because the scan stopped before finding one.
        If readValue2 = "english" Or readValue2 = "" Then
            MsgBox("No merged cells found in range", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Dose for Excel")
        End If
        If readValue2 = "arabic" Then
            MsgBox("لم يتم العثور على خلايا مدمجة في النطاق", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "جرعة للإكسل")
        End If
        If readValue2 = "german" Then
            MsgBox("Keine verbundenen Zellen in Reichweite gefunden", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Dosis für Excel")
        End If
        If readValue2 = "italian" Then
            MsgBox("Nessuna cella unita trovata nell'intervallo", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Dose per Excel")
        End If
        If readValue2 = "spanish" Then
            MsgBox("No se encontraron celdas combinadas en el rango", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Dosis para Excel")
        End If
        ' In this branch the message box appears before the cursor is restored and the progress
        ' window is hidden.
        Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlDefault
        wnd.Hide()
        wnd.ProgressBar1.Value = 0
    End Sub


    Private Sub btnSelectInterval_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister
            f.ShowDialog()
            Exit Sub
        End If
        ' Same pane pattern, with the width saved under UCselectinterval and the pane kept in
        ' CTP_selectinterval.
        Dim width_pane As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCselectinterval", Nothing)
        Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlWait
        If CTP_selectinterval IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_selectinterval)
        CTP_selectinterval = Globals.ThisAddIn.CustomTaskPanes.Add(New UCselectinterval, " ")
        CTP_selectinterval.Visible = False
        CTP_selectinterval.Width = IIf(width_pane > 0, width_pane, UCselectinterval.f.Label3.Width + UCselectinterval.f.Label3.Width / 23)
        CTP_selectinterval.DockPosition = CTP_dock_position
        CTP_selectinterval.Visible = True
        Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlDefault
    End Sub

    Private Sub btnSelectSpecificCells_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister
            f.ShowDialog()
            Exit Sub
        End If
        ' Same pane pattern, with the width saved under UCselectspecificcells and the pane kept in
        ' CTP_selectspecificcells.
        Dim width_pane As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCselectspecificcells", Nothing)
        Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlWait
        If CTP_selectspecificcells IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_selectspecificcells)
        CTP_selectspecificcells = Globals.ThisAddIn.CustomTaskPanes.Add(New UCselectspecificcells, " ")
        CTP_selectspecificcells.Visible = False
        CTP_selectspecificcells.Width = IIf(width_pane > 0, width_pane, UCselectspecificcells.f.Label3.Width + UCselectspecificcells.f.Label3.Width / 23)
        CTP_selectspecificcells.DockPosition = CTP_dock_position
        CTP_selectspecificcells.Visible = True
        Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlDefault
    End Sub

    Private Sub btnselectlastrow_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister
            f.ShowDialog()
            Exit Sub
        End If
        Dim ws As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet
        ' With a multi-area selection, Rows(1), Cells(1) and Columns.Count all refer to the first
        ' area only.
        Dim rng2 As Excel.Range = ws.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)
        ' This keeps the selection's columns and runs down to the last row of the
        ' used range. With B3:D5 selected and used range A1:F40, the result is B3:D40.
        rng = ws.Range(ws.Cells(rng2.Rows(1).row, rng2.Cells(1).Column), ws.Cells(ws.UsedRange.Rows(ws.UsedRange.Rows.Count).Row, rng2.Cells(rng2.Columns.Count).column))
        ' Cells(Columns.Count) counts row by row inside the selection, so it is the last cell of
        ' the first row. For B3:D5 it is D3. Range(cell1, cell2) takes the bounding box, so a
        ' selection B50 below a used range ending at row 40 gives B40:B50.
        rng.Select()
    End Sub

    Private Sub btnselectlastcolumn_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister
            f.ShowDialog()
            Exit Sub
        End If
        Dim ws As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet
        Dim rng2 As Excel.Range = ws.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)
        ' This keeps the selection's rows and runs right to the last column of the
        ' used range. With B3:D5 selected and used range A1:F40, the result is B3:F5.
        rng = ws.Range(ws.Cells(rng2.Rows(1).row, rng2.Cells(1).Column), ws.Cells(rng2.Rows(rng2.Rows.Count).Row, ws.UsedRange.Columns(ws.UsedRange.Columns.Count).Column))
        ' rng is a shared field, so this selection also replaces whatever range another handler
        ' left in it.
        rng.Select()
    End Sub

    Private Sub btninsertempty_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister
            f.ShowDialog()
            Exit Sub
        End If
        ' Same pane pattern, with the width saved under UCinsertempty and the pane kept in
        ' CTP_insertempty.
        Dim width_pane As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCinsertempty", Nothing)
        Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlWait
        If CTP_insertempty IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_insertempty)
        CTP_insertempty = Globals.ThisAddIn.CustomTaskPanes.Add(New UCinsertempty, " ")
        CTP_insertempty.Visible = False
        CTP_insertempty.Width = IIf(width_pane > 0, width_pane, UCinsertempty.f.Label3.Width + UCinsertempty.f.Label3.Width / 23)
        CTP_insertempty.DockPosition = CTP_dock_position
        CTP_insertempty.Visible = True
        Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlDefault
    End Sub

    Private Sub btnrandomgenerator_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister
            f.ShowDialog()
            Exit Sub
        End If
        ' Same pane pattern, with the width saved under UCrandomgenerator and the pane kept in
        ' CTP_randomgenerator. The Label3-based default applies when no positive width is stored.
        Dim width_pane As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCrandomgenerator", Nothing)
        Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlWait
        If CTP_randomgenerator IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_randomgenerator)
        CTP_randomgenerator = Globals.ThisAddIn.CustomTaskPanes.Add(New UCrandomgenerator, " ")
        CTP_randomgenerator.Visible = False
        CTP_randomgenerator.Width = IIf(width_pane > 0, width_pane, UCrandomgenerator.f.Label3.Width + UCrandomgenerator.f.Label3.Width / 23)
        CTP_randomgenerator.DockPosition = CTP_dock_position
        CTP_randomgenerator.Visible = True
        Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlDefault
    End Sub
End Class
