' Ribbon button handlers for an Excel add-in, sharing one gate: when reading_layout is False each
' handler only shows the frmregister dialog modally. Four handlers open a task pane. Each one
' drops the pane held in its shared CTP_ field, adds a fresh one for its user control, sizes it
' and docks it at CTP_dock_position. Two handlers turn every selected cell into a checkbox or
' option button captioned with the cell's value, driving the shared wnd progress bar and polling
' ScanKeyboard so that get_out can stop the loop. All handlers run under On Error Resume Next, so
' a failing statement is skipped and execution continues with the next one.
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.ApplicationServices

Imports Excel = Microsoft.Office.Interop.Excel
Imports Commandbars = Microsoft.Office.Core.CommandBars
Imports System.ComponentModel.ComponentResourceManager
Imports System.Data.OleDb

Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Office.Interop

Imports VB = Microsoft.VisualBasic

Imports Microsoft.Office.Tools.Ribbon
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports System.Data.Common
Imports System.Management

Partial Public Class Ribbon1
    Inherits RibbonBase

    ''' <summary>
    ''' Opens the insert-title-rows pane, following the same steps as the other pane handlers below.
    ''' </summary>
    Private Sub btnInsertTitleRows_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next

        If Not reading_layout Then
            Dim f As New frmregister
            f.ShowDialog()
        Else

            Dim value As Integer
            ' GetValue returns Nothing when the key or value is absent, and assigning Nothing to
            ' an Integer gives 0, which sends the width calculation below to its fallback.
            value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCinserttitlerows", Nothing)

            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait

            ' Removing the previous pane first means the field holds only the newest pane; without
            ' this step, every click would add another pane to the collection.
            If CTP_inserttitlerows IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_inserttitlerows)
            CTP_inserttitlerows = Globals.ThisAddIn.CustomTaskPanes.Add(New UCinserttitlerows, " ")

            ' The pane stays hidden while its width and dock position are set, and it is shown
            ' only after both are in place.
            CTP_inserttitlerows.Visible = False
            ' A stored width above 0 wins; otherwise the label width plus one twenty-third of it
            ' is used, e.g. a 230-wide Label3 gives 230 + 10 = 240. IIf evaluates both branches,
            ' so Label3 is read even when a stored value exists.
            CTP_inserttitlerows.Width = IIf(value > 0, value, UCinserttitlerows.f.Label3.Width + UCinserttitlerows.f.Label3.Width / 23)
            CTP_inserttitlerows.DockPosition = CTP_dock_position
            CTP_inserttitlerows.Visible = True

            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the title-rows pane, using the UCfillblankcells registry value and its Label3
    ''' for the fallback width.
    ''' </summary>
    Private Sub btnFillBlankCells_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next

        If Not reading_layout Then
            Dim f As New frmregister
            f.ShowDialog()
        Else

            Dim value As Integer
            value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCfillblankcells", Nothing)

            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait

            If CTP_fillblankcells IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_fillblankcells)
            CTP_fillblankcells = Globals.ThisAddIn.CustomTaskPanes.Add(New UCfillblankcells, " ")

            CTP_fillblankcells.Visible = False
            CTP_fillblankcells.Width = IIf(value > 0, value, UCfillblankcells.f.Label3.Width + UCfillblankcells.f.Label3.Width / 23)
            CTP_fillblankcells.DockPosition = CTP_dock_position
            CTP_fillblankcells.Visible = True

            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End If
    End Sub

    ''' <summary>
    ''' Replaces each selected cell with a checkbox that covers the cell's area and carries the
    ''' cell's value as its caption.
    ''' </summary>
    Private Sub btnInsertCheckBoxes_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next

        If Not reading_layout Then
            Dim f As New frmregister
            f.ShowDialog()
        Else

            ' The stored language picks which message text appears below and is also passed to
            ' ScanKeyboard. When the value is missing it is Nothing, and VB treats Nothing = "" as
            ' True, so the English text is used.
            readValue2 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", Nothing)

            ' The empty Then branch lets the handler continue whenever rows × columns is at most
            ' 50,000. Otherwise the real cell count is checked: for example, 300 rows × 200
            ' columns = 60,000, and Cells.Count of 60,000 shows the message and returns.
            If CLng(Globals.ThisAddIn.Application.Selection.Rows.Count) * CLng(Globals.ThisAddIn.Application.Selection.Columns.Count) <= 50000 Then
            ElseIf CLng(Globals.ThisAddIn.Application.Selection.cells.Count) > 50000 Then
                Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
                If readValue2 = "english" Or readValue2 = "" Then
                    MsgBox("Please select less than 50,000 cells.", MsgBoxStyle.Critical, "Dose for Excel") : Return
                End If
                If readValue2 = "arabic" Then
                    MsgBox("يرجى تحديد أقل من 50,000 خلية.", MsgBoxStyle.Critical, "جرعة للإكسل") : Return
                End If
                If readValue2 = "german" Then
                    MsgBox("Bitte wählen Sie weniger als 50,000 Zellen.", MsgBoxStyle.Critical, "Dosis für Excel") : Return
                End If
                If readValue2 = "italian" Then
                    MsgBox("Si prega di selezionare meno di 50,000 cellule.", MsgBoxStyle.Critical, "Dose per Excel") : Return
                End If
                If readValue2 = "spanish" Then
                    MsgBox("Por favor seleccione menos de 50,000 Células.", MsgBoxStyle.Critical, "Dosis para Excel") : Return
                End If
            End If

            ' The sheet and selection are captured before the loop, because each Select inside the
            ' loop changes Application.Selection.
            Dim ws As Excel.Worksheet = CType(Globals.ThisAddIn.Application.ActiveSheet, Excel.Worksheet)
            Dim subrange As Excel.Range = CType(Globals.ThisAddIn.Application.Selection, Excel.Range)
            '""""""""""""""""""""""""""""""""""" PROGRESS BAR """""""""""""""""
            wnd.Show()
            ' The maximum equals the cell count and each converted cell adds 1, so a run that is
            ' not interrupted ends with the bar full.
            wnd.ProgressBar1.Maximum = Globals.ThisAddIn.Application.Selection.cells.count
            For Each c As Excel.Range In subrange
                ' ScanKeyboard runs once per cell, before get_out is tested; when get_out is True
                ' the loop exits and the remaining cells keep their values.
                ScanKeyboard(readValue2)
                If get_out = False Then

                    ' The new checkbox takes the cell's Left, Top, Width and Height and is
                    ' selected, so the With block below reaches it through Selection.
                    ws.CheckBoxes.Add(Left:=c.Left, Top:=c.Top, Width:=c.Width, Height:=c.Height).Select()
                    With Globals.ThisAddIn.Application.Selection
                        ' After these three assignments the control's caption equals the cell's
                        ' value.
                        .Characters.Text = c.Value
                        .Caption = ""
                        .Caption = c.Value
                    End With
                    ' The cell is emptied, so the value now exists only on the control.
                    c.Value = ""

                    With wnd.ProgressBar1
                        .Value += 1
                    End With
                    UpdatePBar()
                Else
                    Exit For
                End If
            Next
            ' Restores the original selection, since the loop left the last created control
            ' selected.
            subrange.Select()
            wnd.Visible = False
            ' Resetting the bar to 0 lets the next run start counting from zero.
            wnd.ProgressBar1.Value = 0

        End If

    End Sub

    ''' <summary>
    ''' Same flow as the checkbox handler, including the 50,000-cell guard, but it creates option
    ''' buttons through ws.OptionButtons.
    ''' </summary>
    Private Sub btnInsertOptionButtons_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next

        If Not reading_layout Then
            Dim f As New frmregister
            f.ShowDialog()
        Else

            readValue2 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", Nothing)

            ' Same size guard as the checkbox handler: it passes when rows × columns is at most
            ' 50,000, and otherwise stops only when Cells.Count exceeds 50,000.
            If CLng(Globals.ThisAddIn.Application.Selection.Rows.Count) * CLng(Globals.ThisAddIn.Application.Selection.Columns.Count) <= 50000 Then
            ElseIf CLng(Globals.ThisAddIn.Application.Selection.cells.Count) > 50000 Then
                Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
                If readValue2 = "english" Or readValue2 = "" Then
                    MsgBox("Please select less than 50,000 cells.", MsgBoxStyle.Critical, "Dose for Excel") : Return
                End If
                If readValue2 = "arabic" Then
                    MsgBox("يرجى تحديد أقل من 50,000 خلية.", MsgBoxStyle.Critical, "جرعة للإكسل") : Return
                End If
                If readValue2 = "german" Then
                    MsgBox("Bitte wählen Sie weniger als 50,000 Zellen.", MsgBoxStyle.Critical, "Dosis für Excel") : Return
                End If
                If readValue2 = "italian" Then
                    MsgBox("Si prega di selezionare meno di 50,000 cellule.", MsgBoxStyle.Critical, "Dose per Excel") : Return
                End If
                If readValue2 = "spanish" Then
                    MsgBox("Por favor seleccione menos de 50,000 Células.", MsgBoxStyle.Critical, "Dosis para Excel") : Return
                End If
            End If

            Dim ws As Excel.Worksheet = CType(Globals.ThisAddIn.Application.ActiveSheet, Excel.Worksheet)
            Dim subrange As Excel.Range = CType(Globals.ThisAddIn.Application.Selection, Excel.Range)
            '""""""""""""""""""""""""""""""""""" PROGRESS BAR """""""""""""""""
            wnd.Show()
            wnd.ProgressBar1.Maximum = Globals.ThisAddIn.Application.Selection.cells.count
            For Each c As Excel.Range In subrange
                ' The language read above is passed on each pass, and get_out decides whether this
                ' cell is converted or the loop ends.
                ScanKeyboard(readValue2)
                If get_out = False Then

                    ' The option button is placed over the cell's bounds and selected so that the
                    ' caption lines below apply to it.
                    ws.OptionButtons.Add(Left:=c.Left, Top:=c.Top, Width:=c.Width, Height:=c.Height).Select()
                    With Globals.ThisAddIn.Application.Selection
                        .Characters.Text = c.Value
                        .Caption = ""
                        .Caption = c.Value
                    End With
                    c.Value = ""

                    With wnd.ProgressBar1
                        .Value += 1
                    End With
                    UpdatePBar()
                Else
                    Exit For
                End If
            Next
            ' The stored range is reselected and the progress window hidden, whether the loop
            ' finished or get_out stopped it.
            subrange.Select()
            wnd.Visible = False
            wnd.ProgressBar1.Value = 0

        End If

    End Sub

    ''' <summary>
    ''' Opens the delete-rows pane, taking its width from the UCdeleterows registry value.
    ''' </summary>
    Private Sub btndeleterows_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next

        If Not reading_layout Then
            Dim f As New frmregister
            f.ShowDialog()
        Else

            Dim value As Integer
            value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCdeleterows", Nothing)

            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            If CTP_delete_rows IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_delete_rows)
            CTP_delete_rows = Globals.ThisAddIn.CustomTaskPanes.Add(New UCdeleterows, " ")

            CTP_delete_rows.Visible = False
            ' The fallback width here comes from Label1 rather than Label3, using the same
            ' one-twenty-third formula.
            CTP_delete_rows.Width = IIf(value > 0, value, UCdeleterows.f.Label1.Width + UCdeleterows.f.Label1.Width / 23)
            CTP_delete_rows.DockPosition = CTP_dock_position
            CTP_delete_rows.Visible = True

            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End If
    End Sub

    ''' <summary>
    ''' Opens the delete-columns pane; its registry value name, UCdelete_columns, matches the
    ''' control's name.
    ''' </summary>
    Private Sub btncolumns_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next

        If Not reading_layout Then
            Dim f As New frmregister
            f.ShowDialog()
        Else

            Dim value As Integer
            value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCdelete_columns", Nothing)

            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            ' Replaces any pane already stored in CTP_delete_columns so that only one such pane is
            ' held.
            If CTP_delete_columns IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_delete_columns)
            CTP_delete_columns = Globals.ThisAddIn.CustomTaskPanes.Add(New UCdelete_columns, " ")

            CTP_delete_columns.Visible = False
            CTP_delete_columns.Width = IIf(value > 0, value, UCdelete_columns.f.Label1.Width + UCdelete_columns.f.Label1.Width / 23)
            CTP_delete_columns.DockPosition = CTP_dock_position
            CTP_delete_columns.Visible = True

            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End If
    End Sub

    ''' <summary>
    ''' Opens the delete-illustrations pane with the same remove, add, size, dock and show sequence.
    ''' </summary>
    Private Sub btndeleteillustrations_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next

        If Not reading_layout Then
            Dim f As New frmregister
            f.ShowDialog()
        Else

            Dim value As Integer
            value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCdeleteillustrations", Nothing)

            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            If CTP_deleteillustrations IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_deleteillustrations)
            CTP_deleteillustrations = Globals.ThisAddIn.CustomTaskPanes.Add(New UCdeleteillustrations, " ")

            CTP_deleteillustrations.Visible = False
            ' Uses the UCdeleteillustrations registry width when it is above 0; otherwise Label3's
            ' width plus a twenty-third of it.
            CTP_deleteillustrations.Width = IIf(value > 0, value, UCdeleteillustrations.f.Label3.Width + UCdeleteillustrations.f.Label3.Width / 23)
            CTP_deleteillustrations.DockPosition = CTP_dock_position
            CTP_deleteillustrations.Visible = True

            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End If
    End Sub

End Class
