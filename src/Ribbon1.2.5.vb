' Ribbon button handlers that delete the worksheet check boxes or option buttons sitting inside
' the current selection, or remove macros from the active workbook. Each handler first tests the
' shared reading_layout flag and shows the frmregister dialog instead of working when it is False.
' The two delete handlers read a language value from the registry to pick their message text and
' refuse very large selections. They then walk the sheet's controls while driving the shared wnd
' progress bar. Before each control they call ScanKeyboard and stop early once get_out becomes
' True.
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Interop
Imports System.Windows
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic

Partial Public Class Ribbon1
    Inherits RibbonBase

    ''' <summary>
    ''' Runs under On Error Resume Next, so a failing statement is skipped and the handler goes on
    ''' with the next line rather than raising.
    ''' </summary>
    Private Sub btnDeleteCheckBoxes_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim frm_register As New frmregister
            frm_register.ShowDialog()
        Else
            ' The language value picks which translation of the size warning is shown; a missing
            ' value reads as an empty string and falls to English.
            readValue2 = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", Nothing))
            ' The first branch is deliberately empty, so a selection whose rows times columns is
            ' 50,000 or less passes straight through. Only when that product is larger is the real
            ' cell count checked; for example, 300 rows by 200 columns gives 60,000 and shows the
            ' warning.
            If CLng(Globals.ThisAddIn.Application.Selection.Rows.Count) * CLng(Globals.ThisAddIn.Application.Selection.Columns.Count) <= 50000 Then
            ElseIf CLng(Globals.ThisAddIn.Application.Selection.cells.Count) > 50000 Then
                Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
                ' Each recognised language shows its message and leaves the handler; a value
                ' outside these five shows nothing and carries on to the deletion.
                If readValue2 = "english" Or readValue2 = "" Then
                    MsgBox("Please select less than 50,000 cells.", vbCritical + vbOKOnly, "Dose for Excel")
                    Exit Sub
                ElseIf readValue2 = "arabic" Then
                    MsgBox("يرجى تحديد أقل من 50,000 خلية.", vbCritical + vbOKOnly, "جرعة للإكسل")
                    Exit Sub
                ElseIf readValue2 = "german" Then
                    MsgBox("Bitte wählen Sie weniger als 50,000 Zellen.", vbCritical + vbOKOnly, "Dosis für Excel")
                    Exit Sub
                ElseIf readValue2 = "italian" Then
                    MsgBox("Si prega di selezionare meno di 50,000 cellule.", vbCritical + vbOKOnly, "Dose per Excel")
                    Exit Sub
                ElseIf readValue2 = "spanish" Then
                    MsgBox("Por favor seleccione menos de 50,000 Células.", vbCritical + vbOKOnly, "Dosis para Excel")
                    Exit Sub
                End If
            End If
            Dim Sheet As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet
            Dim SelectionRange As Excel.Range = Globals.ThisAddIn.Application.Selection
            ' A Nothing selection ends the handler before the progress window appears.
            If SelectionRange Is Nothing Then Exit Sub
            wnd.Show()
            ' The maximum is the sheet's whole check box count, not the number inside the
            ' selection, because the bar advances once per control visited.
            wnd.ProgressBar1.Maximum = Sheet.CheckBoxes().count
            For Each cb As Excel.CheckBox In Sheet.CheckBoxes()
                ' ScanKeyboard is passed the language value, and get_out is read after each call
                ' to decide whether to stop the loop.
                ScanKeyboard(readValue2)
                If get_out = False Then
                    ' A control is deleted only when its top-left cell lies in the selection. With
                    ' A1:C3 selected, a box anchored at B2 goes and one anchored at D5 stays.
                    If Globals.ThisAddIn.Application.Intersect(cb.TopLeftCell, SelectionRange) IsNot Nothing Then
                        cb.Delete()
                    End If
                    ' Advanced for every control, deleted or not, so the bar can reach the maximum
                    ' set above.
                    wnd.ProgressBar1.Value += 1
                    UpdatePBar()
                Else
                    Exit For
                End If
            Next
            ' The window is hidden and the bar reset so the next run starts from zero.
            wnd.Visible = False
            wnd.ProgressBar1.Value = 0
        End If
    End Sub
    ''' <summary>
    ''' Same steps as the check box handler, applied to the sheet's option buttons.
    ''' </summary>
    Private Sub btnDeleteOptionButtons_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim frm_register As New frmregister
            frm_register.ShowDialog()
        Else
            readValue2 = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", Nothing))
            If CLng(Globals.ThisAddIn.Application.Selection.Rows.Count) * CLng(Globals.ThisAddIn.Application.Selection.Columns.Count) <= 50000 Then
            ElseIf CLng(Globals.ThisAddIn.Application.Selection.cells.Count) > 50000 Then
                Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
                If readValue2 = "english" Or readValue2 = "" Then
                    MsgBox("Please select less than 50,000 cells.", vbCritical + vbOKOnly, "Dose for Excel")
                    Exit Sub
                ElseIf readValue2 = "arabic" Then
                    MsgBox("يرجى تحديد أقل من 50,000 خلية.", vbCritical + vbOKOnly, "جرعة للإكسل")
                    Exit Sub
                ElseIf readValue2 = "german" Then
                    MsgBox("Bitte wählen Sie weniger als 50,000 Zellen.", vbCritical + vbOKOnly, "Dosis für Excel")
                    Exit Sub
                ElseIf readValue2 = "italian" Then
                    MsgBox("Si prega di selezionare meno di 50,000 cellule.", vbCritical + vbOKOnly, "Dose per Excel")
                    Exit Sub
                ElseIf readValue2 = "spanish" Then
                    MsgBox("Por favor seleccione menos de 50,000 Células.", vbCritical + vbOKOnly, "Dosis para Excel")
                    Exit Sub
                End If
            End If
            Dim Sheet As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet
            Dim SelectionRange As Excel.Range = Globals.ThisAddIn.Application.Selection
            If SelectionRange Is Nothing Then Exit Sub
            wnd.Show()
            wnd.ProgressBar1.Maximum = Sheet.OptionButtons().count
            For Each cb As Excel.OptionButton In Sheet.OptionButtons()
                ScanKeyboard(readValue2)
                If get_out = False Then
                    If Globals.ThisAddIn.Application.Intersect(cb.TopLeftCell, SelectionRange) IsNot Nothing Then
                        cb.Delete()
                    End If
                    wnd.ProgressBar1.Value += 1
                    UpdatePBar()
                Else
                    Exit For
                End If
            Next
            wnd.Visible = False
            wnd.ProgressBar1.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Has no size check or progress display.
    ''' </summary>
    Private Sub btnRemoveallMacro_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next

        If reading_layout = False Then
            Dim frm_register As New frmregister
            frm_register.ShowDialog()
        Else
            ' Acts on whichever workbook is active when the button is pressed.
            RemoveAllMacros(Globals.ThisAddIn.Application.ActiveWorkbook)
        End If

    End Sub
  End Class
