Imports System.Windows.Forms
Imports System.Resources
Imports Excel = Microsoft.Office.Interop.Excel


Module mprocedures
    Public v_dateformat As String     'the dateformat
    Public a_CTP_counter As Integer     'Count number of buttons for ribbon (not my dose window)
    Public WithEvents myCustomTaskPane As Microsoft.Office.Tools.CustomTaskPane
    Public myUCcalendar As UCcalendar

    '####### Declare the add-in position and visibility 
    Public WithEvents CTP_delete_rows As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_remove_spaces As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_merge As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_countbycolor As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_duplicatesformat As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_formula_helper As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_functions As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_datacleaning As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_sheetscompare As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_listscompare As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_chatgpt As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_split As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_comments As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_changecase As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_insertchecboxes As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_insertoptionbuttons As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_exportsheets As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_cellformat As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_importfilesnames As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_backup As Microsoft.Office.Tools.CustomTaskPane
    Public CTP_dock_position As Integer
    Public CTP_Favrites_Dose_show As Boolean
    Public CTP_Favrites_Home_show As Boolean
    Public ST_savesettings As Boolean
    Public WithEvents CTP_insertbeforeafter As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_randomgenerator As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_chars_numbers As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_delete_columns As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_write_out_amounts As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_sortsheets As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_navigation As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_row_to_col As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_insertempty As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_inserttitlerows As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_test As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_selectinterval As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_selectspecificcells As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_fillblankcells As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_deleteillustrations As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_remove_by_position As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_reverse_text_order As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_shadeeveryotherrow As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_converthyperlinks As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_extracttext As Microsoft.Office.Tools.CustomTaskPane
    Public WithEvents CTP_barcode As Microsoft.Office.Tools.CustomTaskPane


    '#################################################
    '     Addin customization for each user
    '#################################################

    Public cHighlightCellBackcolor1 As Object
    Public cHighlightCellFontcolor1 As Object
    Public cHighlightCellFontsize1 As Object
    Public cHighlightCellBorders1 As Object
    Public txtHighlightCellFontsize1 As Object
    Public txtHighlightCrossBackcolor1 As Object
    Public txtHighlightCellBackcolor1 As Object
    Public txtHighlightCellFontcolor1 As Object
    Public cHighlightCrossBackcolor1 As Object
    Public cHighlightCrossFontcolor1 As Object
    Public txtHighlightCrossFontcolor1 As Object
    '#################################################

    Public str_reading_layout As String
    Public cancel1 As Boolean
    Public reading_layout1 As Boolean = False
    Public s_height, s_width, nav_sort_buf As Integer
    Public v_highlightcolor, cs_uc_highlightcolor, cs_nc_highlightcolor, cs_rc_highlightcolor As String
    Public HWID, DFE, readValue_d21, readValue_d22, readValue_d23 As String
    Public HWID_compare As String
    Public get_out As Boolean
    Public get_out_chatgpt As Boolean
    Public reading_layout As Boolean
    Public readinglayout_prev As Microsoft.Office.Interop.Excel.Range
    Public formulaViewFormFlag As String
    Private Declare Function GetAsyncKeyStateUser32 Lib "user32" Alias "GetAsyncKeyState" (ByVal vkey As Integer) As Short
    Private user32Missing As Boolean

    ''' <summary>
    ''' Key state from user32. Where user32 can't be had (Mono off Windows) no key reads as down,
    ''' so the loops that poll Esc run to their end.
    ''' </summary>
    Public Function GetAsyncKeyState(ByVal vkey As Integer) As Short
        If user32Missing Then Return 0
        Try
            Return GetAsyncKeyStateUser32(vkey)
        Catch ex As Exception When TypeOf ex Is EntryPointNotFoundException OrElse TypeOf ex Is DllNotFoundException
            user32Missing = True
            Return 0
        End Try
    End Function

    ' The Esc flag under the name that the split, amounts, calendar, duplicates and check-box panes read;
    ' ScanKeyboard sets it together with get_out.
    Public out As Boolean


    Function GetSafeExcelApp() As Object
        Try
            ' Force early binding check: if this line runs without error, the Add-in reference is valid.
            Dim v As String = Globals.ThisAddIn.Application.Version
            Return Globals.ThisAddIn.Application
        Catch ex As Exception
            ' Fallback for late-binding (e.g., during install or unusual startup timing)
            Try
                ' This returns whichever Excel instance is registered as running. That may not be
                ' the one hosting the add-in when several are open.
                Return System.Runtime.InteropServices.Marshal.GetActiveObject("Excel.Application")
            Catch ex2 As Exception
                Return Globals.ThisAddIn.Application
            End Try
        End Try
    End Function

    ' Show a MessageBox owned by the Excel application window.
    ' Falls back to an unowned MessageBox if anything fails — never breaks a working run.
    Private Function ShowOwnedDialog(text As String, caption As String,
                                     buttons As MessageBoxButtons,
                                     icon As MessageBoxIcon) As DialogResult
        ' Declared outside the Try so that Finally can release the handle on every path.
        Dim owner As System.Windows.Forms.NativeWindow = Nothing
        Try
            Dim excelApp = GetSafeExcelApp()
            Dim hwnd As Integer = 0
            If excelApp IsNot Nothing Then
                hwnd = excelApp.Hwnd
            End If
            If hwnd <> 0 Then
                owner = New System.Windows.Forms.NativeWindow()
                ' AssignHandle attaches to Excel's existing window. ReleaseHandle in Finally
                ' detaches it again without destroying that window.
                owner.AssignHandle(New System.IntPtr(hwnd))
                ' The Return still runs the Finally block, so the handle is released only after
                ' the dialog has closed.
                Return MessageBox.Show(owner, text, caption, buttons, icon)
            End If
        Catch
            ' ignore — fall back to unowned MessageBox
        Finally
            If owner IsNot Nothing Then
                Try : owner.ReleaseHandle() : Catch : End Try
            End If
        End Try
        ' Reached when no window handle was found or anything above threw.
        Return MessageBox.Show(text, caption, buttons, icon)
    End Function

    ' Owned replacement for the Excel dialog MsgBox(prompt, style, title).
    ' Returns a MsgBoxResult so existing code (If x = vbYes ...) keeps compiling.
    Public Function DoseMsgBox(prompt As String,
                               Optional style As MsgBoxStyle = MsgBoxStyle.OkOnly,
                               Optional title As String = "DOSE AI") As MsgBoxResult
        ' Decode the button set out of the VBA-style style value
        Dim buttons As MessageBoxButtons = MessageBoxButtons.OK
        ' The low four bits of the style pick the buttons and bits 4-7 pick the icon. For example,
        ' vbYesNo + vbQuestion = 4 + 32 = 36, and 36 And &HF = 4 gives YesNo. Any other button
        ' value, including 0, leaves OK.
        Select Case CInt(style) And &HF
            Case 1 : buttons = MessageBoxButtons.OKCancel
            Case 2 : buttons = MessageBoxButtons.AbortRetryIgnore
            Case 3 : buttons = MessageBoxButtons.YesNoCancel
            Case 4 : buttons = MessageBoxButtons.YesNo
            Case 5 : buttons = MessageBoxButtons.RetryCancel
        End Select

        ' Decode the icon bits
        Dim icon As MessageBoxIcon = MessageBoxIcon.None
        ' With the same 36, 36 And &HF0 = 32 gives the Question icon. Any icon value not listed
        ' shows no icon.
        Select Case CInt(style) And &HF0
            Case 16 : icon = MessageBoxIcon.Stop
            Case 32 : icon = MessageBoxIcon.Question
            Case 48 : icon = MessageBoxIcon.Exclamation
            Case 64 : icon = MessageBoxIcon.Information
        End Select

        ' DialogResult and MsgBoxResult use the same numbers (OK=1, Cancel=2, Yes=6, No=7), so
        ' this cast keeps comparisons against vbYes and vbNo correct.
        Return CType(ShowOwnedDialog(prompt, title, buttons, icon), MsgBoxResult)
    End Function

    ' Owned replacement for MessageBox.Show() — keeps the dialog attached to the
    ' Excel window.
    Public Function DoseMessageBox(text As String) As DialogResult
        Return ShowOwnedDialog(text, "DOSE AI", MessageBoxButtons.OK, MessageBoxIcon.None)
    End Function

    Public Function DoseMessageBox(text As String, caption As String) As DialogResult
        Return ShowOwnedDialog(text, caption, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Function

    Public Function DoseMessageBox(text As String, caption As String,
                                   buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
        Return ShowOwnedDialog(text, caption, buttons, icon)
    End Function

    ''' <summary>
    ''' Re-checks the stored licence: True only for a signed certificate of this machine, paid or
    ''' trial (LicenseManager.IsLicensed). With online True the server is asked to refresh the
    ''' certificate first.
    ''' </summary>
    Public Async Function CheckLicense(online As Boolean) As Task(Of Boolean)
        If online Then
            Try
                Await Licensing.LicenseManager.RefreshAsync()
            Catch
            End Try
        End If
        Return Licensing.LicenseManager.IsLicensed()
    End Function

    Public Sub ScanKeyboard_chatgpt(Optional ByVal readValue3 As String = "")
        'Check if Esc has been pressed
        If CBool(GetAsyncKeyState(Keys.Escape) And &H8000) Then
            get_out_chatgpt = True
            Dim acurrentApp As Excel.Application = TryCast(GetSafeExcelApp(), Excel.Application)
            ' TryCast gives Nothing if the late-bound object is not an Excel.Application, so the
            ' add-in's own reference is used instead.
            If acurrentApp Is Nothing Then acurrentApp = Globals.ThisAddIn.Application
            acurrentApp.Cursor = Excel.XlMousePointer.xlDefault
            ' After Esc, Excel is left with events off and manual calculation. Nothing in this
            ' module turns them back on.
            acurrentApp.EnableEvents = FALSE
            acurrentApp.Calculation = Excel.XlCalculation.xlCalculationManual
            Exit Sub
        End If

    End Sub

    Public Sub ScanKeyboard(Optional ByVal dummy As String = "")
        Dim acurrentApp As Excel.Application
        ' get_out is cleared on every call, so it is only True if Esc is down during this scan.
        ' get_out_chatgpt is never cleared here and stays True until a caller resets it.
        get_out = False
        out = False
        '##########  Check if Esc has been pressed
        If CBool(GetAsyncKeyState(Keys.Escape) And &H8000) Then
            get_out = True
            out = True
            acurrentApp = TryCast(GetSafeExcelApp(), Excel.Application)
            If acurrentApp Is Nothing Then acurrentApp = Globals.ThisAddIn.Application
            acurrentApp.Cursor = Excel.XlMousePointer.xlDefault
            acurrentApp.EnableEvents = FALSE
            acurrentApp.Calculation = Excel.XlCalculation.xlCalculationManual
            Exit Sub
        End If
    End Sub

    Public Sub CopySheet()
        ' Only Yes makes a backup. No returns without changing the workbook.
        If MsgBox(LocalizationService.T("Do you want to backup your sheet before?"), vbYesNo, LocalizationService.T("Backup sheet")) = vbYes Then
            Dim acurrentApp As Excel.Application = TryCast(GetSafeExcelApp(), Excel.Application)
            If acurrentApp Is Nothing Then acurrentApp = Globals.ThisAddIn.Application
            ' The active sheet must be a worksheet. A chart sheet fails this cast.
            Dim activeWorksheet As Excel.Worksheet = CType(acurrentApp.ActiveSheet, Excel.Worksheet)
            Dim copiedWorksheetName As String = activeWorksheet.Name
            ' The copy is placed right after the original and Excel gives it its own name, such as
            ' "Sheet1 (2)".
            acurrentApp.ActiveWorkbook.Worksheets(activeWorksheet.Name).Copy _
            (After:=acurrentApp.ActiveWorkbook.Worksheets(activeWorksheet.Name))
            activeWorksheet.Name = copiedWorksheetName
            ' Copying makes the new sheet active. Selecting the original by name returns the user
            ' to it, and the copy stays behind as the backup.
            acurrentApp.ActiveWorkbook.Worksheets(acurrentApp.ActiveWorkbook.Worksheets(copiedWorksheetName).Name).select
        End If
    End Sub

    ''' <summary>
    ''' The visible cells of r. One cell is given back as it is, because Excel applies SpecialCells
    ''' on one cell to the sheet's whole used range. Like SpecialCells, it throws when no cell is
    ''' visible.
    ''' </summary>
    Public Function VisibleCellsOf(r As Excel.Range) As Excel.Range
        Return If(CDbl(r.CountLarge) = 1, r, r.SpecialCells(Excel.XlCellType.xlCellTypeVisible))
    End Function


    Public Sub Navigate1(NavTo As String)
        ' NavTo is handed to the shell, so a URL opens in the default browser and a file path
        ' opens with its associated program.
        Process.Start(NavTo)
    End Sub

End Module
