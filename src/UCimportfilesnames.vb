' Adds to the active Excel worksheet a list of the files in a chosen folder, starting at the
' selected cell, with optional columns for type, folder and full path and an always-added Comments
' column. The folder path comes from a folder dialog, and Enter in either text box runs the same
' import as the button. ListFiles does the sheet work: it fixes the column layout first, then
' writes one row per file. The control values can be saved to the current user's registry and are
' restored on load, keyed by the pane's Name plus each control's Name. Reset clears both the
' controls and those stored values.
Imports Excel = Microsoft.Office.Interop.Excel
Public Class UCimportfilesnames

    Dim fnt As Font
    Public Shared f As UCimportfilesnames
    Private Sub btnbrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnbrowse.Click
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtfolderpath.Text = FolderBrowserDialog1.SelectedPath
        End If

    End Sub
    Private Sub txtfolderpath_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtfolderpath.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnimport_Click(Nothing, EventArgs.Empty)
        End If
    End Sub

    Private Sub txtfolderpath_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtfolderpath.KeyPress
        ' Marking every keystroke handled discards typed characters, so the path is normally set
        ' through the folder dialog or from restored settings.
        e.Handled = True
    End Sub
    Private Sub btnimport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnimport.Click
        ' An empty path stops here with a message before the folder is checked on disk.
        If txtfolderpath.Text = "" Then
            MsgBox(LocalizationService.T("Please fill in folder path"), MsgBoxStyle.Critical, LocalizationService.T("Import Files Names"))
            Return
        End If
        If txtfolderpath.Text <> "" Then
            ' A folder that does not exist or cannot be read is reported instead of being passed
            ' to GetFiles.
            If Not My.Computer.FileSystem.DirectoryExists(txtfolderpath.Text) Then
                MsgBox(LocalizationService.T("Folder not found or cannot be read"), MsgBoxStyle.Critical, LocalizationService.T("Import Files Names"))
                Return
            End If
            ListFiles(txtfolderpath.Text)
        End If
    End Sub

    Private Sub ListFiles(ByVal folderPath As String)
        ' Any failing step is skipped and the next one runs, so the cursor and calculation mode
        ' reset at the end still happen after an error partway through.
        On Error Resume Next
        If chkbackupsheet.Checked Then
            ' The backup is taken before any column is inserted or cell written.
            CopySheet()
        End If
        Dim ci As Integer
        ci = 1
        Dim rng As Excel.Range, c As Long, r As Integer
        Dim ID As Integer
        Dim w, x, y, z, s1, a1 As Integer
        ID = 0 : w = 0 : x = 0 : y = 0 : z = 0 : s1 = 0 : a1 = 0
        c = 1
        Dim wsheet As Excel.Worksheet = DirectCast(Globals.ThisAddIn.Application.ActiveSheet, Excel.Worksheet)
        rng = wsheet.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationManual
        ' The top-left cell of the selection becomes the header cell, and file rows start one row
        ' below it.
        c = rng.Column
        ci = rng.Row
        wsheet.Cells(ci, c).value = "Files Name"
        ' Each optional column sits right after the ones before it: the flags s1, a1 and z each
        ' add 1 once their column exists. With the selection in column C (3) and all three boxes
        ' checked, File Type is 4, Folder Path 5, File Path 6 and Comments 7. With only Folder
        ' Path and File Path checked, they are 4 and 5 and Comments is 6.
        If chkfilestypes.Checked Then
            ID = c + 1
            s1 = 1
            ' Inserting a whole column shifts the existing cells to the right, so data beside the
            ' list is moved rather than overwritten.
            wsheet.Columns(ID).Insert(Excel.Constants.xlRight)
            wsheet.Cells(ci, ID).value = "File Type"
        End If
        If chkfolderpath.Checked Then
            w = c + 1 + s1
            wsheet.Columns(w).Insert(Excel.Constants.xlRight)
            wsheet.Cells(ci, w).value = "Folder Path"
            a1 = 1
        End If
        If chkfilespath.Checked Then
            x = c + 1 + s1 + a1
            wsheet.Columns(x).Insert(Excel.Constants.xlRight)
            wsheet.Cells(ci, x).value = "File Path"
            z = 1
        End If
        ' The Comments column is always added after the optional ones and only gets its header.
        wsheet.Columns(c + s1 + a1 + z + y + 1).Insert(Excel.Constants.xlRight)
        wsheet.Cells(ci, c + s1 + a1 + z + y + 1).value = "Comments"

        ci = ci + 1
        ' With an extension given, only the folder itself is searched with the pattern "*." plus
        ' that text, so "pdf" becomes "*.pdf". With the box empty, every file in the folder and
        ' all its subfolders is listed.
        If Not txtfiletype.Text = "" Then
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(folderPath, FileIO.SearchOption.SearchTopLevelOnly, "*." + txtfiletype.Text)
                ' The cell links to the full path but shows only the name without extension, so
                ' C:\Docs\report.pdf appears as "report".
                wsheet.Cells(ci, c).Formula = "=HYPERLINK(""" + foundFile + """,""" + System.IO.Path.GetFileNameWithoutExtension(foundFile) + """)"
                If chkfilestypes.Checked Then
                    ' GetExtension keeps the leading dot, so the cell holds ".pdf" rather than
                    ' "pdf".
                    wsheet.Cells(ci, ID).value = System.IO.Path.GetExtension(foundFile)
                End If
                If chkfolderpath.Checked Then
                    ' The folder link uses the file's own directory, so files found in subfolders
                    ' link to those subfolders rather than to the chosen root.
                    wsheet.Cells(ci, w).Formula = "=HYPERLINK(""" + System.IO.Path.GetDirectoryName(foundFile) + """,""" + System.IO.Path.GetDirectoryName(foundFile) + """)"
                End If
                If chkfilespath.Checked Then
                    wsheet.Cells(ci, x).value = foundFile
                End If
                ci = ci + 1
            Next
        Else
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(folderPath, FileIO.SearchOption.SearchAllSubDirectories)
                wsheet.Cells(ci, c).Formula = "=HYPERLINK(""" + foundFile + """,""" + System.IO.Path.GetFileNameWithoutExtension(foundFile) + """)"
                If chkfilestypes.Checked Then
                    wsheet.Cells(ci, ID).value = System.IO.Path.GetExtension(foundFile)
                End If
                If chkfolderpath.Checked Then
                    wsheet.Cells(ci, w).Formula = "=HYPERLINK(""" + System.IO.Path.GetDirectoryName(foundFile) + """,""" + System.IO.Path.GetDirectoryName(foundFile) + """)"
                End If
                If chkfilespath.Checked Then
                    wsheet.Cells(ci, x).value = foundFile
                End If
                ci = ci + 1
            Next
        End If
        ' Calculation is set back to automatic, whatever mode it was in before the import.
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
    End Sub
    Private Sub txtfiletype_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtfiletype.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnimport_Click(Nothing, EventArgs.Empty)
        End If
    End Sub
    Private Sub UCimportfilesnames_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each load overwrites the shared field with this instance, so it refers to the most
        ' recently loaded pane.
        f = Me
        LocalizationService.Instance.ApplyTo(Me) ' apply localization
        LoadRememberedSettings()
    End Sub
    Private Sub LoadRememberedSettings()
        On Error Resume Next
        ' The key is opened only to test that it exists; when it is missing, every control keeps
        ' its current value.
        Dim rkApp As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        If rkApp Is Nothing Then
        Else
            rkApp.Close()
            ' An empty stored folder path resets all inputs to empty and unchecked instead of
            ' restoring the other values.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + "txtfolderpath", True) = "" Then
                txtfolderpath.Text = ""
                txtfiletype.Text = ""
                chkfilestypes.Checked = False
                chkfolderpath.Checked = False
                chkfilespath.Checked = False
                chkdeleteoption.Checked = False
                chkbackupsheet.Checked = False
            Else
                ' Values are read both from controls inside group boxes and from controls placed
                ' directly on the pane. A missing checkbox or radio value defaults to True, a
                ' missing text to "", and a missing number keeps the current value.
                For Each c As Control In Me.Controls
                    If TypeOf c Is GroupBox Then
                        For Each chk As CheckBox In c.Controls.OfType(Of CheckBox)
                            ' SetValue stores Booleans as text, and the assignment converts that
                            ' text back through implicit conversion.
                            chk.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + chk.Name, True)
                        Next
                        For Each rb As RadioButton In c.Controls.OfType(Of RadioButton)
                            rb.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + rb.Name, True)
                        Next
                        For Each txt As TextBox In c.Controls.OfType(Of TextBox)
                            txt.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txt.Name, "")
                        Next
                        For Each num As NumericUpDown In c.Controls.OfType(Of NumericUpDown)
                            num.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + num.Name, num.Value)
                        Next
                    End If
                    If TypeOf c Is CheckBox Then
                        ' Each top-level checkbox found triggers a pass over all top-level
                        ' checkboxes, so the same stored values are reapplied once per checkbox.
                        For Each chk As CheckBox In Me.Controls.OfType(Of CheckBox)
                            chk.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + chk.Name, True)
                        Next
                    End If
                    If TypeOf c Is RadioButton Then
                        For Each rb As RadioButton In Me.Controls.OfType(Of RadioButton)
                            rb.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + rb.Name, True)
                        Next
                    End If
                    If TypeOf c Is TextBox Then
                        For Each txt As TextBox In Me.Controls.OfType(Of TextBox)
                            txt.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txt.Name, "")
                        Next
                    End If
                    If TypeOf c Is NumericUpDown Then
                        For Each num As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)
                            num.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + num.Name, num.Value)
                        Next
                    End If
                Next
            End If
        End If
    End Sub
    Private Sub UCimportfilesnames_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        On Error Resume Next
        ' When SuppressSave reports true for this pane, the resize is not recorded.
        If PaneChrome.SuppressSave(Me) Then
            Return
        End If

        ' The width of CTP_importfilesnames is stored under this pane's name, separate from the
        ' per-control settings key.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCimportfilesnames", CTP_importfilesnames.Width)
    End Sub
    Private Sub btnslide_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnslide.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Only the left button opens the menu, at the click point relative to the button.
            ContextMenuStrip1.Show(btnslide, e.Location)
        End If
    End Sub
    Private Sub RememberMySettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next
        ' The key is created first, because LoadRememberedSettings restores nothing when the key cannot be opened.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF").Close()
        Dim rkApp As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        rkApp.Close()

        ' Values are written under the same pane-plus-control names and the same two control
        ' levels that LoadRememberedSettings reads, so the two routines must change together.
        For Each c As Control In Me.Controls
            If TypeOf c Is GroupBox Then
                For Each chk As CheckBox In c.Controls.OfType(Of CheckBox)
                    ' Checked states are written as Booleans, which the registry stores as text.
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + chk.Name, chk.Checked)
                Next
                For Each rb As RadioButton In c.Controls.OfType(Of RadioButton)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + rb.Name, rb.Checked)
                Next
                For Each txt As TextBox In c.Controls.OfType(Of TextBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txt.Name, txt.Text)
                Next
                For Each num As NumericUpDown In c.Controls.OfType(Of NumericUpDown)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + num.Name, num.Value)
                Next
            End If
            If TypeOf c Is CheckBox Then
                For Each chk As CheckBox In Me.Controls.OfType(Of CheckBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + chk.Name, chk.Checked)
                Next
            End If
            If TypeOf c Is RadioButton Then
                For Each rb As RadioButton In Me.Controls.OfType(Of RadioButton)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + rb.Name, rb.Checked)
                Next
            End If
            If TypeOf c Is TextBox Then
                For Each txt As TextBox In Me.Controls.OfType(Of TextBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + txt.Name, txt.Text)
                Next
            End If
            If TypeOf c Is NumericUpDown Then
                For Each num As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + num.Name, num.Value)
                Next
            End If
        Next

    End Sub
    ''' <summary>
    ''' Errors are ignored so that a control with no stored value, whose DeleteValue call raises an
    ''' error, does not stop the remaining deletions.
    ''' </summary>
    Private Sub ResetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next

        txtfolderpath.Text = ""
        txtfiletype.Text = ""
        chkfilestypes.Checked = False
        chkfolderpath.Checked = False
        chkfilespath.Checked = False
        chkdeleteoption.Checked = False
        chkbackupsheet.Checked = False

        For Each c As Control In Me.Controls
            If TypeOf c Is GroupBox Then
                ' Every child of a group box, whatever its type, has its stored value removed by
                ' name.
                For Each rc As Control In c.Controls.OfType(Of Control)
                    Dim rkApp As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                    rkApp.DeleteValue(Me.Name + rc.Name)
                    rkApp.Close()
                Next
            End If
            ' This inner loop runs once per top-level control, so the top-level values are deleted
            ' repeatedly; repeats after the first only raise ignored errors.
            For Each rc As Control In Me.Controls.OfType(Of Control)
                Dim rkApp As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                rkApp.DeleteValue(Me.Name + rc.Name)
                rkApp.Close()
            Next
        Next


    End Sub

    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        ' Navigate1 is given the help page address for this import pane.
        Navigate1("https://symetra.com/excel-import-files-names/")
    End Sub

End Class
