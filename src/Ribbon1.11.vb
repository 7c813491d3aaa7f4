' Holds ribbon click handlers and a settings helper for an Excel add-in. Both click handlers first
' check the shared reading_layout flag. When the flag is False they show the frmregister dialog
' modally and stop, so a tool runs only when it is True. One handler rebuilds the
' import-file-names task pane, sizing it from a width kept in the registry. The other stretches
' the current selection to the end of the used range and selects only its visible cells.
' add_nodes1 seeds a registry key with a True value per node name on first use, and Navigate
' passes a path or address to Process.Start.
Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.Office.Tools
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports System

Partial Public Class Ribbon1
    Inherits RibbonBase

    ''' <summary>
    ''' Rebuilds the import-file-names task pane from scratch on every click, using a stored width
    ''' when one exists and a width derived from a label otherwise.
    ''' </summary>
    Private Sub btnimportfilesnames_Click(sender As Object, e As RibbonControlEventArgs)

        ' A failing statement is skipped and the next one runs, so the cursor is still reset at
        ' the end even if building the pane fails partway.
        On Error Resume Next

        ' Gate shared with the other button: when reading_layout is False, only the frmregister
        ' dialog is shown and nothing else happens.
        If reading_layout = False Then
            Dim registration As New frmregister
            registration.ShowDialog()
            Exit Sub
        End If
        Dim width As Integer
        ' When the Panes value is missing, GetValue returns Nothing and CInt turns it into 0,
        ' which sends the pane to the fallback width below.
        width = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCimportfilesnames", Nothing))

        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        ' Any earlier pane is removed first, so repeated clicks leave exactly one pane, backed by
        ' a fresh UCimportfilesnames control.
        If CTP_importfilesnames IsNot Nothing Then Globals.ThisAddIn.CustomTaskPanes.Remove(CTP_importfilesnames)
        ' The pane title is a single space.
        CTP_importfilesnames = Globals.ThisAddIn.CustomTaskPanes.Add(New UCimportfilesnames, " ")
        ' The pane is kept hidden while its width and dock position are applied, and is shown only
        ' once both are set.
        CTP_importfilesnames.Visible = False
        ' A stored width above zero wins. Otherwise the width is Label3's width plus one
        ' twenty-third of it, computed as a Double and rounded by CInt: 230 gives 230 + 10 = 240,
        ' and 100 gives 104.35, which rounds to 104. IIf evaluates both branches, so the label
        ' expression is always computed.
        CTP_importfilesnames.Width = CInt(IIf(width > 0, width, UCimportfilesnames.f.Label3.Width + UCimportfilesnames.f.Label3.Width / 23))
        ' Uses the shared CTP_dock_position so this pane docks like the other panes that read it.
        CTP_importfilesnames.DockPosition = CTP_dock_position
        CTP_importfilesnames.Visible = True
        ' PaneChrome.Attach is called only after the pane is visible and sized.
        PaneChrome.Attach(CTP_importfilesnames)
        ' Restores the normal cursor that was switched to the wait cursor before the pane was
        ' built.
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault

    End Sub
    ''' <summary>
    ''' Writes default settings only when the DOSE value is empty or absent, so once it exists,
    ''' later calls leave every stored choice untouched.
    ''' </summary>
    Private Sub add_nodes1()
        ' CStr of Nothing is an empty string, so a missing key and a missing value both lead into
        ' the seeding branch.
        If CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "DOSE", Nothing)) = "" Then

            ' CreateSubKey opens the key if it exists and creates it otherwise; the handle is
            ' closed at once because the writes below go through SetValue with full paths.
            My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DFEtabsNodes").Close()
            Dim subkey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", True)
            subkey.Close()
            ' A Boolean passed to SetValue is stored as the string "True", so DOSE reads back
            ' non-empty and the test above skips seeding on the next call.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "DOSE", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "View", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Navigation", True)

            ' Each node name becomes its own value set to True; names with slashes or dots are
            ' allowed because only the key path is split on backslashes.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Work Area", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Reading Layout", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Row to Column", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Editing", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Select", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Insert", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Delete", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Text", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Format", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Select Used Range", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Select Merged Cells", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Select Interval Rows / Columns", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Select Specific Cells", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Extend selection to the last used row", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Extend selection to the last used column", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Trim Spaces", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Insert Blank Rows and Columns", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Add Text...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Extract Text...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Remove by Position...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Reverse Text Order...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Insert Title Rows...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Fill Blank Cells...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Batch Insert Or Delete Check Boxes", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Batch Insert Or Delete Option Buttons", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Color / Delete Rows", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Delete Columns", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Delete Illustrations and Objects", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Remove All Macros...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Alternate Row / Column Shading...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Date Picker", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Change Case", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Merge", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Split", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Remove Characters...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Comments", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Write Amounts", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Insert Random Data", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Filter", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Clear", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Format", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Cell Format", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Duplicates", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Count by Color", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Sheets", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Export", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Files Lister", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Convert Hyperlinks...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Sheets Names to Hyperlinks...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Delete Sheets", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Sort Sheets", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Info.", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Sheets", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Words", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Chars", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Backup", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Languages", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Help", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Online Help", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Video Tutorials", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Register...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "About...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Formula", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Functions", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Formula Helper", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Data Cleaning", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Comparison", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsNodes", "Compare Sheets", True)


        End If
    End Sub
    ''' <summary>
    ''' Hands the given path or address straight to Process.Start with no checks; an invalid target
    ''' throws to the caller, because this procedure has no error handler.
    ''' </summary>
    Public Sub Navigate(ByVal NavTo As String)
        System.Diagnostics.Process.Start(NavTo)
    End Sub

    ''' <summary>
    ''' Extends the current selection down and right to the bottom-right corner of the used range
    ''' and selects only the visible cells in that block, so hidden or filtered rows drop out.
    ''' </summary>
    Private Sub btnselectrange_Click(sender As Object, e As RibbonControlEventArgs)

        ' If no visible cells remain, SpecialCells raises an error; this line makes execution skip
        ' it, leaving the old selection in place.
        On Error Resume Next

        ' Same registration gate as the pane button: when reading_layout is False, only the dialog
        ' is shown.
        If reading_layout = False Then
            Dim registration As New frmregister
            registration.ShowDialog()
            Exit Sub
        End If
        Dim selrange As Excel.Range, sheet As Excel.Worksheet
        ' The block is built on the active sheet, so the selection must belong to that sheet.
        sheet = Globals.ThisAddIn.Application.ActiveSheet

        ' Rebuilds the selection as a range on the sheet object from its address string.
        selrange = sheet.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)
        Dim LastRow As Long = sheet.Cells(sheet.Rows.Count, 1).End(Excel.XlDirection.xlUp).Row
        Dim LastColumn As Long = sheet.Cells(1, sheet.Columns.Count).End(Excel.XlDirection.xlToLeft).Column

        ' UsedRange.Rows(Count).Row gives an absolute row number even when the used range starts
        ' below row 1. For example, used range C5:F20 has 16 rows, and Rows(16).Row is 20. With
        ' the selection at B3, the block is B3:F20. Range(cell1, cell2) spans the rectangle around
        ' both corners, so a selection beyond the used range still yields a block.
        sheet.Range(selrange.Address, _
              sheet.Cells(sheet.UsedRange.Rows(sheet.UsedRange.Rows.Count).Row _
              , sheet.UsedRange.Columns(sheet.UsedRange.Columns.Count).column).address).Rows. _
              SpecialCells(Excel.XlCellType.xlCellTypeVisible).Select()
    End Sub

End Class
