Imports System.Windows.Forms
Imports System.Drawing
Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.Management

Partial Public Class Ribbon1
    Inherits RibbonBase

#Region "Excel"



    Private Sub btnDeleteCheckBoxes_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        ' Until registration, the register form is shown and nothing else in the command runs.
        If reading_layout = False Then
            Dim form As New frmregister
            form.ShowDialog()
            Exit Sub
        End If
        ' A missing registry value returns Nothing, which compares equal to "" in VB, so the
        ' English message is used.
        readValue2 = My.Computer.Registry.GetValue( _
    "HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", _
    "lang", Nothing)
        ' CLng keeps the rows-times-columns product from overflowing Integer. The cell count is
        ' read only when that product exceeds 50,000. For example, 300 rows × 200 columns = 60,000
        ' goes on to the second check.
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
        Dim sh As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet
        Dim cb As Excel.CheckBox
        Dim u As Excel.Range = Globals.ThisAddIn.Application.Selection
        wnd.Show()
        ' The maximum is every check box on the sheet, not just those in the selection, because
        ' the loop visits them all.
        wnd.ProgressBar1.Maximum = sh.CheckBoxes.count
        For Each cb In sh.CheckBoxes
            ScanKeyboard(readValue2)
            ' Stopping early keeps any deletions already made. The bar is then hidden and reset as
            ' usual.
            If get_out = True Then
                Exit For
            End If
            ' Only the top-left cell decides. A box that overlaps the selection but starts outside
            ' it is kept.
            If Globals.ThisAddIn.Application.Intersect(cb.TopLeftCell, u) IsNot Nothing Then
                cb.Delete()
            End If
            wnd.ProgressBar1.Value += 1
            UpdatePBar()
        Next cb
        ' wnd is a shared field, so the bar is reset to zero for the next command.
        wnd.Visible = False
        wnd.ProgressBar1.Value = 0
    End Sub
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
        Dim sh As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet
        Dim cb As Excel.OptionButton
        Dim u As Excel.Range = Globals.ThisAddIn.Application.Selection
        wnd.Show()
        ' The maximum counts every option button on the sheet, matching the loop below.
        wnd.ProgressBar1.Maximum = sh.OptionButtons.count
        For Each cb In sh.OptionButtons
            ScanKeyboard(readValue2)
            If get_out = True Then
                Exit For
            End If
            ' As with check boxes, only the top-left cell decides whether a button is deleted.
            If Globals.ThisAddIn.Application.Intersect(cb.TopLeftCell, u) IsNot Nothing Then
                cb.Delete()
            End If
            wnd.ProgressBar1.Value += 1
            UpdatePBar()
        Next cb
        wnd.Visible = False
        wnd.ProgressBar1.Value = 0
    End Sub

    Private Sub btnRemoveallMacro_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)

        On Error Resume Next
        If reading_layout = False Then
            Dim form As New frmregister
            form.ShowDialog()
            Exit Sub
        End If
        RemoveAllMacros(Globals.ThisAddIn.Application.ActiveWorkbook)
    End Sub
    Private Sub RemoveAllMacros(ByVal objDocument As Object)
        readValue2 = My.Computer.Registry.GetValue( _
    "HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", _
    "lang", Nothing)

        'This function removes all macros from the given document
        Dim lngCounter As Long
        Dim lngCountLines As Long

        If objDocument Is Nothing Then Exit Sub

        lngCounter = 0

        lngCounter = objDocument.VBProject.VBComponents.Count

        On Error GoTo 0

        ' A count of zero stops here with a message, and nothing is removed.
        If lngCounter < 1 Then
            If readValue2 = "english" Or readValue2 = "" Then
                MsgBox("The VB Project in " & objDocument.Name & " workbook is either protected or has no components", MsgBoxStyle.Critical, "Dose for Excel")
                Exit Sub
            ElseIf readValue2 = "arabic" Then
                MsgBox("مشروع VB في " & objDocument.Name & " المصنف إما محمي أو لا يحتوي على مكونات", MsgBoxStyle.Critical, "جرعة للإكسل")
                Exit Sub
            ElseIf readValue2 = "german" Then
                MsgBox("Das VB Projekt in " & objDocument.Name & " Arbeitsmappe ist entweder geschützt oder enthält keine Komponenten", MsgBoxStyle.Critical, "Dosis für Excel")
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
            lngCounter = .VBComponents.Count

            ' Removal runs from the last index down, so removing a component never shifts the ones
            ' still to visit.
            Do While lngCounter >= 1
                ' Document modules such as sheets and ThisWorkbook cannot be removed. The error is
                ' ignored per component so the loop goes on.
                On Error Resume Next
                .VBComponents.Remove(objDocument.VBProject.VBComponents(lngCounter))
                On Error GoTo 0
                lngCounter = lngCounter - 1
            Loop
        End With
        ' The components left after removal are emptied line by line instead.
        With objDocument.VBProject
            lngCounter = .VBComponents.Count
            Do While lngCounter >= 1

                ' This starts at 1 so that DeleteLines still gets a count if CountOfLines cannot
                ' be read.
                lngCountLines = 1
                On Error Resume Next
                lngCountLines = .VBComponents(lngCounter).CodeModule.CountOfLines
                .VBComponents(lngCounter).CodeModule.DeleteLines(1, lngCountLines)
                On Error GoTo 0
                lngCounter = lngCounter - 1
            Loop
        End With

        If readValue2 = "english" Or readValue2 = "" Then
            MsgBox("Successfully remove all Macros from current workbook.", MsgBoxStyle.Information, "Dose for Excel")
            Exit Sub
        ElseIf readValue2 = "arabic" Then
            MsgBox("تمت إزالة كافة وحدات الماكرو من المصنف الحالي بنجاح .", MsgBoxStyle.Information, "جرعة للإكسل")
            Exit Sub
        ElseIf readValue2 = "german" Then
            MsgBox("Entfernen Sie alle Makros erfolgreich aus der aktuellen Arbeitsmappe.", MsgBoxStyle.Information, "Dosis für Excel")
            Exit Sub
        ElseIf readValue2 = "italian" Then
            MsgBox("Rimuovere con successo tutte le macro dalla cartella di lavoro corrente.", MsgBoxStyle.Information, "Dose per Excel")
            Exit Sub
        ElseIf readValue2 = "spanish" Then
            MsgBox("Eliminar con éxito todas las macros del libro de trabajo actual.", MsgBoxStyle.Information, "Dosis para Excel")
            Exit Sub
        End If
    End Sub

    Private Sub btnremovespaces_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim form As New frmregister
            form.ShowDialog()
            Exit Sub
        End If
        Dim cstm_width As Integer
        ' A missing value converts to 0, which selects the default width below.
        cstm_width = My.Computer.Registry.GetValue( _
"HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", _
"UCremovespaces", Nothing)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        ' Each click adds a new pane, and CTP_remove_spaces then refers to the newest one.
        CTP_remove_spaces = Globals.ThisAddIn.CustomTaskPanes.Add(New UCremovespaces, " ")
        ' The pane stays hidden while its width and dock position are set. It is shown only after
        ' both are in place.
        CTP_remove_spaces.Visible = False
        ' A stored positive width wins. Otherwise the width is the label width plus 1/23 of it;
        ' for example, a label of 230 gives 230 + 10 = 240.
        CTP_remove_spaces.Width = IIf(cstm_width > 0, cstm_width, (UCremovespaces.f.Label1.Width + (UCremovespaces.f.Label1.Width / 23)))
        CTP_remove_spaces.DockPosition = CTP_dock_position
        CTP_remove_spaces.Visible = True
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub

    Private Sub btnchangecase_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim form As New frmregister
            form.ShowDialog()
            Exit Sub
        End If
        Dim cstm_width As Integer
        cstm_width = My.Computer.Registry.GetValue( _
"HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", _
"UCchangecase", Nothing)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        ' Each click adds a new pane, and CTP_changecase then refers to the newest one.
        CTP_changecase = Globals.ThisAddIn.CustomTaskPanes.Add(New UCchangecase, " ")
        CTP_changecase.Visible = False
        ' This uses the same sizing rule as the remove-spaces pane, based on Label3.
        CTP_changecase.Width = IIf(cstm_width > 0, cstm_width, (UCchangecase.f.Label3.Width + (UCchangecase.f.Label3.Width / 23)))
        CTP_changecase.DockPosition = CTP_dock_position
        CTP_changecase.Visible = True
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub
#End Region


End Class
