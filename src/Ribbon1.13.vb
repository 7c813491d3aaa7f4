Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Interop

''' <summary>
''' Ribbon handlers for the add-in. Every button first checks reading_layout; when it is False, only
''' the modal frmregister dialog is shown and nothing else runs. Otherwise the pane buttons open a
''' docked task pane, and the macro button strips the active workbook.
''' </summary>
Public Class Ribbon1
    Inherits RibbonBase


    ''' <summary>
    ''' Opens the fill-blank-cells pane. On Error Resume Next skips any failing statement and
    ''' carries on, so the wait cursor is still reset at the end.
    ''' </summary>
    Private Sub btnFillBlankCells_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim i As New frmregister
            i.ShowDialog()
        Else
            ' This is the key where VB SaveSetting stores settings (app DFE, section Panes). If
            ' the value is missing or not numeric, the conversion fails and is skipped, so w keeps
            ' its initial 0.
            Dim w As integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes","UCfillblankcells", nothing) 'Width
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            ' A new pane is added on every click, and the field then refers to that newest pane.
            CTP_fillblankcells = Globals.ThisAddIn.CustomTaskPanes.Add(New UCfillblankcells, " ")
            ' The pane stays hidden while its width and dock position are applied, and is shown
            ' once both are set.
            CTP_fillblankcells.Visible = False
            ' A width of 0 or less falls back to the label width plus 1/23 of it, e.g. 230 +
            ' 230/23 = 240. The division gives a Double that is converted to Integer, so 250 gives
            ' 260.87, stored as 261. IIf evaluates both arguments, so the label expression runs
            ' even when a saved width is used.
            CTP_fillblankcells.Width = IIf(w>0, w, UCfillblankcells.f.Label3.Width+UCfillblankcells.f.Label3.Width/23)
            CTP_fillblankcells.DockPosition = CTP_dock_position
            CTP_fillblankcells.Visible = True
            PaneChrome.Attach(CTP_fillblankcells)
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the fill-blank-cells handler, using registry value UCinsertcheckbox.
    ''' </summary>
    Private Sub btnInsertCheckBoxes_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim i As New frmregister
            i.ShowDialog()
        Else
            Dim w As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes","UCinsertcheckbox", Nothing) 'Width
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            CTP_insertchecboxes = Globals.ThisAddIn.CustomTaskPanes.Add(New UCinsertcheckbox, " ")
            CTP_insertchecboxes.Visible = False
            CTP_insertchecboxes.Width = IIf(w>0, w, UCinsertcheckbox.f.Label3.Width+UCinsertcheckbox.f.Label3.Width/23)
            CTP_insertchecboxes.DockPosition = CTP_dock_position
            CTP_insertchecboxes.Visible = True
            PaneChrome.Attach(CTP_insertchecboxes)
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the fill-blank-cells handler, using registry value UCinsertoptionbuttons.
    ''' </summary>
    Private Sub btnInsertOptionButtons_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim i As New frmregister
            i.ShowDialog()
        Else
            Dim w as Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes","UCinsertoptionbuttons", nothing) 'Width
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            CTP_insertoptionbuttons = Globals.ThisAddIn.CustomTaskPanes.Add(New UCinsertoptionbuttons, " ")
            CTP_insertoptionbuttons.Visible = False
            CTP_insertoptionbuttons.Width = IIf(w>0, w, UCinsertoptionbuttons.f.Label3.Width+UCinsertoptionbuttons.f.Label3.Width/23)
            CTP_insertoptionbuttons.DockPosition = CTP_dock_position
            CTP_insertoptionbuttons.Visible = True
            PaneChrome.Attach(CTP_insertoptionbuttons)
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the fill-blank-cells handler, but the fallback width comes from Label1.
    ''' </summary>
    Private Sub btndeleterows_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim i As New frmregister
            i.ShowDialog()
        Else
            Dim w As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes","UCdeleterows", nothing) 'Width
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            CTP_delete_rows = Globals.ThisAddIn.CustomTaskPanes.Add(New UCdeleterows, " ")
            CTP_delete_rows.Visible = False
            CTP_delete_rows.Width = IIf(w>0, w, UCdeleterows.f.Label1.Width+UCdeleterows.f.Label1.Width/23)
            CTP_delete_rows.DockPosition = CTP_dock_position
            CTP_delete_rows.Visible = True
            PaneChrome.Attach(CTP_delete_rows)
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the delete-rows handler, using registry value UCdelete_columns.
    ''' </summary>
    Private Sub btncolumns_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim i As New frmregister
            i.ShowDialog()
        Else
            Dim w as Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes","UCdelete_columns", nothing) 'Width
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            CTP_delete_columns = Globals.ThisAddIn.CustomTaskPanes.Add(New UCdelete_columns, " ")
            CTP_delete_columns.Visible = False
            CTP_delete_columns.Width = IIf(w>0, w, UCdelete_columns.f.Label1.Width+UCdelete_columns.f.Label1.Width/23)
            CTP_delete_columns.DockPosition = CTP_dock_position
            CTP_delete_columns.Visible = True
            PaneChrome.Attach(CTP_delete_columns)
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the fill-blank-cells handler, using registry value UCdeleteillustrations.
    ''' </summary>
    Private Sub btndeleteillustrations_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim i As New frmregister
            i.ShowDialog()
        Else
            Dim w as Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes","UCdeleteillustrations", nothing) 'Width
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            CTP_deleteillustrations = Globals.ThisAddIn.CustomTaskPanes.Add(New UCdeleteillustrations, " ")
            CTP_deleteillustrations.Visible = False
            CTP_deleteillustrations.Width = IIf(w>0, w, UCdeleteillustrations.f.Label3.Width+UCdeleteillustrations.f.Label3.Width/23)
            CTP_deleteillustrations.DockPosition = CTP_dock_position
            CTP_deleteillustrations.Visible = True
            PaneChrome.Attach(CTP_deleteillustrations)
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End If
    End Sub

    ''' <summary>
    ''' Strips macros from the active workbook. With no workbook open, ActiveWorkbook is Nothing and
    ''' RemoveAllMacros returns at once.
    ''' </summary>
    Private Sub btnRemoveallMacro_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim i As New frmregister
            i.ShowDialog()
        Else
            RemoveAllMacros(Globals.ThisAddIn.Application.ActiveWorkbook)
        End If
    End Sub

    ''' <summary>
    ''' objDocument is late bound, so the VBProject members are resolved only at run time.
    ''' </summary>
    Private Sub RemoveAllMacros(objDocument As Object)
        'Description: This macro will delete all macros components in workbooks
        If objDocument Is Nothing Then Exit Sub
        Dim lCount As Long
        Dim lIndex As Long
        ' If this read fails, the exception leaves this sub, and the caller's On Error Resume Next
        ' continues after the call.
        lCount = objDocument.VBProject.VBComponents.Count
        On Error GoTo 0
        If lCount < 1 Then
            MsgBox(LocalizationService.T("The VB Project in ") & objDocument.Name & LocalizationService.T("workbook is either protected or has no components"), vbCritical + vbOKOnly, LocalizationService.T("Dose for Excel"))
        Else
            With objDocument.VBProject
                lCount = .VBComponents.Count
                ' Components are removed from the last index down, so each removal does not shift
                ' the indexes still to visit.
                Do While lCount >= 1
                    ' Document modules (the workbook and sheet modules) cannot be removed. The
                    ' error for each is skipped, and those modules remain for the second pass.
                    On Error Resume Next
                    .VBComponents.Remove(objDocument.VBProject.VBComponents(lCount))
                    On Error GoTo 0
                    lCount -= 1
                Loop
            End With
            With objDocument.VBProject
                ' The count is read again because the first pass removed components.
                lCount = .VBComponents.Count
                Do While lCount >= 1
                    ' This default is used when CountOfLines cannot be read.
                    lIndex = 1
                    On Error Resume Next
                    lIndex = .VBComponents(lCount).CodeModule.CountOfLines
                    .VBComponents(lCount).CodeModule.DeleteLines(1, lIndex)
                    On Error GoTo 0
                    lCount -= 1
                Loop
            End With
            ' This message is shown whenever the project had components, even if some removals or
            ' deletions above were skipped.
            MsgBox(LocalizationService.T("Successfully remove all Macros from current workbook."), vbOKOnly + vbInformation, LocalizationService.T("Dose for Excel"))
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the delete-rows handler, using registry value UCremovespaces.
    ''' </summary>
    Private Sub btnremovespaces_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim i As New frmregister
            i.ShowDialog()
        Else
            Dim w as Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes","UCremovespaces", nothing) 'Width
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            CTP_remove_spaces = Globals.ThisAddIn.CustomTaskPanes.Add(New UCremovespaces, " ")
            CTP_remove_spaces.Visible = False
            CTP_remove_spaces.Width = IIf(w>0, w, UCremovespaces.f.Label1.Width+UCremovespaces.f.Label1.Width/23)
            CTP_remove_spaces.DockPosition = CTP_dock_position
            CTP_remove_spaces.Visible = True
            PaneChrome.Attach(CTP_remove_spaces)
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the fill-blank-cells handler, using registry value UCchangecase.
    ''' </summary>
    Private Sub btnchangecase_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim i As New frmregister
            i.ShowDialog()
        Else
            Dim w as Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes","UCchangecase", nothing) 'Width
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            CTP_changecase = Globals.ThisAddIn.CustomTaskPanes.Add(New UCchangecase, " ")
            CTP_changecase.Visible = False
            CTP_changecase.Width = IIf(w>0, w, UCchangecase.f.Label3.Width+UCchangecase.f.Label3.Width/23)
            CTP_changecase.DockPosition = CTP_dock_position
            CTP_changecase.Visible = True
            PaneChrome.Attach(CTP_changecase)
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the fill-blank-cells handler, using registry value UCchars_numbers.
    ''' </summary>
    Private Sub btncharsnumbers_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim i As New frmregister
            i.ShowDialog()
        Else
            Dim w as Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes","UCchars_numbers", nothing) 'Width
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            CTP_chars_numbers = Globals.ThisAddIn.CustomTaskPanes.Add(New UCchars_numbers, " ")
            CTP_chars_numbers.Visible = False
            CTP_chars_numbers.Width = IIf(w>0, w, UCchars_numbers.f.Label3.Width+UCchars_numbers.f.Label3.Width/23)
            CTP_chars_numbers.DockPosition = CTP_dock_position
            CTP_chars_numbers.Visible = True
            PaneChrome.Attach(CTP_chars_numbers)
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the fill-blank-cells handler, using registry value UCsplit.
    ''' </summary>
    Private Sub btnsplit_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim i As New frmregister
            i.ShowDialog()
        Else
            Dim w as Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes","UCsplit", nothing) 'Width
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            CTP_split = Globals.ThisAddIn.CustomTaskPanes.Add(New UCsplit, " ")
            CTP_split.Visible = False
            CTP_split.Width = IIf(w>0, w, UCsplit.f.Label3.Width+UCsplit.f.Label3.Width/23)
            CTP_split.DockPosition = CTP_dock_position
            CTP_split.Visible = True
            PaneChrome.Attach(CTP_split)
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End If
    End Sub



End Class
