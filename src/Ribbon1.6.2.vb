' Supplies part of an Excel ribbon's behaviour: seeding per-user registry settings, opening a
' target through the shell, watching the Escape key, and extending the current selection.
' add_nodes1 acts as a first-run initializer: it writes a True value for each listed name under
' the DFEtabsNodes key, but only when the DOSE value is missing or empty, so later changes to
' those values are left alone. Timer1_Tick and btnselectrange_Click work through the class-level
' flags get_out and reading_layout rather than through parameters. btnselectrange_Click selects
' the visible cells running from the current selection to the bottom-right corner of the
' worksheet's used range.
Imports Microsoft.Office.Tools.Ribbon
Imports stdole
Imports System.Drawing
Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.Win32
Imports MySql.Data.MySqlClient
Imports System.Diagnostics

Partial Public Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    ''' <summary>
    ''' Writes the default True setting for every named entry, guarded by the DOSE value acting as a
    ''' "already seeded" marker, so calling it on each load is harmless after the first run.
    ''' </summary>
    Private Sub add_nodes1()
        ' GetValue returns Nothing when the key or the DOSE value does not exist, and
        ' CStr(Nothing) gives "", so the block runs on a first run; once DOSE holds "True" the
        ' whole block is skipped.
        If CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "DOSE", Nothing)) = "" Then
            ' CreateSubKey creates the key or opens it if it is already there, and the returned
            ' handle is closed at once so no handle stays open for this step.
            My.Computer.Registry.CurrentUser.CreateSubKey("Software\VB and VBA Program Settings\DFE\DFEtabsNodes").Close()
            Dim registerKey As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\VB and VBA Program Settings\DFE\DFEtabsNodes", True)
            ' DOSE is written before every other name, so if a later write fails the marker is
            ' already set and the next run will not retry the remaining values. A Boolean passed
            ' to SetValue is stored as a string value, so the stored text is "True", which is what
            ' makes the check above non-empty later.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "DOSE", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "View", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Navigation", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Work Area", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Reading Layout", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Row to Column", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Editing", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Select", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Insert", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Delete", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Text", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Format", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Select Used Range", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Select Merged Cells", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Select Interval Rows / Columns", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Select Specific Cells", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Extend selection to the last used row", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Extend selection to the last used column", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Trim Spaces", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Insert Blank Rows and Columns", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Add Text...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Extract Text...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Remove by Position...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Reverse Text Order...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Insert Title Rows...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Fill Blank Cells...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Batch Insert Or Delete Check Boxes", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Batch Insert Or Delete Option Buttons", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Color / Delete Rows", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Delete Columns", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Delete Illustrations and Objects", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Remove All Macros...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Alternate Row / Column Shading...", True)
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
            ' "Format" was already written above under the same value name, so this write only
            ' sets the same value again and the key still holds a single "Format" entry.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Format", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Cell Format", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Duplicates", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Count by Color", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Sheets", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Export", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Files Lister", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Convert Hyperlinks...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Sheets Names to Hyperlinks...", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Delete Sheets", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Sort Sheets", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Info.", True)
            ' "Sheets" is also written a second time under the same name, leaving one value with
            ' the same content.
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
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Formula", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Functions", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Formula Helper", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Data Cleaning", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Comparison", True)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DFEtabsNodes", "Compare Sheets", True)
            ' Releases the writable handle opened before the SetValue calls; those calls open and
            ' close the key by path on their own.
            registerKey.Close()


        End If
    End Sub
    ''' <summary>
    ''' Hands NavTo to the operating system shell as it stands, so a web address opens in the
    ''' default browser, a document opens in its associated program and an executable path is
    ''' launched. No check is made on the string, and a target the shell cannot start raises an
    ''' exception to the caller.
    ''' </summary>
    Public Sub Navigate(NavTo As String)
        System.Diagnostics.Process.Start(NavTo)
    End Sub

    ''' <summary>
    ''' Polls the keyboard on each timer tick and records an Escape press in the shared get_out
    ''' flag; this handler only ever sets the flag to True and never clears it.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs)
        ' GetAsyncKeyState returns a non-zero value when the key is down now or was pressed since
        ' the previous query, so a short tap between two ticks is still caught.
        If GetAsyncKeyState(Keys.Escape) <> 0 Then get_out = True

    End Sub


    ''' <summary>
    ''' Extends the selection from its current top-left start to the last row and last column of the
    ''' used range, keeping only cells that are not hidden.
    ''' </summary>
    Private Sub btnselectrange_Click(sender As Object, e As RibbonControlEventArgs)
        ' With this in effect, any statement that raises an error is skipped and execution
        ' continues with the next line, so a failed step ends the click with no message shown.
        On Error Resume Next
        ' When reading_layout is False the registration form is shown modally instead, and the
        ' method returns after it closes without changing the selection.
        If reading_layout = False Then
            Dim register As New frmregister()
            register.ShowDialog()
            Exit Sub
        End If
        Dim s1 As Excel.Range
        Dim ws1 As Excel.Worksheet
        ws1 = Globals.ThisAddIn.Application.ActiveSheet
        ' Builds the range again on the active sheet from the selection's address text, so s1
        ' covers the same cells as the current selection.
        s1 = ws1.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)
        Dim rowA As Long = ws1.Cells(ws1.Rows.Count, 1).End(Microsoft.Office.Interop.Excel.XlDirection.xlUp).Row
        Dim columnA As Long = ws1.Cells(1, ws1.Columns.Count).End(Microsoft.Office.Interop.Excel.XlDirection.xlToLeft).Column

        ' Range(first, second) spans the rectangle between both corners, and the end corner is the
        ' used range's last row and column in sheet coordinates. Example: selection C5 and used
        ' range A1:F20 give C5:F20, and with filtered rows 8 to 10 hidden only the visible cells
        ' are selected. If the selection lies beyond that corner, say H30, the rectangle still
        ' covers both, giving F20:H30.
        ws1.Range(s1.Address, ws1.Cells(ws1.UsedRange.Rows(ws1.UsedRange.Rows.Count).Row, ws1.UsedRange.Columns(ws1.UsedRange.Columns.Count).column).address).Rows.SpecialCells(Excel.XlCellType.xlCellTypeVisible).Select()

    End Sub

End Class
