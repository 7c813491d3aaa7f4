Imports Microsoft.Office.Tools.Ribbon
Imports Dose_for_Excel.mprocedures
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Management
Imports MySql.Data.MySqlClient
Partial Public Class Ribbon1
    Inherits RibbonBase


    ''' <summary>
    ''' Same steps as the merge handler, with the width stored under UCcomments.
    ''' </summary>
    Private Sub btncommentsassistant_Click(sender As Object, e As RibbonControlEventArgs)
        ' Each pane handler starts with On Error Resume Next, so a failing statement is skipped
        ' and the next one runs. That is why the cursor is still reset to xlDefault at the end
        ' when adding, sizing or docking the pane fails partway through.
        On Error Resume Next
        ' reading_layout gates the feature. When it is False, only frmregister is shown and the
        ' Else branch with the pane work does not run.
        If reading_layout = False Then
            Dim f As New frmregister
            ' ShowDialog blocks until the form closes, and nothing follows it in this branch. So
            ' the pane is not opened on the same click, even if the form changes reading_layout.
            f.ShowDialog()
        Else
            ' The stored width is read as an Integer. A missing key or value gives Nothing, which
            ' converts to 0. A value that cannot be converted raises, the error is skipped, and v
            ' keeps its default of 0. In all these cases the Label3 fallback width below is used.
            Dim v As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCcomments", vbNullString)
            '  _____________________________________________________________________________________________________________________________
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            '  _____________________________________________________________________________________________________________________________
            If CTP_comments IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_comments)
            ' The pane from an earlier click was removed on the line above, so each click builds a
            ' fresh UCcomments and CTP_comments refers only to the newest one. The title passed is
            ' a single space.
            CTP_comments = Globals.ThisAddIn.CustomTaskPanes.Add(New UCcomments, " ")
            ' The pane is hidden while its width and dock position are set and shown only at the
            ' end. It therefore first appears already sized and docked.
            CTP_comments.Visible = False
            ' A stored width above 0 wins. Otherwise the width is Label3's width plus one
            ' twenty-third of it; for example, 200 gives 200 + 8.7 = 208.7, which is stored as
            ' 209. IIf evaluates both arguments, so the Label3 expression runs even when v is
            ' used. If it raises, the error is skipped and this assignment does not happen.
            CTP_comments.Width = IIf(v > 0, v, UCcomments.f.Label3.Width + (UCcomments.f.Label3.Width / 23))
            ' Every pane opened by these handlers takes its side from the shared
            ' CTP_dock_position. Changing that value affects panes opened afterwards, not the ones
            ' already showing.
            CTP_comments.DockPosition = CTP_dock_position
            ' Any earlier step that failed was skipped, so the pane is still made visible here
            ' with whatever settings did take effect.
            CTP_comments.Visible = True
            '  _____________________________________________________________________________________________________________________________
            Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
            '  _____________________________________________________________________________________________________________________________
        End If
    End Sub


    ''' <summary>
    ''' Filters the active sheet on the selection's displayed value for registered users.
    ''' </summary>
    Private Sub btnfilter_Click(sender As Object, e As RibbonControlEventArgs)
        ' A failed AutoFilter call is skipped here without any message, so a click that cannot
        ' filter simply leaves the sheet as it was.
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister
            f.ShowDialog()
        Else
            ' ActiveSheet is late bound. If the active sheet is not a worksheet, this assignment
            ' fails and the error is skipped. The following lines then raise too, so nothing is
            ' filtered.
            Dim ws As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet
            ' The selection is turned into a Range through its address on the active sheet. The
            ' filter field is the top-left cell's column counted from the first column of its table
            ' (the region that AutoFilter takes for one cell), and the criterion is the
            ' displayed Text, so a number must match as formatted, e.g. 1234.5 shown as 1,234.50.
            ' Text of a multi-cell selection with differing contents is Null.
            Dim rng As Excel.Range = ws.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)
            '  ________________________________________________________________________________________________
            rng.AutoFilter(rng(1, 1).Column - rng.CurrentRegion.Column + 1, rng.Text, Excel.XlAutoFilterOperator.xlFilterValues)
            '  ________________________________________________________________________________________________
        End If
    End Sub

    ''' <summary>
    ''' Shows all rows again but leaves the filter arrows in place.
    ''' </summary>
    Private Sub btnclear_Click(sender As Object, e As RibbonControlEventArgs)
        ' Errors are swallowed here as in the filter handler. If ShowAllData fails, the sheet
        ' stays filtered and no message appears.
        On Error Resume Next
        ' The same reading_layout gate applies to clearing. When it is False, the filter is left
        ' in place and frmregister is shown instead.
        If reading_layout = False Then
            Dim f As New frmregister
            f.ShowDialog()
        Else
            ' Only the active sheet is cleared. Filters on other sheets of the workbook keep their
            ' criteria.
            Dim ws As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet
            ' AutoFilterMode only tells that filter arrows are present. With no criterion applied,
            ' ShowAllData can still raise, and that error is skipped.
            If ws.AutoFilterMode = True Then ws.ShowAllData()
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the merge handler, with the width stored under UCimportfilesnames.
    ''' </summary>
    Private Sub btnimportfilesnames_Click(sender As Object, e As RibbonControlEventArgs)
        ' The file names pane runs the same gate, removal, re-creation, sizing and docking as the
        ' comments pane. CTP_importfilesnames holds the current pane between clicks.
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister
            f.ShowDialog()
        Else
            ' All four pane handlers read the same Panes key, each under its own value name. Here
            ' that name is the control's class name, UCimportfilesnames.
            Dim v As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCimportfilesnames", vbNullString)
            '  _____________________________________________________________________________________________________________________________
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            '  _____________________________________________________________________________________________________________________________
            If CTP_importfilesnames IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_importfilesnames)
            ' Removing the old pane first keeps a single file names pane. Without that removal,
            ' each click would add another pane to CustomTaskPanes, and the variable would no
            ' longer refer to the earlier one.
            CTP_importfilesnames = Globals.ThisAddIn.CustomTaskPanes.Add(New UCimportfilesnames, " ")
            CTP_importfilesnames.Visible = False
            ' With no stored width and Label3 at 460, the pane is 460 + 20 = 480 wide.
            CTP_importfilesnames.Width = IIf(v > 0, v, UCimportfilesnames.f.Label3.Width + (UCimportfilesnames.f.Label3.Width / 23))
            CTP_importfilesnames.DockPosition = CTP_dock_position
            CTP_importfilesnames.Visible = True
            '  _____________________________________________________________________________________________________________________________
            Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
            '  _____________________________________________________________________________________________________________________________
        End If
    End Sub


    ''' <summary>
    ''' Same steps as the merge handler, with the width stored under UCformulahelper.
    ''' </summary>
    Private Sub btnformulahelper_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister
            f.ShowDialog()
        Else
            ' The value name here is UCformulahelper, while the pane variable is
            ' CTP_formula_helper. A width saved under any other spelling is not found, and the
            ' Label3 fallback applies.
            Dim v As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCformulahelper", vbNullString)
            '  _____________________________________________________________________________________________________________________________
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            '  _____________________________________________________________________________________________________________________________
            If CTP_formula_helper IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_formula_helper)
            CTP_formula_helper = Globals.ThisAddIn.CustomTaskPanes.Add(New UCformulahelper, " ")
            CTP_formula_helper.Visible = False
            ' With no stored width and Label3 at 115, the pane is 115 + 5 = 120 wide.
            CTP_formula_helper.Width = IIf(v > 0, v, UCformulahelper.f.Label3.Width + (UCformulahelper.f.Label3.Width / 23))
            CTP_formula_helper.DockPosition = CTP_dock_position
            CTP_formula_helper.Visible = True
            '  _____________________________________________________________________________________________________________________________
            Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
            '  _____________________________________________________________________________________________________________________________
        End If
    End Sub

    ''' <summary>
    ''' The choice is written before langs is called, so it is stored even if relabelling fails.
    ''' These language handlers have no error handler, so a registry or langs failure reaches the
    ''' caller.
    ''' </summary>
    Private Sub btnarabic_Click(sender As Object, e As RibbonControlEventArgs)
        ' Only "arabic", "english", "german" and "italian" are written, all to the lang value
        ' under DCMT.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", "arabic")
        ' langs receives this ribbon's name and the same lowercase word that was just stored. If
        ' langs succeeds, the saved setting and the labels applied now agree.
        langs("Ribbon1", "arabic")
    End Sub

    ''' <summary>
    ''' English follows the same two steps as btnarabic_Click: it stores the word under DCMT's lang
    ''' value, then calls langs with that word.
    ''' </summary>
    Private Sub btnenglish_Click(sender As Object, e As RibbonControlEventArgs)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", "english")
        langs("Ribbon1", "english")
    End Sub

    Private Sub btngerman_Click(sender As Object, e As RibbonControlEventArgs)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", "german")
        langs("Ribbon1", "german")
    End Sub

    Private Sub btnitalian_Click(sender As Object, e As RibbonControlEventArgs)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", "italian")
        ' Clicking the current language again rewrites the same value and relabels again. Nothing
        ' checks the stored setting first.
        langs("Ribbon1", "italian")
    End Sub

    ''' <summary>
    ''' Same steps as the merge handler, with the width stored under UCfunctions.
    ''' </summary>
    Private Sub btnfunctions_Click(sender As Object, e As RibbonControlEventArgs)
        ' The functions pane repeats the pattern with CTP_functions and the UCfunctions width.
        ' Each handler removes only its own pane variable, so opening this pane leaves any other
        ' open pane in place.
        On Error Resume Next
        If reading_layout = False Then
            Dim f As New frmregister
            f.ShowDialog()
        Else
            ' If the stored text is a number such as 350, it converts to 350 and becomes the width
            ' directly.
            Dim v As Integer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCfunctions", vbNullString)
            '  _____________________________________________________________________________________________________________________________
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
            '  _____________________________________________________________________________________________________________________________
            If CTP_functions IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_functions)
            ' The new UCfunctions is passed straight to Add, and this handler keeps no other
            ' reference to it besides CTP_functions.
            CTP_functions = Globals.ThisAddIn.CustomTaskPanes.Add(New UCfunctions, " ")
            CTP_functions.Visible = False
            ' A stored width of 0 or a negative number counts as unset, because only v > 0 selects
            ' it.
            CTP_functions.Width = IIf(v > 0, v, UCfunctions.f.Label3.Width + (UCfunctions.f.Label3.Width / 23))
            CTP_functions.DockPosition = CTP_dock_position
            CTP_functions.Visible = True
            '  _____________________________________________________________________________________________________________________________
            Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
            '  _____________________________________________________________________________________________________________________________
        End If
    End Sub

    ''' <summary>
    ''' Seeds the default feature-tree settings only while DOSE is missing or empty. Once DOSE holds
    ''' a value the block is skipped, so settings already present are never overwritten here.
    ''' </summary>
    Private Sub add_nodes1()
        ' A missing key or value yields Nothing, which equals "" in a VB string comparison.
        Dim chkv As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "DOSE", vbNullString)
        ' Any non-empty DOSE text skips the whole block, including the string False. DOSE alone
        ' decides whether the defaults are written.
        If chkv = "" Then
            ' Creates the key if it is absent; values already in it are kept.
            My.Computer.Registry.CurrentUser.CreateSubKey("Software\VB and VBA Program Settings\DFE\DFEtabsNodes")
            Dim chkvv As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\VB and VBA Program Settings\DFE\DFEtabsNodes", True)
            ' The Boolean True is stored as the string "True", so after seeding DOSE is non-empty
            ' and the check above skips the block. DOSE is written first, so if a later write
            ' fails, the names after it stay unset and are not seeded on a later call either.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "DOSE", True)
            ' Registry value names match case-insensitively but otherwise literally. The dots,
            ' slashes and trailing "..." are part of each name.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "View", True)
            ' add_nodes1 has no error handler, so a failing write throws out to the caller, and
            ' the rest of the list is not written in that call.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Navigation", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Work Area", True)
            ' Value names are free text. "Reading Layout" and "Row to Column" are each one name,
            ' and only the backslashes in the key path separate keys.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Reading Layout", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Row to Column", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Editing", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Select", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Insert", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Delete", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Select Used Range", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Select Merged Cells", True)
            ' The slash in this name is an ordinary character in a registry value name and does
            ' not create a subkey.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Select Interval Rows / Columns", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Select Specific Cells", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Extend selection to the last used row", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Extend selection to the last used column", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Trim Spaces", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Insert Blank Rows and Columns", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Add Text...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Insert Title Rows...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Fill Blank Cells...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Batch Insert Check Boxes", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Batch Insert Option Buttons", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Color / Delete Rows", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Delete Columns", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Delete Illustrations and Objects", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Batch Delete Check Boxes", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Batch Delete Option Buttons", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Remove All Macros...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Date Picker", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Change Case", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Merge", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Split", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Remove Characters...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Comments", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Write Amounts", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Insert Random Data", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Filter", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Clear", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Format", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Cell Format", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Duplicates", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Count by Color", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Sheets", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Export", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Files Lister", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Hyperlinks", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Delete Sheets", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Sort", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Info.", True)
            ' Sheets was already written above; this write stores the same value again.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Sheets", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Words", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Chars", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Backup", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Languages", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Help", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Online Help", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Video Tutorials", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Register...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "About...", True)
            ' DOSE PRO is a separate value name from DOSE. The check at the top reads only DOSE,
            ' so this value has no part in deciding whether to seed.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "DOSE PRO", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Formula", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Functions", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Formula Helper", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Data Cleaning", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Comparison", True)
            ' Compare Sheets is the last write. Only when a call gets this far are all the names
            ' in the list present under DFEtabsNodes.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Compare Sheets", True)
        End If
    End Sub

End Class
