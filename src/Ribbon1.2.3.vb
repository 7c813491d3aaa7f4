' Ribbon button handlers for an Excel add-in that either open a feature's custom task pane or
' strip macros from the active workbook. Every handler first checks reading_layout; when it is
' False, the frmregister dialog is shown modally and nothing else happens. The pane handlers share
' one pattern: read a saved width from the current user's registry under the Panes key, swap in a
' new pane kept in a shared CTP_ field, size and dock it while hidden, then show it, with Excel's
' wait cursor shown in between. The remove-macros handler passes the active workbook to
' RemoveAllMacros, which reads a language setting and reports its results in that language. Every
' handler runs under On Error Resume Next, so a failing step is passed over and the following
' steps still run.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Excel

Partial Public Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    ''' <summary>
    ''' Opens the insert-title-rows pane; the other pane buttons below follow the same steps and
    ''' differ only in the pane type, its registry value name, its CTP_ field and which label gives
    ''' the fallback width.
    ''' </summary>
    Private Sub btnInsertTitleRows_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)

        ' A failing step does not end the handler; it is skipped and the rest run, so the cursor
        ' reset at the end is still reached after a failure in between.
        On Error Resume Next

        ' reading_layout gates every feature in this class; when it is False the user only sees
        ' the frmregister dialog.
        If Not reading_layout Then

            Dim i As New frmregister
            ' ShowDialog is modal, so the handler returns only after the dialog closes, and no
            ' pane is created on this path.
            i.ShowDialog()

        Else

            ' A width saved under the UCinserttitlerows value is reused; when the value is missing
            ' GetValue gives Nothing, which converts to 0 and selects the fallback width below.
            Dim int_width As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCinserttitlerows", Nothing)

            Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlWait

            ' Each click replaces any earlier pane with a new one stored in CTP_inserttitlerows.
            If CTP_inserttitlerows IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_inserttitlerows)
            CTP_inserttitlerows = Globals.ThisAddIn.CustomTaskPanes.Add(New UCinserttitlerows, " ")
            ' Width and dock position are applied while the pane is hidden, so it first appears at
            ' its final size and side.
            CTP_inserttitlerows.Visible = False
            ' The fallback is Label3's width plus one twenty-third of it: a 230-wide label gives
            ' 230 + 10 = 240, a 100-wide one gives 104.35, which CInt rounds to 104. IIf evaluates
            ' both branches, so the fallback is computed even when a saved width is used.
            CTP_inserttitlerows.Width = CInt(IIf(int_width > 0, int_width, UCinserttitlerows.f.Label3.Width + (UCinserttitlerows.f.Label3.Width / 23)))
            ' CTP_dock_position is read by every pane handler, so all panes open on the same side.
            CTP_inserttitlerows.DockPosition = CTP_dock_position
            CTP_inserttitlerows.Visible = True

            Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlDefault

        End If

    End Sub

    Private Sub btnFillBlankCells_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)

        On Error Resume Next

        If Not reading_layout Then

            Dim i As New frmregister
            i.ShowDialog()

        Else

            ' The saved width for this pane lives under the UCfillblankcells value name.
            Dim int_width As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCfillblankcells", Nothing)

            Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlWait

            If CTP_fillblankcells IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_fillblankcells)
            CTP_fillblankcells = Globals.ThisAddIn.CustomTaskPanes.Add(New UCfillblankcells, " ")
            CTP_fillblankcells.Visible = False
            ' Same sizing rule as above, measured from Label3 reached via f on UCfillblankcells.
            CTP_fillblankcells.Width = CInt(IIf(int_width > 0, int_width, UCfillblankcells.f.Label3.Width + (UCfillblankcells.f.Label3.Width / 23)))
            CTP_fillblankcells.DockPosition = CTP_dock_position
            CTP_fillblankcells.Visible = True

            Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlDefault

        End If

    End Sub

    Private Sub btnInsertCheckBoxes_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)

        On Error Resume Next

        If Not reading_layout Then

            Dim i As New frmregister
            i.ShowDialog()

        Else

            ' The value name UCinsertcheckbox matches the control type, not the
            ' CTP_insertchecboxes field that holds the pane.
            Dim int_width As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCinsertcheckbox", Nothing)

            Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlWait

            If CTP_insertchecboxes IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_insertchecboxes)
            CTP_insertchecboxes = Globals.ThisAddIn.CustomTaskPanes.Add(New UCinsertcheckbox, " ")
            CTP_insertchecboxes.Visible = False
            CTP_insertchecboxes.Width = CInt(IIf(int_width > 0, int_width, UCinsertcheckbox.f.Label3.Width + (UCinsertcheckbox.f.Label3.Width / 23)))
            CTP_insertchecboxes.DockPosition = CTP_dock_position
            CTP_insertchecboxes.Visible = True

            Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlDefault

        End If

    End Sub

    Private Sub btnInsertOptionButtons_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)

        On Error Resume Next

        If Not reading_layout Then

            Dim i As New frmregister
            i.ShowDialog()

        Else

            ' Width is looked up under UCinsertoptionbuttons; a missing or zero value falls back
            ' to the label-based width.
            Dim int_width As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCinsertoptionbuttons", Nothing)

            Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlWait

            If CTP_insertoptionbuttons IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_insertoptionbuttons)
            CTP_insertoptionbuttons = Globals.ThisAddIn.CustomTaskPanes.Add(New UCinsertoptionbuttons, " ")
            CTP_insertoptionbuttons.Visible = False
            CTP_insertoptionbuttons.Width = CInt(IIf(int_width > 0, int_width, UCinsertoptionbuttons.f.Label3.Width + (UCinsertoptionbuttons.f.Label3.Width / 23)))
            CTP_insertoptionbuttons.DockPosition = CTP_dock_position
            CTP_insertoptionbuttons.Visible = True

            Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlDefault

        End If

    End Sub

    Private Sub btndeleterows_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)

        On Error Resume Next

        If Not reading_layout Then

            Dim i As New frmregister
            i.ShowDialog()

        Else

            Dim int_width As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCdeleterows", Nothing)

            Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlWait

            If CTP_delete_rows IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_delete_rows)
            CTP_delete_rows = Globals.ThisAddIn.CustomTaskPanes.Add(New UCdeleterows, " ")
            CTP_delete_rows.Visible = False
            ' This pane, the delete-columns pane and the remove-spaces pane take their fallback
            ' width from Label1 rather than Label3.
            CTP_delete_rows.Width = CInt(IIf(int_width > 0, int_width, UCdeleterows.f.Label1.Width + (UCdeleterows.f.Label1.Width / 23)))
            CTP_delete_rows.DockPosition = CTP_dock_position
            CTP_delete_rows.Visible = True

            Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlDefault

        End If

    End Sub

    Private Sub btncolumns_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)

        On Error Resume Next

        If Not reading_layout Then

            Dim i As New frmregister
            i.ShowDialog()

        Else

            ' The value name UCdelete_columns keeps the underscore of the control type name.
            Dim int_width As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCdelete_columns", Nothing)

            Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlWait

            If CTP_delete_columns IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_delete_columns)
            CTP_delete_columns = Globals.ThisAddIn.CustomTaskPanes.Add(New UCdelete_columns, " ")
            CTP_delete_columns.Visible = False
            CTP_delete_columns.Width = CInt(IIf(int_width > 0, int_width, UCdelete_columns.f.Label1.Width + (UCdelete_columns.f.Label1.Width / 23)))
            CTP_delete_columns.DockPosition = CTP_dock_position
            CTP_delete_columns.Visible = True

            Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlDefault

        End If


    End Sub

    Private Sub btndeleteillustrations_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)

        On Error Resume Next

        If Not reading_layout Then

            Dim i As New frmregister
            i.ShowDialog()

        Else

            Dim int_width As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCdeleteillustrations", Nothing)

            Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlWait

            If CTP_deleteillustrations IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_deleteillustrations)
            CTP_deleteillustrations = Globals.ThisAddIn.CustomTaskPanes.Add(New UCdeleteillustrations, " ")
            CTP_deleteillustrations.Visible = False
            ' Fallback width comes from Label3 of UCdeleteillustrations, by the same
            ' one-twenty-third rule.
            CTP_deleteillustrations.Width = CInt(IIf(int_width > 0, int_width, UCdeleteillustrations.f.Label3.Width + (UCdeleteillustrations.f.Label3.Width / 23)))
            CTP_deleteillustrations.DockPosition = CTP_dock_position
            CTP_deleteillustrations.Visible = True

            Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlDefault

        End If

    End Sub

    ''' <summary>
    ''' Macro removal needs no pane; it acts directly on whichever workbook is active at the moment
    ''' of the click.
    ''' </summary>
    Private Sub btnRemoveallMacro_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)

        On Error Resume Next

        If Not reading_layout Then

            Dim i As New frmregister
            i.ShowDialog()

        Else

            ' With no workbook open ActiveWorkbook is Nothing, and RemoveAllMacros returns at
            ' once.
            RemoveAllMacros(Globals.ThisAddIn.Application.ActiveWorkbook)

        End If

    End Sub

    ''' <summary>
    ''' objDocument is late bound, so VBProject and its members are resolved at run time; the method
    ''' first removes every component it can, then blanks the code of the components left, and
    ''' finally reports in the language read from the registry.
    ''' </summary>
    Private Sub RemoveAllMacros(ByVal objDocument As Object)

        ' The language setting is read before the Nothing check and kept in readValue2; "english"
        ' and an empty value both select English text.
        readValue2 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", Nothing)

        If objDocument Is Nothing Then Exit Sub

        ' declare all variables as long
        Dim I As Long
        Dim iLine As Long
        I = 0
        Dim lngDelLines As Long
        ' Reading VBProject can throw, for example when programmatic access to the VB project is
        ' not trusted. The error is skipped here, so I stays 0 and the message below is shown.
        On Error Resume Next
        I = objDocument.VBProject.VBComponents.Count
        On Error GoTo 0
        ' Each listed language shows its message and exits; for a language value not listed here
        ' no message is shown and execution continues into the removal steps.
        If I < 1 Then
            If readValue2 = "english" Or readValue2 = "" Then
                MsgBox("The VB Project in " & objDocument.Name & " workbook is either protected or has no components", MsgBoxStyle.Critical, "Dose for Excel")
                Exit Sub
            ElseIf readValue2 = "arabic" Then
                MsgBox("مشروع VB في " & objDocument.Name & " المصنف إما محمي أو لا يحتوي على مكونات", MsgBoxStyle.Critical, "جرعة للإكسل")
                Exit Sub
            ElseIf readValue2 = "german" Then
                MsgBox("Das VB Projekt in " & objDocument.Name & "Arbeitsmappe ist entweder geschützt oder enthält keine Komponenten", MsgBoxStyle.Critical, "Dosis für Excel")
                Exit Sub
            ElseIf readValue2 = "italian" Then
                MsgBox("Il progetto VB in " & objDocument.Name & " la cartella di lavoro è protetta o non ha componenti", MsgBoxStyle.Critical, "Dose per Excel")
                Exit Sub
            ElseIf readValue2 = "spanish" Then
                MsgBox("El Proyecto VB en " & objDocument.Name & " el libro de trabajo está protegido o no tiene componentes", MsgBoxStyle.Critical, "Dosis para Excel")
                Exit Sub
            End If
        End If
        With objDocument.VBProject
            I = .VBComponents.Count
            ' Delete all code modules 
            Do While I >= 1
                ' A component that refuses removal raises an error that is skipped here, so it
                ' stays in the project for the second pass.
                On Error Resume Next
                .VBComponents.Remove(objDocument.VBProject.VBComponents(I))
                On Error GoTo 0
                I = I - 1
            Loop
        End With
        With objDocument.VBProject
            ' Count is read again because the first pass may have removed components; only the
            ' remaining ones are visited.
            I = .VBComponents.Count
            ' Delete all procedures 
            Do While I >= 1
                iLine = 1

                On Error Resume Next
                With .VBComponents(I).CodeModule
                    lngDelLines = .CountOfLines
                End With

                .VBComponents(I).CodeModule.DeleteLines _
                (1, lngDelLines)
                ' Error skipping is switched off again after each component, so it covers only the
                ' reading and deleting of that one module.
                On Error GoTo 0
                I = I - 1
            Loop
        End With
        ' The success message follows both passes whatever errors were skipped in them, and again
        ' uses English for an empty language value.
        If readValue2 = "english" Or readValue2 = "" Then
            MsgBox("Successfully remove all Macros from current workbook.", MsgBoxStyle.Information, "Dose for Excel")
        ElseIf readValue2 = "arabic" Then
            MsgBox("تمت إزالة كافة وحدات الماكرو من المصنف الحالي بنجاح .", MsgBoxStyle.Information, "جرعة للإكسل")
        ElseIf readValue2 = "german" Then
            MsgBox("Entfernen Sie alle Makros erfolgreich aus der aktuellen Arbeitsmappe.", MsgBoxStyle.Information, "Dosis für Excel")
        ElseIf readValue2 = "italian" Then
            MsgBox("Rimuovere con successo tutte le macro dalla cartella di lavoro corrente.", MsgBoxStyle.Information, "Dose per Excel")
        ElseIf readValue2 = "spanish" Then
            MsgBox("Eliminar con éxito todas las macros del libro de trabajo actual.", MsgBoxStyle.Information, "Dosis para Excel")
        End If

    End Sub

    Private Sub btnremovespaces_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)

        On Error Resume Next

        If Not reading_layout Then

            Dim i As New frmregister
            i.ShowDialog()

        Else

            Dim int_width As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCremovespaces", Nothing)

            Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlWait

            If CTP_remove_spaces IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_remove_spaces)
            CTP_remove_spaces = Globals.ThisAddIn.CustomTaskPanes.Add(New UCremovespaces, " ")
            CTP_remove_spaces.Visible = False
            ' Fallback width is Label1 of UCremovespaces plus one twenty-third of it, used when no
            ' positive width is saved under UCremovespaces.
            CTP_remove_spaces.Width = CInt(IIf(int_width > 0, int_width, UCremovespaces.f.Label1.Width + (UCremovespaces.f.Label1.Width / 23)))
            CTP_remove_spaces.DockPosition = CTP_dock_position
            CTP_remove_spaces.Visible = True

            ' Reached even if a pane step failed, because errors in this handler are skipped
            ' rather than ending it.
            Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlDefault

        End If

    End Sub

End Class
