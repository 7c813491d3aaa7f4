' Ribbon button handlers for an Excel add-in. Each handler first checks the shared flag
' reading_layout; when it is False, the handler shows the frmregister dialog modally and does
' nothing else. Most buttons then open a custom task pane. Any pane already held in that button's
' CTP_ field is removed, and a new instance of the matching user control is added. The new pane
' gets the width saved under its name in the registry Panes key, or a width derived from a label,
' is docked at the shared CTP_dock_position, and is shown. The macro button instead passes the
' active workbook to RemoveAllMacros, which deletes VBA components and code and reports in the
' language read from the registry.
Imports Microsoft.Office.Tools.Ribbon
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class Ribbon1
    Inherits RibbonBase

    Private Sub btnInsertTitleRows_Click(sender As Object, e As RibbonControlEventArgs)
        ' A runtime error in this handler, including one raised inside a registry or task pane
        ' call, moves on to the next statement instead of stopping the handler.
        On Error Resume Next
        If reading_layout = False Then
            Dim vregister As New frmregister
            vregister.ShowDialog()
            Exit Sub
        End If

        Dim lastwidth As Integer
        ' A missing registry value comes back as Nothing, which converts to 0 in this Integer, so
        ' the fallback width below is used; the value name is the user control's type name.
        lastwidth = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCinserttitlerows", Nothing)

        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        ' Removing the pane still held in CTP_inserttitlerows keeps a single pane of this kind
        ' instead of adding another one on every click.
        If CTP_inserttitlerows IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_inserttitlerows)
        CTP_inserttitlerows = Globals.ThisAddIn.CustomTaskPanes.Add(New UCinserttitlerows, " ")
        ' The pane stays hidden while its width and dock position are set, and becomes visible
        ' only after both are applied.
        CTP_inserttitlerows.Visible = False
        ' The fallback width is the label width plus a 1/23 margin: a 230-wide label gives 230 +
        ' 10 = 240, and a 100-wide label gives 104.35, stored as 104. IIf evaluates both
        ' arguments, so the label is read even when a saved width exists.
        CTP_inserttitlerows.Width = IIf(lastwidth > 0, lastwidth, UCinserttitlerows.f.Label3.Width + UCinserttitlerows.f.Label3.Width / 23)
        CTP_inserttitlerows.DockPosition = CTP_dock_position
        CTP_inserttitlerows.Visible = True
        ' Restores the normal cursor after the wait cursor set before the pane work.
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub

    Private Sub btnFillBlankCells_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim vregister As New frmregister
            vregister.ShowDialog()
            Exit Sub
        End If

        Dim lastwidth As Integer
        ' Same saved-width lookup as the other panes, keyed by UCfillblankcells; an absent value
        ' falls back to the label-based width.
        lastwidth = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCfillblankcells", Nothing)

        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        ' Drops the pane from the previous click before a fresh UCfillblankcells pane replaces it
        ' in CTP_fillblankcells.
        If CTP_fillblankcells IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_fillblankcells)
        CTP_fillblankcells = Globals.ThisAddIn.CustomTaskPanes.Add(New UCfillblankcells, " ")
        CTP_fillblankcells.Visible = False
        CTP_fillblankcells.Width = IIf(lastwidth > 0, lastwidth, UCfillblankcells.f.Label3.Width + UCfillblankcells.f.Label3.Width / 23)
        CTP_fillblankcells.DockPosition = CTP_dock_position
        CTP_fillblankcells.Visible = True
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub

    Private Sub btnInsertCheckBoxes_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim vregister As New frmregister
            vregister.ShowDialog()
            Exit Sub
        End If

        Dim lastwidth As Integer
        lastwidth = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCinsertcheckbox", Nothing)

        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        ' The field CTP_insertchecboxes holds the pane for UCinsertcheckbox; it is removed and
        ' reassigned on each click.
        If CTP_insertchecboxes IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_insertchecboxes)
        CTP_insertchecboxes = Globals.ThisAddIn.CustomTaskPanes.Add(New UCinsertcheckbox, " ")
        CTP_insertchecboxes.Visible = False
        CTP_insertchecboxes.Width = IIf(lastwidth > 0, lastwidth, UCinsertcheckbox.f.Label3.Width + UCinsertcheckbox.f.Label3.Width / 23)
        CTP_insertchecboxes.DockPosition = CTP_dock_position
        CTP_insertchecboxes.Visible = True
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub

    Private Sub btnInsertOptionButtons_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim vregister As New frmregister
            vregister.ShowDialog()
            Exit Sub
        End If

        Dim lastwidth As Integer
        lastwidth = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCinsertoptionbuttons", Nothing)

        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        If CTP_insertoptionbuttons IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_insertoptionbuttons)
        CTP_insertoptionbuttons = Globals.ThisAddIn.CustomTaskPanes.Add(New UCinsertoptionbuttons, " ")
        CTP_insertoptionbuttons.Visible = False
        ' Fallback width uses Label3 plus one twenty-third of its width, as in the other
        ' Label3-based panes.
        CTP_insertoptionbuttons.Width = IIf(lastwidth > 0, lastwidth, UCinsertoptionbuttons.f.Label3.Width + UCinsertoptionbuttons.f.Label3.Width / 23)
        CTP_insertoptionbuttons.DockPosition = CTP_dock_position
        CTP_insertoptionbuttons.Visible = True
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub

    Private Sub btndeleterows_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim vregister As New frmregister
            vregister.ShowDialog()
            Exit Sub
        End If

        Dim lastwidth As Integer
        lastwidth = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCdeleterows", Nothing)

        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        If CTP_delete_rows IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_delete_rows)
        CTP_delete_rows = Globals.ThisAddIn.CustomTaskPanes.Add(New UCdeleterows, " ")
        CTP_delete_rows.Visible = False
        ' This pane bases its fallback width on Label1 rather than Label3, with the same label
        ' plus 1/23 rule.
        CTP_delete_rows.Width = IIf(lastwidth > 0, lastwidth, UCdeleterows.f.Label1.Width + UCdeleterows.f.Label1.Width / 23)
        CTP_delete_rows.DockPosition = CTP_dock_position
        CTP_delete_rows.Visible = True
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub

    Private Sub btncolumns_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim vregister As New frmregister
            vregister.ShowDialog()
            Exit Sub
        End If

        Dim lastwidth As Integer
        lastwidth = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCdelete_columns", Nothing)

        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        If CTP_delete_columns IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_delete_columns)
        CTP_delete_columns = Globals.ThisAddIn.CustomTaskPanes.Add(New UCdelete_columns, " ")
        CTP_delete_columns.Visible = False
        ' As in the delete-rows pane, the fallback width is based on Label1.
        CTP_delete_columns.Width = IIf(lastwidth > 0, lastwidth, UCdelete_columns.f.Label1.Width + UCdelete_columns.f.Label1.Width / 23)
        CTP_delete_columns.DockPosition = CTP_dock_position
        CTP_delete_columns.Visible = True
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub

    Private Sub btndeleteillustrations_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim vregister As New frmregister
            vregister.ShowDialog()
            Exit Sub
        End If

        Dim lastwidth As Integer
        lastwidth = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCdeleteillustrations", Nothing)

        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        If CTP_deleteillustrations IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_deleteillustrations)
        CTP_deleteillustrations = Globals.ThisAddIn.CustomTaskPanes.Add(New UCdeleteillustrations, " ")
        CTP_deleteillustrations.Visible = False
        ' Saved width wins when positive; otherwise the width is derived from Label3 of
        ' UCdeleteillustrations.
        CTP_deleteillustrations.Width = IIf(lastwidth > 0, lastwidth, UCdeleteillustrations.f.Label3.Width + UCdeleteillustrations.f.Label3.Width / 23)
        CTP_deleteillustrations.DockPosition = CTP_dock_position
        CTP_deleteillustrations.Visible = True
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub

    Private Sub btnRemoveallMacro_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim vregister As New frmregister
            vregister.ShowDialog()
            Exit Sub
        End If

        ' ActiveWorkbook is Nothing when no workbook is open, and RemoveAllMacros then exits early
        ' without a message.
        RemoveAllMacros(Globals.ThisAddIn.Application.ActiveWorkbook)
    End Sub

    ''' <summary>
    ''' Empties the VBA project of the given workbook in two passes: it first removes components,
    ''' then deletes every code line from the components that remain, and finally shows a success
    ''' message.
    ''' </summary>
    Private Sub RemoveAllMacros(ByVal objDocument As Object)
        ' Loads the language code into the shared readValue2 that selects the message text.
        ' Nothing compares equal to an empty string in VB, so an unset value selects English, as
        ' does any value longer than three characters.
        readValue2 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", Nothing)

        'clear all VBA remove components
        If objDocument Is Nothing Then Exit Sub

        ' Reading VBProject can raise, for example when programmatic access to the VBA project is
        ' not allowed. No handler is active in this method yet, so the exception leaves it and is
        ' absorbed by the caller's On Error Resume Next without a message.
        Dim nVBComponentsCount As Long = 0
        nVBComponentsCount = objDocument.VBProject.VBComponents.Count
        ' From here errors raise, except inside the narrower On Error Resume Next blocks in the
        ' loops.
        On Error GoTo 0
        ' A count below one is reported as a protected or empty project and ends the method before
        ' any deletion.
        If nVBComponentsCount < 1 Then
            If readValue2 = "en" Or readValue2 = "" Or Len(readValue2) > 3 Then
                MsgBox("The VB Project in " & objDocument.Name & " workbook is either protected or has no components", vbCritical + vbOKOnly, "Dose for Excel")
                Exit Sub
            ElseIf readValue2 = "ar" Then
                MsgBox("مشروع VB في " & objDocument.Name & " المصنف إما محمي أو لا يحتوي على مكونات", vbCritical + vbOKOnly, "جرعة للإكسل")
                Exit Sub
            ElseIf readValue2 = "de" Then
                MsgBox("Das VB Projekt in " & objDocument.Name & "Arbeitsmappe ist entweder geschützt oder enthält keine Komponenten", vbCritical + vbOKOnly, "Dosis für Excel")
                Exit Sub
            ElseIf readValue2 = "it" Then
                MsgBox("Il progetto VB in " & objDocument.Name & " la cartella di lavoro è protetta o non ha componenti", vbCritical + vbOKOnly, "Dose per Excel")
                Exit Sub
            ElseIf readValue2 = "es" Then
                MsgBox("El Proyecto VB en " & objDocument.Name & " el libro de trabajo está protegido o no tiene componentes", vbCritical + vbOKOnly, "Dosis para Excel")
                Exit Sub
            End If
        End If
        Dim nCodeLines As Long

        'Delete all modules from the attached VBA project
        With objDocument.VBProject
            ' Removal runs from the highest index down to 1, so removing an item never shifts the
            ' indices still to be visited. A failed Remove is skipped, which leaves in place
            ' components Excel does not allow removing, such as workbook and sheet document
            ' modules.
            nVBComponentsCount = .VBComponents.Count
            Do While nVBComponentsCount >= 1
                On Error Resume Next
                .VBComponents.Remove(objDocument.VBProject.VBComponents(nVBComponentsCount))
                On Error GoTo 0
                nVBComponentsCount = nVBComponentsCount - 1
            Loop
        End With

        'Delete all lines of code from all VBA modules
        With objDocument.VBProject
            ' The count is read again because the first pass shrank the collection; the components
            ' left are emptied line by line instead of removed.
            nVBComponentsCount = .VBComponents.Count

            Do While nVBComponentsCount >= 1
                ' Preset to 1 so DeleteLines still has a count if reading CountOfLines fails;
                ' errors from either call are ignored for that component only.
                nCodeLines = 1
                On Error Resume Next
                nCodeLines = .VBComponents(nVBComponentsCount).CodeModule.CountOfLines
                .VBComponents(nVBComponentsCount).CodeModule.DeleteLines(1, nCodeLines)
                On Error GoTo 0
                nVBComponentsCount = nVBComponentsCount - 1
            Loop
        End With

        ' The success message uses the same language choice as the earlier error message.
        If readValue2 = "en" Or readValue2 = "" Or Len(readValue2) > 3 Then
            MsgBox("Successfully remove all Macros from current workbook.", vbInformation + vbOKOnly, "Dose for Excel")
        ElseIf readValue2 = "ar" Then
            MsgBox("تمت إزالة كافة وحدات الماكرو من المصنف الحالي بنجاح .", vbInformation + vbOKOnly, "جرعة للإكسل")
        ElseIf readValue2 = "de" Then
            MsgBox("Entfernen Sie alle Makros erfolgreich aus der aktuellen Arbeitsmappe.", vbInformation + vbOKOnly, "Dosis für Excel")
        ElseIf readValue2 = "it" Then
            MsgBox("Rimuovere con successo tutte le macro dalla cartella di lavoro corrente.", vbInformation + vbOKOnly, "Dose per Excel")
        ElseIf readValue2 = "es" Then
            MsgBox("Eliminar con éxito todas las macros del libro de trabajo actual.", vbInformation + vbOKOnly, "Dosis para Excel")
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Opens the remove-spaces pane in the same way as the other pane buttons, after the same
    ''' registration check.
    ''' </summary>
    Private Sub btnremovespaces_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim vregister As New frmregister
            vregister.ShowDialog()
            Exit Sub
        End If

        Dim lastwidth As Integer
        lastwidth = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCremovespaces", Nothing)

        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        ' The previous UCremovespaces pane, if any, is removed so that CTP_remove_spaces refers
        ' only to the new one.
        If CTP_remove_spaces IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_remove_spaces)
        CTP_remove_spaces = Globals.ThisAddIn.CustomTaskPanes.Add(New UCremovespaces, " ")
        CTP_remove_spaces.Visible = False
        ' Like the other delete panes, the fallback width comes from Label1 plus one twenty-third
        ' of it.
        CTP_remove_spaces.Width = IIf(lastwidth > 0, lastwidth, UCremovespaces.f.Label1.Width + UCremovespaces.f.Label1.Width / 23)
        CTP_remove_spaces.DockPosition = CTP_dock_position
        CTP_remove_spaces.Visible = True
        ' The cursor reset runs even after an earlier failed step, because On Error Resume Next
        ' continues past it.
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub
End Class
