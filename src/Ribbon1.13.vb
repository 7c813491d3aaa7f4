' Handles a set of ribbon buttons for an Excel add-in, as part of the Ribbon1 class. Each click
' handler first checks the reading_layout flag; when it is False, frmregister is shown modally and
' nothing else runs. Most handlers then open a tool pane. They read a saved width from HKCU under
' the Panes key, remove any pane the same button opened before, and add a new custom task pane
' hosting a fresh user control. They then size it, dock it with the shared CTP_dock_position and
' show it, with the wait cursor on during the work. The other handlers act on the active workbook
' directly: they strip its VBA components and code, list its sheets as hyperlinks on a new first
' sheet, or delete check boxes or option buttons inside the selection while a progress window
' runs. Every click handler runs under On Error Resume Next, so a failing step is skipped rather
' than stopping the handler.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Interop

Partial Public Class Ribbon1
    Inherits RibbonBase


    ''' <summary>
    ''' Opens the fill-blank-cells pane. Most later pane handlers repeat these steps with their own
    ''' field, user control, registry value and label, so a change to the pattern has to be made in
    ''' each of them.
    ''' </summary>
    Private Sub btnFillBlankCells_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        ' The pane code sits only in the Else branch, so when reading_layout is False the handler
        ' ends after the modal frmregister closes.
        If reading_layout = False Then
            Dim i As New frmregister
            i.ShowDialog()
        Else
            ' A missing value or key yields Nothing, which converts to 0 and selects the
            ' label-based default below. A value that cannot convert to Integer fails this
            ' statement; On Error Resume Next skips it, leaving w at its initial 0 as well.
            Dim w As integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes","UCfillblankcells", nothing) 'Width
            ' Because errors are resumed, the cursor reset at the end still runs when a step in
            ' between fails.
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            ' The pane of an earlier click is removed, so one pane stays and the field refers to it.
            If CTP_fillblankcells IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_fillblankcells)
            ' A new UCfillblankcells control is created on every click, so the pane starts from
            ' the control's initial state, not from the previous pane's. The pane title is a
            ' single space.
            CTP_fillblankcells = Globals.ThisAddIn.CustomTaskPanes.Add(New UCfillblankcells, " ")
            ' The pane stays hidden while its width and dock position are set, and is shown only
            ' afterwards.
            CTP_fillblankcells.Visible = False
            ' IIf evaluates both branches, so UCfillblankcells.f.Label3 is read even when a saved
            ' width exists. Example fallback: a Label3 width of 230 gives 230 + 230/23 = 240, and
            ' a width of 200 gives 208.69…, rounded to 209 when stored in the Integer Width.
            CTP_fillblankcells.Width = IIf(w>0, w, UCfillblankcells.f.Label3.Width+UCfillblankcells.f.Label3.Width/23)
            ' Width is set before DockPosition because a task pane docked at the top or bottom
            ' does not accept a Width, and a newly added pane starts docked on the right.
            CTP_fillblankcells.DockPosition = CTP_dock_position
            CTP_fillblankcells.Visible = True
            ' The pane is handed to PaneChrome.Attach only after it is docked and visible.
            PaneChrome.Attach(CTP_fillblankcells)
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the fill-blank-cells handler for UCinsertcheckbox, with the pane kept in
    ''' CTP_insertchecboxes and the default width taken from Label3.
    ''' </summary>
    Private Sub btnInsertCheckBoxes_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim i As New frmregister
            i.ShowDialog()
        Else
            Dim w As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes","UCinsertcheckbox", Nothing) 'Width
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            If CTP_insertchecboxes IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_insertchecboxes)
            CTP_insertchecboxes = Globals.ThisAddIn.CustomTaskPanes.Add(New UCinsertcheckbox, " ")
            CTP_insertchecboxes.Visible = False
            ' Same fallback formula as the other panes: Label3 width plus one twenty-third of it,
            ' used only when the stored width is 0 or below.
            CTP_insertchecboxes.Width = IIf(w>0, w, UCinsertcheckbox.f.Label3.Width+UCinsertcheckbox.f.Label3.Width/23)
            CTP_insertchecboxes.DockPosition = CTP_dock_position
            CTP_insertchecboxes.Visible = True
            PaneChrome.Attach(CTP_insertchecboxes)
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End If
    End Sub

    ''' <summary>
    ''' Same steps for UCinsertoptionbuttons, kept in CTP_insertoptionbuttons.
    ''' </summary>
    Private Sub btnInsertOptionButtons_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim i As New frmregister
            i.ShowDialog()
        Else
            Dim w as Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes","UCinsertoptionbuttons", nothing) 'Width
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            If CTP_insertoptionbuttons IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_insertoptionbuttons)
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
    ''' Same pane steps, but the default width comes from Label1 of UCdeleterows instead of Label3.
    ''' The delete-columns, remove-spaces, remove-by-position, reverse-text and shading panes use
    ''' Label1 too.
    ''' </summary>
    Private Sub btndeleterows_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim i As New frmregister
            i.ShowDialog()
        Else
            Dim w As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes","UCdeleterows", nothing) 'Width
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            If CTP_delete_rows IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_delete_rows)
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
    ''' Same steps for the column pane. Its registry value and control are both named
    ''' UCdelete_columns, with an underscore unlike most neighbours.
    ''' </summary>
    Private Sub btncolumns_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim i As New frmregister
            i.ShowDialog()
        Else
            Dim w as Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes","UCdelete_columns", nothing) 'Width
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            If CTP_delete_columns IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_delete_columns)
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
    ''' Same steps for UCdeleteillustrations, sized from Label3 when no width is stored.
    ''' </summary>
    Private Sub btndeleteillustrations_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim i As New frmregister
            i.ShowDialog()
        Else
            Dim w as Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes","UCdeleteillustrations", nothing) 'Width
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            If CTP_deleteillustrations IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_deleteillustrations)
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
    ''' Strips the VBA code of the active workbook instead of opening a pane.
    ''' </summary>
    Private Sub btnRemoveallMacro_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim i As New frmregister
            i.ShowDialog()
        Else
            ' ActiveWorkbook is Nothing when no workbook is open, and RemoveAllMacros then returns
            ' at once.
            RemoveAllMacros(Globals.ThisAddIn.Application.ActiveWorkbook)
        End If
    End Sub

    ''' <summary>
    ''' objDocument is late-bound, so VBProject and its collections are resolved at run time. Excel
    ''' refuses access to VBProject unless access to the VBA project object model is allowed in its
    ''' settings, which is one way the count read below fails.
    ''' </summary>
    Private Sub RemoveAllMacros(objDocument As Object)
        'Description: This macro will delete all macros components in workbooks
        If objDocument Is Nothing Then Exit Sub
        Dim lCount As Long
        Dim lIndex As Long
        ' If this read fails, lCount keeps 0 and the protected-project message is shown.
        On Error Resume Next
        lCount = objDocument.VBProject.VBComponents.Count
        On Error GoTo 0
        ' Below 1 covers both a failed read and a project with no components. The message names
        ' the workbook, and nothing is removed.
        If lCount < 1 Then
            MsgBox(LocalizationService.T("The VB Project in ") & objDocument.Name & LocalizationService.T("workbook is either protected or has no components"), vbCritical + vbOKOnly, LocalizationService.T("Dose for Excel"))
        Else
            With objDocument.VBProject
                lCount = .VBComponents.Count
                ' Components are removed from the highest index down, so each removal leaves the
                ' indexes still to be visited unchanged. With 3 components, the order is 3, 2, 1;
                ' counting up would skip the component that shifts into a removed slot.
                Do While lCount >= 1
                    On Error Resume Next
                    ' Document modules, such as the workbook and sheet modules, cannot be removed.
                    ' The error is swallowed and the loop moves on, so those modules remain for
                    ' the second pass.
                    .VBComponents.Remove(objDocument.VBProject.VBComponents(lCount))
                    On Error GoTo 0
                    lCount -= 1
                Loop
            End With
            With objDocument.VBProject
                lCount = .VBComponents.Count
                Do While lCount >= 1
                    ' lIndex is reset to 1 before each read, so if CountOfLines fails, the delete
                    ' uses 1 and not the count left over from the previous module.
                    lIndex = 1
                    On Error Resume Next
                    lIndex = .VBComponents(lCount).CodeModule.CountOfLines
                    .VBComponents(lCount).CodeModule.DeleteLines(1, lIndex)
                    On Error GoTo 0
                    lCount -= 1
                Loop
            End With
            ' Reached after both passes whatever each removal or deletion did, since their errors
            ' were suppressed inside the loops.
            MsgBox(LocalizationService.T("Successfully remove all Macros from current workbook."), vbOKOnly + vbInformation, LocalizationService.T("Dose for Excel"))
        End If
    End Sub

    ''' <summary>
    ''' Same steps for UCremovespaces, sized from Label1 when no width is stored.
    ''' </summary>
    Private Sub btnremovespaces_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim i As New frmregister
            i.ShowDialog()
        Else
            Dim w as Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes","UCremovespaces", nothing) 'Width
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            If CTP_remove_spaces IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_remove_spaces)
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
    ''' Same steps for UCchangecase, sized from Label3 when no width is stored.
    ''' </summary>
    Private Sub btnchangecase_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim i As New frmregister
            i.ShowDialog()
        Else
            Dim w as Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes","UCchangecase", nothing) 'Width
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            If CTP_changecase IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_changecase)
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
    ''' Same steps for the pane whose registry value and control are both UCchars_numbers, sized
    ''' from Label3.
    ''' </summary>
    Private Sub btncharsnumbers_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim i As New frmregister
            i.ShowDialog()
        Else
            Dim w as Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes","UCchars_numbers", nothing) 'Width
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            If CTP_chars_numbers IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_chars_numbers)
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
    ''' Same steps for UCsplit, kept in CTP_split and sized from Label3.
    ''' </summary>
    Private Sub btnsplit_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim i As New frmregister
            i.ShowDialog()
        Else
            Dim w as Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes","UCsplit", nothing) 'Width
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            If CTP_split IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_split)
            CTP_split = Globals.ThisAddIn.CustomTaskPanes.Add(New UCsplit, " ")
            CTP_split.Visible = False
            CTP_split.Width = IIf(w>0, w, UCsplit.f.Label3.Width+UCsplit.f.Label3.Width/23)
            CTP_split.DockPosition = CTP_dock_position
            CTP_split.Visible = True
            PaneChrome.Attach(CTP_split)
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the delete-rows handler, using registry value UCremovebyposition.
    ''' </summary>
    Private Sub btnremovebyposition_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim i As New frmregister
            i.ShowDialog()
        Else
            Dim w as Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes","UCremovebyposition", nothing) 'Width
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            If CTP_remove_by_position IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_remove_by_position)
            CTP_remove_by_position = Globals.ThisAddIn.CustomTaskPanes.Add(New UCremovebyposition, " ")
            CTP_remove_by_position.Visible = False
            ' Example: with no stored width and a Label1 width of 184, the pane gets 184 + 8 =
            ' 192.
            CTP_remove_by_position.Width = IIf(w>0, w, UCremovebyposition.f.Label1.Width+UCremovebyposition.f.Label1.Width/23)
            CTP_remove_by_position.DockPosition = CTP_dock_position
            CTP_remove_by_position.Visible = True
            PaneChrome.Attach(CTP_remove_by_position)
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the delete-rows handler, using registry value UCreversetextorder.
    ''' </summary>
    Private Sub btnreversetextorder_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim i As New frmregister
            i.ShowDialog()
        Else
            Dim w as Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes","UCreversetextorder", nothing) 'Width
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            If CTP_reverse_text_order IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_reverse_text_order)
            CTP_reverse_text_order = Globals.ThisAddIn.CustomTaskPanes.Add(New UCreversetextorder, " ")
            CTP_reverse_text_order.Visible = False
            CTP_reverse_text_order.Width = IIf(w>0, w, UCreversetextorder.f.Label1.Width+UCreversetextorder.f.Label1.Width/23)
            CTP_reverse_text_order.DockPosition = CTP_dock_position
            CTP_reverse_text_order.Visible = True
            PaneChrome.Attach(CTP_reverse_text_order)
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the delete-rows handler, using registry value UCshadeeveryotherrow.
    ''' </summary>
    Private Sub btnShadeRowColumn_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim i As New frmregister
            i.ShowDialog()
        Else
            Dim w as Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes","UCshadeeveryotherrow", nothing) 'Width
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            If CTP_shadeeveryotherrow IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_shadeeveryotherrow)
            CTP_shadeeveryotherrow = Globals.ThisAddIn.CustomTaskPanes.Add(New UCshadeeveryotherrow, " ")
            CTP_shadeeveryotherrow.Visible = False
            CTP_shadeeveryotherrow.Width = IIf(w>0, w, UCshadeeveryotherrow.f.Label1.Width+UCshadeeveryotherrow.f.Label1.Width/23)
            CTP_shadeeveryotherrow.DockPosition = CTP_dock_position
            CTP_shadeeveryotherrow.Visible = True
            PaneChrome.Attach(CTP_shadeeveryotherrow)
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End If
    End Sub

    ''' <summary>
    ''' Duplicates opens the fuller duplicates pane (UCduplicatesformat), the same steps as the
    ''' neighbours, using registry value UCduplicatesformat.
    ''' </summary>
    Private Sub btncolorduplicates_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim i As New frmregister
            i.ShowDialog()
        Else
            Dim w as Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes","UCduplicatesformat", nothing) 'Width
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            If CTP_duplicatesformat IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_duplicatesformat)
            CTP_duplicatesformat = Globals.ThisAddIn.CustomTaskPanes.Add(New UCduplicatesformat, " ")
            CTP_duplicatesformat.Visible = False
            ' The fallback is read from Label3 of UCduplicatesformat.
            CTP_duplicatesformat.Width = IIf(w>0, w, UCduplicatesformat.f.Label3.Width+UCduplicatesformat.f.Label3.Width/23)
            CTP_duplicatesformat.DockPosition = CTP_dock_position
            CTP_duplicatesformat.Visible = True
            PaneChrome.Attach(CTP_duplicatesformat)
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the fill-blank-cells handler, using registry value UCconverthyperlinks.
    ''' </summary>
    Private Sub btnConvertHyperlinks_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim i As New frmregister
            i.ShowDialog()
        Else
            Dim w as Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes","UCconverthyperlinks", nothing) 'Width
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            If CTP_converthyperlinks IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_converthyperlinks)
            CTP_converthyperlinks = Globals.ThisAddIn.CustomTaskPanes.Add(New UCconverthyperlinks, " ")
            CTP_converthyperlinks.Visible = False
            ' The fallback is read from Label3 of UCconverthyperlinks, matching the
            ' fill-blank-cells handler it follows.
            CTP_converthyperlinks.Width = IIf(w>0, w, UCconverthyperlinks.f.Label3.Width+UCconverthyperlinks.f.Label3.Width/23)
            CTP_converthyperlinks.DockPosition = CTP_dock_position
            CTP_converthyperlinks.Visible = True
            PaneChrome.Attach(CTP_converthyperlinks)
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End If
    End Sub

    ''' <summary>
    ''' Writes the workbook's sheet names on a new first sheet, one a row, each a hyperlink to cell
    ''' A1 of its sheet.
    ''' </summary>
    Private Sub btnsheetsname_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim i As New frmregister
            i.ShowDialog()
        Else
            Dim wb As Excel.Workbook = Globals.ThisAddIn.Application.ActiveWorkbook
            ' Worksheets.Add with a sheet as its first argument inserts the new sheet before that
            ' sheet, so the list becomes the first worksheet and the active one.
            Dim list As Excel.Worksheet = wb.Worksheets.Add(wb.Worksheets(1))
            Dim r As Integer = 1
            ' The loop walks all worksheets, the new one included, and skips it by reference. r
            ' advances only for listed sheets, so the names fill column A from row 1 with no gap:
            ' sheets Data and Q1 Sales give A1 = Data and A2 = Q1 Sales.
            For Each sh As Excel.Worksheet In wb.Worksheets
                If sh IsNot list Then
                    Dim c As Excel.Range = list.Cells(r, 1)
                    ' The empty Address keeps the link inside the workbook. The SubAddress wraps
                    ' the name in single quotes so names with spaces still resolve, as in 'Q1
                    ' Sales'!A1, and the fifth argument is the text shown in the cell.
                    c.Hyperlinks.Add(c, "", "'" & sh.Name & "'!A1", , sh.Name)
                    r += 1
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same pane steps written with an early Exit Sub instead of an Else branch. The pane is kept
    ''' in CTP_insertbeforeafter and sized from Label3 of UCinsertbeforeafter.
    ''' </summary>
    Private Sub btnfillbeforeafter_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs)
        On Error Resume Next
        If Not reading_layout Then
            Dim frm As New frmregister
            frm.ShowDialog()
            Exit Sub
        End If
        Dim width As Integer
        ' width stays 0 when the value is missing or does not convert, which selects the
        ' label-based default.
        width = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCinsertbeforeafter", Nothing)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        If CTP_insertbeforeafter IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_insertbeforeafter)
        CTP_insertbeforeafter = Globals.ThisAddIn.CustomTaskPanes.Add _
               (New UCinsertbeforeafter(), " ")
        CTP_insertbeforeafter.Visible = False
        CTP_insertbeforeafter.Width = IIf(width > 0, width, UCinsertbeforeafter.f.Label3.Width + UCinsertbeforeafter.f.Label3.Width / 23)
        CTP_insertbeforeafter.DockPosition = CTP_dock_position
        CTP_insertbeforeafter.Visible = True
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault

    End Sub

    ''' <summary>
    ''' Deletes form-control check boxes on the active sheet whose top-left cell lies in the current
    ''' selection, after refusing selections of more than 50,000 cells.
    ''' </summary>
    Private Sub btnDeleteCheckBoxes_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim form As New frmregister
            form.ShowDialog()
            Exit Sub
        End If
        ' readValue2 holds the language setting from the DCMT key. It picks the message text below
        ' and is passed to ScanKeyboard on each pass of the loop.
        readValue2 = My.Computer.Registry.GetValue( _
    "HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", _
    "lang", Nothing)
        ' CLng on both counts keeps the product in Long: a whole-sheet selection is 1,048,576 ×
        ' 16,384 = 17,179,869,184 cells, beyond the Integer range. For a multi-area selection,
        ' Rows and Columns describe only the first area, so this is a first test and Cells.Count,
        ' taken over every area, decides.
        If CLng(Globals.ThisAddIn.Application.Selection.Rows.Count) * CLng(Globals.ThisAddIn.Application.Selection.Columns.Count) > 50000 Then
            ' Example: A1:J6000 is 10 × 6,000 = 60,000 cells in one area, so both tests pass and
            ' the handler stops with the message.
            If CLng(Globals.ThisAddIn.Application.Selection.cells.Count) > 50000 Then
                Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
                ' An empty or english setting and four named languages get fixed text. Every
                ' branch ends with Exit Sub, so an oversized selection never reaches the deletion
                ' loop.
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
                Else
                    ' The language buttons store a code ("en", "fr", ...): LocalizationService has it.
                    MsgBox(LocalizationService.T("Please select less than 50,000 cells."), MsgBoxStyle.Critical, "Dose for Excel")
                    Exit Sub
                End If
            End If
        End If
        ' The sheet and the selection are captured once, before the loop, and every check box is
        ' compared against that same range.
        Dim sh As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet
        Dim cb As Excel.CheckBox
        Dim u As Excel.Range = Globals.ThisAddIn.Application.Selection
        ' wnd's bar runs from 0 to the number of check boxes on the whole sheet, and advances once
        ' per box examined, whether or not that box is deleted.
        wnd.Show()
        wnd.ProgressBar1.Maximum = sh.CheckBoxes.count
        For Each cb In sh.CheckBoxes
            ' ScanKeyboard runs on each pass, and the loop stops as soon as get_out is True,
            ' leaving the remaining boxes in place.
            ScanKeyboard(readValue2)
            If get_out = True Then
                Exit For
            End If
            ' Only the top-left cell counts: a box whose corner is outside the selection stays
            ' even if the rest of it lies inside. Intersect returns Nothing when the two ranges
            ' share no cell.
            If Globals.ThisAddIn.Application.Intersect(cb.TopLeftCell, u) IsNot Nothing Then
                cb.Delete()
            End If
            wnd.ProgressBar1.Value += 1
            UpdatePBar()
        Next cb
        ' The window is hidden and the bar reset to 0 after every way out of the loop, including a
        ' stop through get_out, so the next run starts from an empty bar.
        wnd.Visible = False
        wnd.ProgressBar1.Value = 0
    End Sub

    ''' <summary>
    ''' Same checks and loop as the check-box handler, applied to the sheet's OptionButtons
    ''' collection; the loop variable keeps the name cb.
    ''' </summary>
    Private Sub btnDeleteOptionButtons_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim form As New frmregister
            form.ShowDialog()
            Exit Sub
        End If
        readValue2 = My.Computer.Registry.GetValue( _
    "HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", _
    "lang", Nothing)
        ' The same 50,000-cell test as for check boxes: the Long product of the first area's rows
        ' and columns, then the cell count over all areas.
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
                Else
                    ' The language buttons store a code ("en", "fr", ...): LocalizationService has it.
                    MsgBox(LocalizationService.T("Please select less than 50,000 cells."), MsgBoxStyle.Critical, "Dose for Excel")
                    Exit Sub
                End If
            End If
        End If
        Dim sh As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet
        Dim cb As Excel.OptionButton
        Dim u As Excel.Range = Globals.ThisAddIn.Application.Selection
        wnd.Show()
        ' The maximum counts every option button on the sheet, not only those inside the
        ' selection.
        wnd.ProgressBar1.Maximum = sh.OptionButtons.count
        For Each cb In sh.OptionButtons
            ScanKeyboard(readValue2)
            If get_out = True Then
                Exit For
            End If
            ' As with check boxes, a button is deleted only when its top-left cell falls inside
            ' the captured selection.
            If Globals.ThisAddIn.Application.Intersect(cb.TopLeftCell, u) IsNot Nothing Then
                cb.Delete()
            End If
            wnd.ProgressBar1.Value += 1
            UpdatePBar()
        Next cb
        wnd.Visible = False
        wnd.ProgressBar1.Value = 0
    End Sub

    ''' <summary>
    ''' Same pane steps for UCcountbycolor, written without PaneChrome.Attach. The registry default
    ''' here is vbNullString instead of Nothing, and either converts to 0 when the value is missing.
    ''' </summary>
    Private Sub btncountbycolor_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister
            f.ShowDialog()
        Else
            Dim v As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCcountbycolor", vbNullString)
            '  _____________________________________________________________________________________________________________________________
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            '  _____________________________________________________________________________________________________________________________
            If CTP_countbycolor IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_countbycolor)
            CTP_countbycolor = Globals.ThisAddIn.CustomTaskPanes.Add(New UCcountbycolor, " ")
            CTP_countbycolor.Visible = False
            ' The parentheses change nothing, since division binds tighter than addition; this is
            ' the same label width plus one twenty-third of it as in the other panes.
            CTP_countbycolor.Width = IIf(v > 0, v, UCcountbycolor.f.Label3.Width + (UCcountbycolor.f.Label3.Width / 23))
            CTP_countbycolor.DockPosition = CTP_dock_position
            CTP_countbycolor.Visible = True
            '  _____________________________________________________________________________________________________________________________
            Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
            '  _____________________________________________________________________________________________________________________________
        End If
    End Sub

    ''' <summary>
    ''' Same steps for the pane whose registry value and control are both UCwrite_out_amounts, sized
    ''' from Label3.
    ''' </summary>
    Private Sub btnwriteoutamounts_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister
            f.ShowDialog()
        Else
            Dim v As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCwrite_out_amounts", vbNullString)
            '  _____________________________________________________________________________________________________________________________
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            '  _____________________________________________________________________________________________________________________________
            If CTP_write_out_amounts IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_write_out_amounts)
            CTP_write_out_amounts = Globals.ThisAddIn.CustomTaskPanes.Add(New UCwrite_out_amounts, " ")
            CTP_write_out_amounts.Visible = False
            CTP_write_out_amounts.Width = IIf(v > 0, v, UCwrite_out_amounts.f.Label3.Width + (UCwrite_out_amounts.f.Label3.Width / 23))
            CTP_write_out_amounts.DockPosition = CTP_dock_position
            CTP_write_out_amounts.Visible = True
            '  _____________________________________________________________________________________________________________________________
            Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
            '  _____________________________________________________________________________________________________________________________
        End If
    End Sub

    ''' <summary>
    ''' Same steps for UCmerge, kept in CTP_merge and sized from Label3 when no width is stored.
    ''' </summary>
    Private Sub btnmerge_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister
            f.ShowDialog()
        Else
            Dim v As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCmerge", vbNullString)
            '  _____________________________________________________________________________________________________________________________
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            '  _____________________________________________________________________________________________________________________________
            If CTP_merge IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_merge)
            CTP_merge = Globals.ThisAddIn.CustomTaskPanes.Add(New UCmerge, " ")
            CTP_merge.Visible = False
            CTP_merge.Width = IIf(v > 0, v, UCmerge.f.Label3.Width + (UCmerge.f.Label3.Width / 23))
            CTP_merge.DockPosition = CTP_dock_position
            ' The pane of an earlier click was removed before this one was added.
            CTP_merge.Visible = True
            '  _____________________________________________________________________________________________________________________________
            Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
            '  _____________________________________________________________________________________________________________________________
        End If
    End Sub

    ''' <summary>
    ''' Same pane steps for UCcellformat, run inside a With block on the Excel Application so both
    ''' cursor changes use the short .Cursor form.
    ''' </summary>
    Private Sub btncellcolorsadd_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim myform As New frmregister
            myform.ShowDialog()
            Exit Sub
        End If

        ' winDimension is the saved width under the UCcellformat value, and 0 when that value is
        ' missing.
        Dim winDimension As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCcellformat", Nothing)
        With Globals.ThisAddIn.Application
            .Cursor = Excel.XlMousePointer.xlWait
            ' The pane of an earlier click is removed, and the new pane replaces it in CTP_cellformat.
            If CTP_cellformat IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_cellformat)
            CTP_cellformat = Globals.ThisAddIn.CustomTaskPanes.Add(New UCcellformat(), " ")
            CTP_cellformat.Visible = False
            ' Example: a saved width of 320 is used as it is; with none saved and a Label3 width
            ' of 253, the pane gets 253 + 11 = 264.
            CTP_cellformat.Width = IIf(winDimension > 0, winDimension, UCcellformat.f.Label3.Width + UCcellformat.f.Label3.Width / 23)
            CTP_cellformat.DockPosition = CTP_dock_position
            CTP_cellformat.Visible = True
            .Cursor = Excel.XlMousePointer.xlDefault
        End With
    End Sub
End Class
