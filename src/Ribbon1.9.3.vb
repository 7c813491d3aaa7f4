' Provides Excel ribbon handlers: one strips every VBA component and code line it can from the
' active workbook, and two open custom task panes for removing spaces and changing case. Each
' handler first checks reading_layout and, when it is False, shows the frmregister dialog modally
' instead of running. Settings are read from the current user's registry under the DFE key: the
' language used for message boxes and any saved pane widths. The panes are held in the shared
' fields CTP_remove_spaces and CTP_changecase and docked at CTP_dock_position.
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




    Private Sub btnRemoveallMacro_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)

        ' Errors are suppressed here, so a failure inside RemoveAllMacros does not reach the
        ' ribbon.
        On Error Resume Next
        If reading_layout = False Then
            Dim form As New frmregister
            form.ShowDialog()
            Exit Sub
        End If
        RemoveAllMacros(Globals.ThisAddIn.Application.ActiveWorkbook)
    End Sub
    Private Sub RemoveAllMacros(ByVal objDocument As Object)
        ' The language is read on every call and decides which translation of each message box is
        ' shown.
        readValue2 = My.Computer.Registry.GetValue( _
    "HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", _
    "lang", Nothing)

        'This function removes all macros from the given document
        Dim lngCounter As Long
        Dim lngCountLines As Long

        If objDocument Is Nothing Then Exit Sub

        lngCounter = 0

        On Error Resume Next
        ' If reading the VBProject fails, the error is ignored and lngCounter stays 0, so the
        ' protected-or-empty message below is shown.
        lngCounter = objDocument.VBProject.VBComponents.Count

        ' Normal error handling is restored so only the marked steps below are allowed to fail
        ' silently.
        On Error GoTo 0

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

            ' Counting down from the highest index keeps the lower indexes valid after each
            ' removal: with 3 components, it removes 3, then 2, then 1.
            Do While lngCounter >= 1
                On Error Resume Next
                ' The workbook and sheet document modules cannot be removed, so their error is
                ' ignored and they are left for the second pass.
                .VBComponents.Remove(objDocument.VBProject.VBComponents(lngCounter))
                On Error GoTo 0
                lngCounter = lngCounter - 1
            Loop
        End With
        ' The second pass empties the code of every component that is still present after the
        ' removal loop.
        With objDocument.VBProject
            lngCounter = .VBComponents.Count
            Do While lngCounter >= 1

                ' If CountOfLines cannot be read, the default of 1 is kept for the delete call.
                lngCountLines = 1
                On Error Resume Next
                lngCountLines = .VBComponents(lngCounter).CodeModule.CountOfLines
                ' DeleteLines is also inside the suppressed block, so a component whose lines
                ' cannot be deleted is skipped.
                .VBComponents(lngCounter).CodeModule.DeleteLines(1, lngCountLines)
                On Error GoTo 0
                lngCounter = lngCounter - 1
            Loop
        End With

        ' The success message is shown in the same language chosen at the start.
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
        ' A missing value comes back as Nothing and converts to 0, which makes the width fall back
        ' to the label-based size.
        cstm_width = My.Computer.Registry.GetValue( _
"HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", _
"UCremovespaces", Nothing)
        ' The wait cursor covers creating and sizing the pane and is reset at the end of the
        ' handler.
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        ' Any earlier pane is removed before a new one is added, so CTP_remove_spaces refers to the only one.
        If CTP_remove_spaces IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_remove_spaces)
        CTP_remove_spaces = Globals.ThisAddIn.CustomTaskPanes.Add(New UCremovespaces, " ")
        ' The pane stays hidden while its width and dock position are set and is shown only
        ' afterwards.
        CTP_remove_spaces.Visible = False
        ' The saved width wins when it is positive; otherwise the width is Label1.Width plus a
        ' 23rd of it, so a label 230 wide gives 240.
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
        ' Any earlier pane is removed before a new one is added, so CTP_changecase refers to the only one.
        If CTP_changecase IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_changecase)
        CTP_changecase = Globals.ThisAddIn.CustomTaskPanes.Add(New UCchangecase, " ")
        CTP_changecase.Visible = False
        ' This uses the same width rule, based on Label3 of UCchangecase.
        CTP_changecase.Width = IIf(cstm_width > 0, cstm_width, (UCchangecase.f.Label3.Width + (UCchangecase.f.Label3.Width / 23)))
        CTP_changecase.DockPosition = CTP_dock_position
        CTP_changecase.Visible = True
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub
#End Region


End Class
