' Handles ribbon button clicks for an Excel add-in. Most handlers rebuild a custom task pane in
' the same steps. Each reads a saved width from the registry under the Panes key and removes the
' pane held in a shared field, if there is one. It then adds a fresh user control as a pane, sizes
' and docks it while hidden, and shows it. Two handlers instead turn each selected cell into a
' form control captioned with the cell's text, using the shared wnd progress window and checking
' ScanKeyboard and get_out between cells. Every handler first checks reading_layout; when it is
' False, the handler shows frmregister modally and does nothing else.
Option Explicit On
Option Strict Off
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Win32
Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools
Imports System.Management
Imports System.Data
Imports System.Data.OleDb

Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Interop.Excel.XlSort
Imports System.Security
Imports System.Security.Cryptography
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Runtime.InteropServices.Marshal
Imports MySql.Data.MySqlClient


Partial Public Class Ribbon1
    Inherits RibbonBase
    Private Sub btncalendarshow_Click(sender As Object, e As RibbonControlEventArgs)
        ' Errors are resumed, so a missing or non-numeric registry value leaves addin_width at 0
        ' (Nothing converts to 0), and that selects the computed fallback width below. A failing
        ' call also cannot skip the cursor reset at the end.
        On Error Resume Next
        Dim addin_width As Integer
        ' This gate is shared by every handler: when reading_layout is False, the modal
        ' frmregister dialog is shown and no pane is built.
        If reading_layout = False Then
            Dim frm As New frmregister
            frm.ShowDialog()
            Exit Sub
        End If
        addin_width = Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCcalendar", Nothing)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        ' Each click removes the previous pane, then adds a new one and stores it in
        ' myCustomTaskPane.
        If myCustomTaskPane IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(myCustomTaskPane)
        myCustomTaskPane = Globals.ThisAddIn.CustomTaskPanes.Add(New UCcalendar, " ")
        ' Width and dock position are set while the pane is hidden, so it appears once, already
        ' sized and placed at CTP_dock_position.
        myCustomTaskPane.Visible = False
        ' A stored positive width wins. Otherwise the width is Label3's width plus one
        ' twenty-third of it, so a 230-wide label gives 230 + 10 = 240. IIf evaluates both
        ' branches, so the label is read even when the stored width is used.
        myCustomTaskPane.Width = IIf(addin_width > 0, addin_width, UCcalendar.f.Label3.Width + UCcalendar.f.Label3.Width / 23)
        myCustomTaskPane.DockPosition = CTP_dock_position
        myCustomTaskPane.Visible = True
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub

    Private Sub btnInsertTitleRows_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        Dim addin_width As Integer
        If reading_layout = False Then
            Dim frm As New frmregister
            frm.ShowDialog()
            Exit Sub
        End If
        addin_width = Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCinserttitlerows", Nothing)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        ' This follows the calendar pane's rebuild pattern. CTP_inserttitlerows is the only handle
        ' kept for this pane, and UCinserttitlerows is the registry value name for its width.
        If CTP_inserttitlerows IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_inserttitlerows)
        CTP_inserttitlerows = Globals.ThisAddIn.CustomTaskPanes.Add(New UCinserttitlerows, " ")
        CTP_inserttitlerows.Visible = False
        CTP_inserttitlerows.Width = IIf(addin_width > 0, addin_width, UCinserttitlerows.f.Label3.Width + UCinserttitlerows.f.Label3.Width / 23)
        CTP_inserttitlerows.DockPosition = CTP_dock_position
        CTP_inserttitlerows.Visible = True
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub

    Private Sub btnFillBlankCells_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        Dim addin_width As Integer
        If reading_layout = False Then
            Dim frm As New frmregister
            frm.ShowDialog()
            Exit Sub
        End If
        addin_width = Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCfillblankcells", Nothing)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        ' CTP_fillblankcells must still point at the live pane here, or the old pane stays open
        ' next to the new one.
        If CTP_fillblankcells IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_fillblankcells)
        CTP_fillblankcells = Globals.ThisAddIn.CustomTaskPanes.Add(New UCfillblankcells, " ")
        CTP_fillblankcells.Visible = False
        CTP_fillblankcells.Width = IIf(addin_width > 0, addin_width, UCfillblankcells.f.Label3.Width + UCfillblankcells.f.Label3.Width / 23)
        CTP_fillblankcells.DockPosition = CTP_dock_position
        CTP_fillblankcells.Visible = True
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub

    Private Sub btnInsertCheckBoxes_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim frm As New frmregister
            frm.ShowDialog()
            Exit Sub
        End If
        ' The language code is read on each click into the shared readValue2. It picks the message
        ' language here and is passed to ScanKeyboard for every cell.
        readValue2 = Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", Nothing)
        ' The size check has two steps. First, rows times columns is computed in Long, since a
        ' whole sheet is 1,048,576 × 16,384, about 17.2 billion, far beyond Integer. Only when
        ' that product exceeds 50,000 is the real cell count compared. For a multi-area selection,
        ' Rows and Columns come from the first area, so the product is only a first filter.
        If CLng(Globals.ThisAddIn.Application.Selection.Rows.Count) * CLng(Globals.ThisAddIn.Application.Selection.Columns.Count) > 50000 Then
            If CLng(Globals.ThisAddIn.Application.Selection.cells.Count) > 50000 Then
                Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
                ' English is also the default when the value is empty. A value outside these five
                ' languages shows no message and does not exit, so insertion goes ahead on the
                ' oversized selection.
                If readValue2 = "english" Or readValue2 = "" Then
                    MsgBox("Please select less than 50,000 cells.", MsgBoxStyle.Critical, "Dose for Excel")
                    Exit Sub
                ElseIf readValue2 = "arabic" Then
                    MsgBox("يرجى تحديد أقل من 50,000 خلية.", MsgBoxStyle.Critical, "جرعة للإكسل")
                    Exit Sub
                ElseIf readValue2 = "german" Then
                    MsgBox("Bitte wählen Sie weniger als 50,000 Zellen.", MsgBoxStyle.Critical, "Dosis für Excel")
                    Exit Sub
                ElseIf readValue2 = "italian" Then
                    MsgBox("Si prega di selezionare meno di 50,000 cellule.", MsgBoxStyle.Critical, "Dose per Excel")
                    Exit Sub
                ElseIf readValue2 = "spanish" Then
                    MsgBox("Por favor seleccione menos de 50,000 Células.", MsgBoxStyle.Critical, "Dosis para Excel")
                    Exit Sub
                End If
            End If
        End If
        Dim ws As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet
        Dim rng As Excel.Range
        Dim sel As Excel.Range = Globals.ThisAddIn.Application.Selection
        ' wnd is a shared progress window: its maximum is the selection's cell count, and it gains
        ' one step per inserted control.
        wnd.Show()
        wnd.ProgressBar1.Maximum = Globals.ThisAddIn.Application.Selection.cells.count
        For Each rng In sel
            ' get_out is checked before each cell. Once it is True, the loop stops, controls
            ' already added stay in place and the remaining cells keep their values.
            ScanKeyboard(readValue2)
            If get_out = False Then
                ' The control is laid exactly over the cell's bounds and then selected, so the
                ' inner With reaches the new control through Selection.
                With ws.CheckBoxes.Add(Left:=rng.Left, Top:=rng.Top, Width:=rng.Width, Height:=rng.Height).Select
                    With Globals.ThisAddIn.Application.Selection
                        ' After Characters.Text is set from the cell, Caption is cleared and set
                        ' again from the same value, so the control's label ends up showing the
                        ' cell's value.
                        .Characters.Text = rng.value
                        .Caption = ""
                        .Caption = rng.value
                    End With
                    ' The value moves into the control: the cell is emptied only after its text
                    ' has been copied.
                    rng.value = ""
                End With
                wnd.ProgressBar1.Value += 1
                UpdatePBar()
            Else
                Exit For
            End If
        Next
        ' Each Add(...).Select replaced the selection, so the original range is selected again.
        ' The progress window is then hidden and reset to 0 for the next run.
        sel.Select()
        wnd.Visible = False
        wnd.ProgressBar1.Value = 0
    End Sub

    Private Sub btnInsertOptionButtons_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim frm As New frmregister
            frm.ShowDialog()
            Exit Sub
        End If
        readValue2 = Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", Nothing)
        If CLng(Globals.ThisAddIn.Application.Selection.Rows.Count) * CLng(Globals.ThisAddIn.Application.Selection.Columns.Count) > 50000 Then
            If CLng(Globals.ThisAddIn.Application.Selection.cells.Count) > 50000 Then
                Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
                If readValue2 = "english" Or readValue2 = "" Then
                    MsgBox("Please select less than 50,000 cells.", MsgBoxStyle.Critical, "Dose for Excel")
                    Exit Sub
                ElseIf readValue2 = "arabic" Then
                    MsgBox("يرجى تحديد أقل من 50,000 خلية.", MsgBoxStyle.Critical, "جرعة للإكسل")
                    Exit Sub
                ElseIf readValue2 = "german" Then
                    MsgBox("Bitte wählen Sie weniger als 50,000 Zellen.", MsgBoxStyle.Critical, "Dosis für Excel")
                    Exit Sub
                ElseIf readValue2 = "italian" Then
                    MsgBox("Si prega di selezionare meno di 50,000 cellule.", MsgBoxStyle.Critical, "Dose per Excel")
                    Exit Sub
                ElseIf readValue2 = "spanish" Then
                    MsgBox("Por favor seleccione menos de 50,000 Células.", MsgBoxStyle.Critical, "Dosis para Excel")
                    Exit Sub
                End If
            End If
        End If
        Dim ws As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet
        Dim rng As Excel.Range
        Dim sel As Excel.Range = Globals.ThisAddIn.Application.Selection
        wnd.Show()
        ' The maximum is taken from the live selection before the loop, when it still equals sel.
        wnd.ProgressBar1.Maximum = Globals.ThisAddIn.Application.Selection.cells.count
        For Each rng In sel
            ScanKeyboard(readValue2)
            If get_out = False Then
                ' This is the same per-cell conversion as the checkbox handler, but the controls
                ' are added to the sheet's OptionButtons collection.
                With ws.OptionButtons.Add(Left:=rng.Left, Top:=rng.Top, Width:=rng.Width, Height:=rng.Height).Select
                    With Globals.ThisAddIn.Application.Selection
                        .Characters.Text = rng.value
                        .Caption = ""
                        .Caption = rng.value
                    End With
                    rng.value = ""
                End With
                ' The step comes after the caption is set, so a cell whose control fails to add
                ' still advances the bar under Resume Next.
                wnd.ProgressBar1.Value += 1
                UpdatePBar()
            Else
                Exit For
            End If
        Next
        sel.Select()
        wnd.Visible = False
        wnd.ProgressBar1.Value = 0
    End Sub

    Private Sub btndeleterows_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        Dim addin_width As Integer
        If reading_layout = False Then
            Dim frm As New frmregister
            frm.ShowDialog()
            Exit Sub
        End If
        addin_width = Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCdeleterows", Nothing)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        If CTP_delete_rows IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_delete_rows)
        CTP_delete_rows = Globals.ThisAddIn.CustomTaskPanes.Add(New UCdeleterows, " ")
        CTP_delete_rows.Visible = False
        ' Unlike the calendar, title-row, blank-cell and illustrations panes, this fallback width
        ' is based on Label1 of UCdeleterows.f rather than Label3.
        CTP_delete_rows.Width = IIf(addin_width > 0, addin_width, UCdeleterows.f.Label1.Width + UCdeleterows.f.Label1.Width / 23)
        CTP_delete_rows.DockPosition = CTP_dock_position
        CTP_delete_rows.Visible = True
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub

    Private Sub btncolumns_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        Dim addin_width As Integer
        If reading_layout = False Then
            Dim frm As New frmregister
            frm.ShowDialog()
            Exit Sub
        End If
        addin_width = Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCdelete_columns", Nothing)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        If CTP_delete_columns IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_delete_columns)
        CTP_delete_columns = Globals.ThisAddIn.CustomTaskPanes.Add(New UCdelete_columns, " ")
        CTP_delete_columns.Visible = False
        ' This fallback also uses Label1, here read through UCdelete_columns.f, plus one
        ' twenty-third of its width.
        CTP_delete_columns.Width = IIf(addin_width > 0, addin_width, UCdelete_columns.f.Label1.Width + UCdelete_columns.f.Label1.Width / 23)
        CTP_delete_columns.DockPosition = CTP_dock_position
        CTP_delete_columns.Visible = True
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub

    Private Sub btndeleteillustrations_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        Dim addin_width As Integer
        If reading_layout = False Then
            Dim frm As New frmregister
            frm.ShowDialog()
            Exit Sub
        End If
        addin_width = Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCdeleteillustrations", Nothing)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        ' The registry value UCdeleteillustrations stores this pane's width. The handle is kept in
        ' CTP_deleteillustrations so the next click can remove the pane before adding a new one.
        If CTP_deleteillustrations IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_deleteillustrations)
        CTP_deleteillustrations = Globals.ThisAddIn.CustomTaskPanes.Add(New UCdeleteillustrations, " ")
        CTP_deleteillustrations.Visible = False
        CTP_deleteillustrations.Width = IIf(addin_width > 0, addin_width, UCdeleteillustrations.f.Label3.Width + UCdeleteillustrations.f.Label3.Width / 23)
        CTP_deleteillustrations.DockPosition = CTP_dock_position
        CTP_deleteillustrations.Visible = True
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub
End Class
