' Part of the Ribbon1 ribbon class: it switches the listed ribbon controls on and handles a set of
' button clicks. Every click handler shown first checks the shared reading_layout flag; when it is
' False a modal frmregister dialog is shown and nothing else runs. The pane buttons share one
' pattern: read a saved width from the Panes registry key, replace any custom task pane held in a
' shared CTP_ field with a fresh user control, then size it, dock it using the shared
' CTP_dock_position and show it. The other handlers show forms, change Excel display settings, or
' act on worksheets, with text chosen from the "lang" registry value.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Tools.Ribbon

Partial Public Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase


    ''' <summary>
    ''' Sets Enabled to True on each control named below, including the Menu4, mnuselect, mnuinsert
    ''' and mnudelete menus; any ribbon control not named here keeps whatever Enabled state it
    ''' already has.
    ''' </summary>
    Public Sub enable_all_ribbon()

        '-------------- Data Cleaning

        btndeleterows.Enabled = True
        btnremovespaces.Enabled = True
        btnmerge.Enabled = True
        btnsplit.Enabled = True
        btnchangecase.Enabled = True
        btnfillbeforeafter.Enabled = True
        btnsheetsname.Enabled = True
        btncalendarshow.Enabled = True
        btnrowtocolumn.Enabled = True

        '------- Sheets, Workbooks and Windows

        btnworkarea.Enabled = True
        btnreadinglayout.Enabled = True
        btnnavigation.Enabled = True


        '----Formatting

        btninsertempty.Enabled = True
        btncolorduplicates.Enabled = True
        btndeleteblanksheets.Enabled = True
        btnsortsheets.Enabled = True

        btncommentsassistant.Enabled = True
        btnfilter.Enabled = True
        btnclear.Enabled = True
        Menu4.Enabled = True

        btnsettings.Enabled = True
        btnimportfilesnames.Enabled = True
        btnexportsheets.Enabled = True
        btnbackup.Enabled = True


        btncharsnumbers.Enabled = True
        btnwriteoutamounts.Enabled = True
        btnrandomgenerator.Enabled = True

        btncolumns.Enabled = True
        btncountsheets.Enabled = True
        btncountwords.Enabled = True
        btncountchars.Enabled = True
        btncountbycolor.Enabled = True


        btnformulahelper.Enabled = True
        btnfunctions.Enabled = True

        btndatacleaning.Enabled = True
        btnworksheetscompare.Enabled = True

        mnuselect.Enabled = True
        mnuinsert.Enabled = True
        mnudelete.Enabled = True


    End Sub


    Private Sub btnrowtocolumn_Click(sender As Object, e As RibbonControlEventArgs)
        ' With On Error Resume Next a failing statement is skipped and the handler carries on, so
        ' a failure while adding the pane still lets the cursor be reset to xlDefault.
        On Error Resume Next
        ' Unless reading_layout is True, the modal frmregister dialog is shown and the click does
        ' nothing more; every handler in this class uses this same check.
        If reading_layout = False Then
            Dim myform As New frmregister
            myform.ShowDialog()
            Exit Sub
        End If
        ' GetValue returns Nothing when the UCrowtocol value is absent, and Nothing converts to 0
        ' for the Integer, which selects the computed default width below.
        Dim winDimension As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCrowtocol", Nothing)
        With Globals.ThisAddIn.Application
            .Cursor = Excel.XlMousePointer.xlWait
            ' Removing the previous pane before adding a new one keeps only one pane referenced by
            ' CTP_row_to_col, and each click gets a new UCrowtocol instance.
            If CTP_row_to_col IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_row_to_col)
            CTP_row_to_col = Globals.ThisAddIn.CustomTaskPanes.Add(New UCrowtocol(), " ")
            ' The pane stays hidden while its width and dock position are set and is made visible
            ' only once both are applied.
            CTP_row_to_col.Visible = False
            ' Without a saved width greater than 0, the width is Label3's width plus one
            ' twenty-third of it: a Label3 width of 230 gives 230 + 10 = 240. IIf evaluates both
            ' branches, so the Label3 expression is computed even when the saved width is used.
            CTP_row_to_col.Width = IIf(winDimension > 0, winDimension, UCrowtocol.f.Label3.Width + UCrowtocol.f.Label3.Width / 23)
            CTP_row_to_col.DockPosition = CTP_dock_position
            CTP_row_to_col.Visible = True
            .Cursor = Excel.XlMousePointer.xlDefault
        End With
    End Sub

    Private Sub btnworkarea_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim myform As New frmregister
            myform.ShowDialog()
            Exit Sub
        End If

        With Globals.ThisAddIn.Application
            ' The Excel 4 macro SHOW.TOOLBAR with "Ribbon" and False hides the ribbon; the formula
            ' bar and the workbook tabs are also hidden below.
            .ExecuteExcel4Macro("SHOW.TOOLBAR(""Ribbon"",False)")
            .DisplayFormulaBar = False
            ' The status bar is toggled rather than set, so each click flips its current state,
            ' unlike the other settings here, which are turned off on every click.
            .DisplayStatusBar = Not .DisplayStatusBar
            .ActiveWindow.DisplayWorkbookTabs = False
            Dim myform As New frmworkarea
            ' Show opens frmworkarea modeless, so the handler returns while the form stays open
            ' alongside Excel.
            myform.Show()
        End With

    End Sub

    Private Sub btnexportsheets_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim myform As New frmregister
            myform.ShowDialog()
            Exit Sub
        End If

        ' Follows the same pane pattern as btnrowtocolumn_Click, using the UCexportsheets registry
        ' value and the CTP_exportsheets field.
        Dim winDimension As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCexportsheets", Nothing)
        With Globals.ThisAddIn.Application
            .Cursor = Excel.XlMousePointer.xlWait
            If CTP_exportsheets IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_exportsheets)
            CTP_exportsheets = Globals.ThisAddIn.CustomTaskPanes.Add(New UCexportsheets(), " ")
            CTP_exportsheets.Visible = False
            CTP_exportsheets.Width = IIf(winDimension > 0, winDimension, UCexportsheets.f.Label3.Width + UCexportsheets.f.Label3.Width / 23)
            CTP_exportsheets.DockPosition = CTP_dock_position
            CTP_exportsheets.Visible = True
            .Cursor = Excel.XlMousePointer.xlDefault
        End With
    End Sub

    Private Sub btnbackup_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim myform As New frmregister
            myform.ShowDialog()
            Exit Sub
        End If
        ' Follows the same pane pattern, using the UCbackup registry value and the CTP_backup
        ' field; a missing value falls back to the Label3-based width.
        Dim winDimension As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCbackup", Nothing)
        With Globals.ThisAddIn.Application
            .Cursor = Excel.XlMousePointer.xlWait
            If CTP_backup IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_backup)
            CTP_backup = Globals.ThisAddIn.CustomTaskPanes.Add(New UCbackup(), " ")
            CTP_backup.Visible = False
            CTP_backup.Width = IIf(winDimension > 0, winDimension, UCbackup.f.Label3.Width + UCbackup.f.Label3.Width / 23)
            CTP_backup.DockPosition = CTP_dock_position
            CTP_backup.Visible = True
            .Cursor = Excel.XlMousePointer.xlDefault
        End With
    End Sub

    Private Sub btndeleteblanksheets_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim myform As New frmregister
            myform.ShowDialog()
            Exit Sub
        End If
        Dim ans As String
        ' The lang value is read into the shared readValue2. An absent value gives Nothing, which
        ' VB string comparison treats as equal to "", so the English prompt is used.
        readValue2 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", Nothing)
        ' Only the five listed values produce a prompt; any other lang value leaves ans empty, so
        ' the check below fails and no sheet is deleted.
        If readValue2 = "english" Or readValue2 = "" Then
            ans = MsgBox("Are you sure you want to delete all blank worksheets?", vbYesNo, "Delete Blank Worksheets")
        End If
        If readValue2 = "arabic" Then
            ans = MsgBox("هل تريد بالتأكيد حذف جميع أوراق العمل الفارغة?", vbYesNo, "حذف أوراق العمل الفارغة")
        End If
        If readValue2 = "german" Then
            ans = MsgBox("Sind Sie sicher, dass Sie alle leeren Arbeitsblätter löschen möchten?", vbYesNo, "Löschen Sie leere Arbeitsblätter")
        End If
        If readValue2 = "italian" Then
            ans = MsgBox("Sei sicuro di voler eliminare tutti i fogli di lavoro vuoti?", vbYesNo, "Elimina i fogli di lavoro vuoti")
        End If
        If readValue2 = "spanish" Then
            ans = MsgBox("Está seguro de que desea eliminar todas las hojas de cálculo en blanco?", vbYesNo, "Eliminar hojas de trabajo en blanco")
        End If
        If ans = vbYes Then
            On Error Resume Next
            ' Alerts are turned off so that Excel does not show its own confirmation for each
            ' Delete call; they are turned back on after the loop.
            Globals.ThisAddIn.Application.DisplayAlerts = False
            ' Application.Worksheets is the worksheet collection of the active workbook.
            For Each sht As Excel.Worksheet In Globals.ThisAddIn.Application.Worksheets
                ' A sheet counts as blank when CountA over its UsedRange is 0, so a sheet whose
                ' used range holds only formatting, with no values or formulas, is also deleted.
                If Globals.ThisAddIn.Application.WorksheetFunction.CountA(sht.UsedRange) = 0 Then
                    sht.Delete()
                End If
            Next
            Globals.ThisAddIn.Application.DisplayAlerts = True
        End If
    End Sub

    Private Sub btnsortsheets_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim myform As New frmregister
            myform.ShowDialog()
            Exit Sub
        End If
        Dim winDimension As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCsortsheets", Nothing)
        With Globals.ThisAddIn.Application
            .Cursor = Excel.XlMousePointer.xlWait
            If CTP_sortsheets IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_sortsheets)
            CTP_sortsheets = Globals.ThisAddIn.CustomTaskPanes.Add(New UCsortsheets(), " ")
            CTP_sortsheets.Visible = False
            CTP_sortsheets.Width = IIf(winDimension > 0, winDimension, UCsortsheets.f.Label3.Width + UCsortsheets.f.Label3.Width / 23)
            CTP_sortsheets.DockPosition = CTP_dock_position
            CTP_sortsheets.Visible = True
            .Cursor = Excel.XlMousePointer.xlDefault
        End With
    End Sub

    Private Sub btnnavigation_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim myform As New frmregister
            myform.ShowDialog()
            Exit Sub
        End If
        Dim winDimension As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCnavigation", Nothing)
        With Globals.ThisAddIn.Application
            .Cursor = Excel.XlMousePointer.xlWait
            If CTP_navigation IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_navigation)
            CTP_navigation = Globals.ThisAddIn.CustomTaskPanes.Add(New UCnavigation(), " ")
            CTP_navigation.Visible = False
            CTP_navigation.Width = IIf(winDimension > 0, winDimension, UCnavigation.f.Label3.Width + UCnavigation.f.Label3.Width / 23)
            CTP_navigation.DockPosition = CTP_dock_position
            CTP_navigation.Visible = True
            .Cursor = Excel.XlMousePointer.xlDefault
        End With
    End Sub

    Private Sub btnsettings_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim myform As New frmregister
            myform.ShowDialog()
            Exit Sub
        End If
        ' Once past the reading_layout check, this settings button opens frmbackup as a modal
        ' dialog.
        Dim myform2 As New frmbackup
        myform2.ShowDialog()
    End Sub

    Private Sub btncountsheets_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim myform As New frmregister
            myform.ShowDialog()
            Exit Sub
        End If
        ' Uses the same lang lookup as btndeleteblanksheets_Click: Nothing or "" selects the
        ' English text.
        readValue2 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", Nothing)

        Dim visb As Integer = 0
        Dim hid As Integer = 0
        ' g is cleared first because the message is built by appending to it across the blocks
        ' below.
        g = ""
        ' Only the active workbook's worksheets are counted; chart sheets are not in this
        ' collection.
        For Each sh As Excel.Worksheet In Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets
            ' Visible holds an XlSheetVisibility value and True converts to -1 (xlSheetVisible),
            ' so both xlSheetHidden (0) and xlSheetVeryHidden (2) go into the hidden count. With 3
            ' visible sheets and 1 very hidden sheet, the counts are 3, 1 and a total of 4.
            If sh.Visible = True Then
                visb += 1
            Else
                hid += 1
            End If
        Next

        ' For English, the message has three parts: the visible count, then the hidden count
        ' followed by a blank line, then the total.
        If readValue2 = "english" Or readValue2 = "" Then
            g &= "Visible Sheets : " & visb & vbNewLine
        End If
        If readValue2 = "arabic" Then
            g &= "الأوراق الظاهرة : " & visb & vbNewLine
        End If
        If readValue2 = "german" Then
            g &= "Sichtbare Blätter : " & visb & vbNewLine
        End If
        If readValue2 = "italian" Then
            g &= "Fogli visibili : " & visb & vbNewLine
        End If
        If readValue2 = "spanish" Then
            g &= "Hojas visibles : " & visb & vbNewLine

        End If

        If readValue2 = "english" Or readValue2 = "" Then
            g &= "Hidden Sheets : " & hid & vbNewLine & vbNewLine
        End If
        If readValue2 = "arabic" Then
            g &= "الأوراق المخفية : " & hid & vbNewLine & vbNewLine
        End If
        If readValue2 = "german" Then
            g &= "Versteckte Blätter : " & hid & vbNewLine
        End If
        If readValue2 = "italian" Then
            g &= "Fogli nascosti : " & hid & vbNewLine & vbNewLine
        End If
        If readValue2 = "spanish" Then
            g &= "Hidden Sheets : " & hid & vbNewLine & vbNewLine

        End If

        If readValue2 = "english" Or readValue2 = "" Then
            ' The total is the sum of the two counters, so it equals the number of worksheets
            ' visited in the loop.
            g &= "Total Sheets : " & visb + hid
        End If
        If readValue2 = "arabic" Then
            g &= "إجمالي الأوراق : " & visb + hid
        End If
        If readValue2 = "german" Then
            g &= "Gesamtblätter : " & visb + hid & vbNewLine
        End If
        If readValue2 = "italian" Then
            g &= "Totale fogli : " & visb + hid
        End If
        If readValue2 = "spanish" Then
            g &= "Total de hojas : " & visb + hid

        End If

        ' The dialog title follows the same lang value; for a lang value outside the five handled,
        ' g stays empty and no dialog is shown.
        If readValue2 = "english" Or readValue2 = "" Then
            MsgBox(g, vbInformation, "Sheets Count")
        End If
        If readValue2 = "arabic" Then
            MsgBox(g, vbInformation, "عدد الأوراق")
        End If
        If readValue2 = "german" Then
            MsgBox(g, vbInformation, "Bettwäsche zählen")
        End If
        If readValue2 = "italian" Then
            MsgBox(g, vbInformation, "Conteggio letti")
        End If
        If readValue2 = "spanish" Then
            MsgBox(g, vbInformation, "Cuenta de hojas")
        End If

    End Sub
End Class
