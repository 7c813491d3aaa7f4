' Lists the active workbook's sheets in a checked list and exports each checked, visible sheet to
' its own file, in the format chosen in cfileformat. The files go into a subfolder, named after
' the workbook, inside a folder the user picks. Load fills the list and then restores control
' values saved per user in the registry. A context menu stores or deletes those values; each value
' name is the form's Name followed by the control's Name. The last chosen parent folder and the
' pane width are kept under separate registry keys.
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Win32
Imports System.IO
Public Class UCexportsheets

    ''' <summary>
    ''' Shared reference to the most recently loaded instance, assigned in Load; it stays Nothing
    ''' until a Load has run.
    ''' </summary>
    Public Shared f As UCexportsheets

    Private Sub UCexportsheets_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A failing statement, such as one reached with no active workbook, is skipped instead of
        ' stopping the load, so the list may end up partly filled.
        On Error Resume Next
        f = Me

        ' Index 0 (xlsx) is the default until LoadRememberedSettings restores a saved choice.
        cfileformat.SelectedIndex = 0
        LocalizationService.Instance.ApplyTo(Me)
        Dim ws As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet      ' worksheet in question

        ' Excel collections are 1-based but the checked list is 0-based, so the sheet at position
        ' 1 becomes item 0; each added item is checked right after it is added.
        For InxSheet As Long = 1 To Globals.ThisAddIn.Application.ActiveWorkbook.Sheets.Count
            cklsheets.Items.Add(Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(InxSheet).Name)
            cklsheets.SetItemCheckState((InxSheet - 1), CheckState.Checked)
        Next
        ' Runs after the list is filled and the default format is set, so any saved values
        ' overwrite those defaults.
        LoadRememberedSettings()
    End Sub
    ''' <summary>
    ''' Restores saved control values from the per-user settings key. When that key does not exist,
    ''' nothing is read and the defaults from Load stay. The key is opened here to test that it
    ''' exists; the values themselves are read through My.Computer.Registry.GetValue with the full
    ''' path.
    ''' </summary>
    Private Sub LoadRememberedSettings()
        On Error Resume Next

        Dim key1 As RegistryKey
        key1 = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        If key1 Is Nothing Then
        Else


            ' An empty stored format value counts as no saved choice, so the two defaults are
            ' applied instead of reading each control.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "cfileformat", True) = "" Then
                cfileformat.SelectedIndex = 0
                chkopenfolder.Checked = True
            Else


                Dim ctl As Control
                ' Only direct children of top-level group boxes and top-level controls are
                ' visited; controls nested deeper are not restored.
                For Each ctl In Me.Controls

                    If TypeOf ctl Is GroupBox Then

                        For Each ComboBox1 As ComboBox In ctl.Controls.OfType(Of ComboBox)()

                            ' The save handler writes SelectedIndex as a string, which is
                            ' converted back here; for example, a stored "4" selects CSV. A
                            ' missing value gives index 0.
                            ComboBox1.SelectedIndex = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ComboBox1.Name, 0)

                        Next


                        For Each CheckBox1 As CheckBox In ctl.Controls.OfType(Of CheckBox)()
                            ' The stored value is converted back to Boolean; a missing value
                            ' leaves the box checked.
                            CheckBox1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & CheckBox1.Name, True)
                        Next

                        For Each ctl4 As RadioButton In ctl.Controls.OfType(Of RadioButton)()
                            ctl4.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ctl4.Name, True)
                        Next


                        For Each t As TextBox In ctl.Controls.OfType(Of TextBox)()

                            ' For txtview the save handler stores a color name, not text, and that
                            ' name is placed into Text here as it stands.
                            t.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & t.Name, "")
                        Next


                        For Each num As NumericUpDown In ctl.Controls.OfType(Of NumericUpDown)()
                            ' The default is the control's current Value, so a missing entry
                            ' leaves it unchanged. A stored number outside Minimum..Maximum makes
                            ' the assignment fail, and that failure is skipped.
                            num.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & num.Name, num.Value)
                        Next




                    End If
                    ' Each top-level control of a matching type reloads every top-level control of
                    ' that type, not just ctl. The repeats write the same values again, so the
                    ' result does not change.
                    If TypeOf ctl Is ComboBox Then
                        For Each ComboBox1 As ComboBox In Me.Controls.OfType(Of ComboBox)()

                            ComboBox1.SelectedIndex = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ComboBox1.Name, 0)

                        Next
                    End If
                    If TypeOf ctl Is CheckBox Then
                        For Each CheckBox1 As CheckBox In Me.Controls.OfType(Of CheckBox)()
                            CheckBox1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & CheckBox1.Name, True)
                        Next

                    End If
                    If TypeOf ctl Is RadioButton Then
                        For Each ctl4 As RadioButton In Me.Controls.OfType(Of RadioButton)()
                            ctl4.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ctl4.Name, True)
                        Next

                    End If
                    If TypeOf ctl Is TextBox Then

                        For Each t As TextBox In Me.Controls.OfType(Of TextBox)()
                            t.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & t.Name, "")
                        Next

                    End If
                    If TypeOf ctl Is NumericUpDown Then

                        For Each num As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)()
                            num.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & num.Name, num.Value)
                        Next



                    End If
                Next

            End If

            ' Closes the key that was opened only to test whether it exists.
            key1.Close()
        End If

    End Sub

    Private Sub btnexport_Click(sender As Object, e As EventArgs) Handles btnexport.Click
        Call Copy_Every_Sheet_To_New_Workbook()
    End Sub

    ''' <summary>
    ''' Validates the format, asks for a parent folder (starting at the last one used), and creates
    ''' a subfolder named after the active workbook. With events off and manual calculation, it
    ''' copies each checked, visible sheet into a new workbook, saves or exports that copy, and
    ''' closes it. Finally it reports the outcome and restores the previous application settings.
    ''' </summary>
    Sub Copy_Every_Sheet_To_New_Workbook()

        Dim thefile As String
        Dim thefileformat As Long
        Dim exportFailed As Boolean = False
        Dim prevEvents As Boolean
        Dim prevCalc As Excel.XlCalculation
        ' With errors resumed, a failed save cannot stop the loop; each save clears Err first and
        ' checks Err.Number afterwards to record the failure.
        On Error Resume Next
        ' An empty Text means no format is selected, so the export stops before any dialog opens.
        If cfileformat.Text = "" Then
            MsgBox(LocalizationService.T("Please select File Format"), vbCritical, LocalizationService.T("Export worksheets"))
        Else
            Dim Path1 As String
            ' A missing value returns Nothing, which compares equal to "", so the dialog opens at
            ' its own default location.
            Path1 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DSE", "LD", Nothing)
            If Path1 = "" Then

            Else
                FolderBrowserDialog1.SelectedPath = Path1
            End If
            Dim result As DialogResult = FolderBrowserDialog1.ShowDialog()

            If (result = DialogResult.OK) Then

                With Globals.ThisAddIn.Application
                    ' Events are turned off and calculation set to manual for the copy loop. They
                    ' are restored to their previous settings after the loop, so both stay in this state until the
                    ' export finishes.
                    prevEvents = .EnableEvents
                    prevCalc = .Calculation
                    .EnableEvents = False
                    .Calculation = Excel.XlCalculation.xlCalculationManual
                End With


                Dim newwb As Excel.Workbook
                Dim currentwb As Excel.Workbook

                currentwb = Globals.ThisAddIn.Application.ActiveWorkbook


                ' The chosen folder is stored before any sheet is copied, so it is remembered even
                ' if the export fails.
                My.Computer.Registry.CurrentUser.CreateSubKey("Software\VB and VBA Program Settings\DFE\DSE")
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DSE", "LD", FolderBrowserDialog1.SelectedPath)

                Dim path As String
                ' For example, choosing C:\Out with workbook Book1.xlsx gives C:\Out\Book1.xlsx, a
                ' folder whose name keeps the workbook's extension.
                path = FolderBrowserDialog1.SelectedPath & "\" & currentwb.Name

                ' MkDir errors are skipped, so the folder's existence is checked again. On
                ' failure, events and calculation are restored here because the restore at the end
                ' would not be reached.
                If (Not System.IO.Directory.Exists(path)) Then
                    MkDir(path)
                    If (Not System.IO.Directory.Exists(path)) Then
                        MsgBox(LocalizationService.T("Cannot create the folder ") & path, vbCritical, LocalizationService.T("Export worksheets"))
                        With Globals.ThisAddIn.Application
                            .EnableEvents = prevEvents
                            .Calculation = prevCalc
                        End With
                        Exit Sub
                    End If
                End If

                ' Sheets are looked up by the names shown in the list. Checked sheets that are
                ' hidden or very hidden are skipped without any message.
                For x As Integer = 0 To cklsheets.CheckedItems.Count - 1
                    If Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(cklsheets.CheckedItems(x).ToString).Visible = Excel.XlSheetVisibility.xlSheetVisible Then
                        ' Copy with no destination puts the sheet into a new workbook and
                        ' activates it, which is why ActiveWorkbook is read right after.
                        Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(cklsheets.CheckedItems(x).ToString).Copy()
                        newwb = Globals.ThisAddIn.Application.ActiveWorkbook
                        With newwb
                            ' If the active workbook is still the source, no copy was made; a
                            ' message is shown, nothing is saved for this sheet and exportFailed
                            ' is not set.
                            If currentwb.Name = .Name Then
                                MsgBox(LocalizationService.T("Your answer is NO in the security dialog"), MsgBoxStyle.Information, LocalizationService.T("Export worksheets"))
                            Else
                                ' The order of the cfileformat items must match these cases.
                                ' Indexes 5 and 6 both give .txt and differ only in text encoding.
                                Select Case cfileformat.SelectedIndex
                                    Case 0
                                        thefile = ".xlsx"
                                        thefileformat = Excel.XlFileFormat.xlOpenXMLWorkbook
                                    Case 1
                                        thefile = ".xlsm"
                                        thefileformat = Excel.XlFileFormat.xlOpenXMLWorkbookMacroEnabled
                                    Case 2
                                        thefile = ".xlsb"
                                        thefileformat = Excel.XlFileFormat.xlExcel12
                                    Case 3
                                        thefile = ".xls"
                                        thefileformat = Excel.XlFileFormat.xlWorkbookNormal
                                    Case 4
                                        thefile = ".csv"
                                        thefileformat = Excel.XlFileFormat.xlCSV
                                    Case 5
                                        thefile = ".txt"
                                        thefileformat = Excel.XlFileFormat.xlCurrentPlatformText
                                    Case 6
                                        thefile = ".txt"
                                        thefileformat = Excel.XlFileFormat.xlUnicodeText
                                    Case 7
                                        thefile = ".prn"
                                        thefileformat = Excel.XlFileFormat.xlTextPrinter
                                    Case 8
                                        thefile = ".html"
                                        thefileformat = Excel.XlFileFormat.xlHtml
                                    Case 9
                                        thefile = ".mhtml"
                                        thefileformat = Excel.XlFileFormat.xlWebArchive
                                    Case 10
                                        thefile = ".pdf"
                                        ' PDF does not use SaveAs; the jump skips the save block
                                        ' and goes to the fixed-format export below.
                                        GoTo PDF
                                End Select

                                Err.Clear()
                                ' The new workbook holds only the copied sheet, so the file takes
                                ' that sheet's name; a sheet named Sales exported as CSV becomes
                                ' path\Sales.csv.
                                .SaveAs(path & "\" & .Sheets(1).Name & thefile, thefileformat)
                                If Err.Number <> 0 Then exportFailed = True
                                ' The copy is closed whether or not the save succeeded.
                                .Close()

                                ' Skips the PDF block, which is reached only through the jump from
                                ' Case 10.
                                Continue For
PDF:
                                Err.Clear()
                                ' IgnorePrintAreas:=True exports the whole sheet rather than any
                                ' set print area, starting from page 1.
                                newwb.ExportAsFixedFormat(Type:=Excel.XlFixedFormatType.xlTypePDF, Filename:=path & "\" & newwb.Sheets(1).Name & thefile, Quality:=Excel.XlFixedFormatQuality.xlQualityStandard, IncludeDocProperties:=True, IgnorePrintAreas:=True, From:=1, OpenAfterPublish:=False)
                                If Err.Number <> 0 Then exportFailed = True
                                ' Close(False) discards the temporary copy without asking to save
                                ' it.
                                newwb.Close(False)
                            End If
                        End With

                    End If
                Next

                ' The message is shown only when the folder is not opened, or when a sheet could not
                ' be written. Either way, path is the
                ' workbook subfolder, not the chosen parent folder.
                If exportFailed Then
                    ' A failure takes priority: the open-folder option is ignored whenever any
                    ' save or export failed.
                    MsgBox(LocalizationService.T("Some sheets could not be exported to ") & path, MsgBoxStyle.Critical, LocalizationService.T("Export worksheets"))
                ElseIf chkopenfolder.Checked = False Then
                    MsgBox(LocalizationService.T("You can find the files in ") & path, MsgBoxStyle.Information, LocalizationService.T("Export worksheets"))
                Else
                    ' Opens the workbook subfolder through the shell.
                    System.Diagnostics.Process.Start(path)
                End If

                ' Restores the events and calculation settings captured before the copy loop.
                With Globals.ThisAddIn.Application
                    .EnableEvents = prevEvents
                    .Calculation = prevCalc
                End With

            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks every item in the sheet list.
    ''' </summary>
    Private Sub btnall_Click(sender As Object, e As EventArgs) Handles btnall.Click
        For InxSheet As Integer = 0 To cklsheets.Items.Count - 1
            cklsheets.SetItemCheckState(InxSheet, CheckState.Checked)
        Next
    End Sub

    ''' <summary>
    ''' Unchecks every item; exporting with nothing checked still creates the subfolder and reports
    ''' it.
    ''' </summary>
    Private Sub btnnone_Click(sender As Object, e As EventArgs) Handles btnnone.Click

        For InxSheet As Integer = 0 To cklsheets.Items.Count - 1
            cklsheets.SetItemCheckState(InxSheet, CheckState.Unchecked)
        Next
    End Sub

    ''' <summary>
    ''' Stores the pane width in the Panes key under the value name UCexportsheets, unless
    ''' PaneChrome.SuppressSave returns True for this instance.
    ''' </summary>
    Private Sub UCexportsheets_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        On Error Resume Next
        If PaneChrome.SuppressSave(Me) Then
            Return
        End If
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCexportsheets", CLng(CTP_exportsheets.Width))
    End Sub

    ''' <summary>
    ''' A left click opens the settings menu at the click point, relative to the button.
    ''' </summary>
    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown
        If e.Button = MouseButtons.Left Then
            ContextMenuStrip1.Show(btnslide, e.Location)
        End If
    End Sub

    ''' <summary>
    ''' Saves the current control values under the settings key, using the same value names that
    ''' LoadRememberedSettings reads. A form named X with control cfileformat gives the value name
    ''' Xcfileformat. CreateSubKey makes sure the key exists before anything is written.
    ''' </summary>
    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF").Close()

        Dim key As Microsoft.Win32.RegistryKey
        key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)

        Dim ctl As Control
        For Each ctl In Me.Controls
            If TypeOf ctl Is GroupBox Then


                For Each ComboBox1 As ComboBox In ctl.Controls.OfType(Of ComboBox)()

                    ' SelectedIndex is stored as a string; nothing selected stores "-1".
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ComboBox1.Name, CStr(ComboBox1.SelectedIndex))

                Next

                For Each CheckBox1 As CheckBox In ctl.Controls.OfType(Of CheckBox)()

                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & CheckBox1.Name, CheckBox1.Checked)

                Next


                For Each ctl4 As RadioButton In ctl.Controls.OfType(Of RadioButton)()

                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ctl4.Name, ctl4.Checked)

                Next


                For Each t As TextBox In ctl.Controls.OfType(Of TextBox)()
                    ' txtview stores the name of its background color instead of its text.
                    If t.Name <> "txtview" Then
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & t.Name, t.Text)
                    Else
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & t.Name, t.BackColor.Name)
                    End If
                Next


                For Each ComboBox1 As NumericUpDown In ctl.Controls.OfType(Of NumericUpDown)()

                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ComboBox1.Name, ComboBox1.Value)

                Next

            End If
            ' As in the load, every top-level control of a matching type is written each time one
            ' is met; the repeats overwrite the same values.
            If TypeOf ctl Is ComboBox Then


                For Each ComboBox1 As ComboBox In Me.Controls.OfType(Of ComboBox)()

                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ComboBox1.Name, CStr(ComboBox1.SelectedIndex))

                Next


            End If
            If TypeOf ctl Is CheckBox Then

                For Each CheckBox1 As CheckBox In Me.Controls.OfType(Of CheckBox)()

                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & CheckBox1.Name, CheckBox1.Checked)

                Next


            End If
            If TypeOf ctl Is RadioButton Then


                For Each ctl4 As RadioButton In Me.Controls.OfType(Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ctl4.Name, ctl4.Checked)
                Next


            End If
            If TypeOf ctl Is TextBox Then


                For Each t As TextBox In Me.Controls.OfType(Of TextBox)()
                    If t.Name <> "txtview" Then
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & t.Name, t.Text)
                    Else
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & t.Name, t.BackColor.Name)
                    End If
                Next

            End If
            If TypeOf ctl Is NumericUpDown Then


                For Each num As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & num.Name, num.Value)

                Next


            End If
        Next
        ' Closes the key opened at the start of the save.
        key.Close()
    End Sub

    ''' <summary>
    ''' Puts the format back to index 0 and checks the open-folder option at once, then deletes the
    ''' stored values for the form's controls. Deleting a value that does not exist raises an error,
    ''' which is skipped, so running the reset twice is harmless.
    ''' </summary>
    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click

        On Error Resume Next

        cfileformat.SelectedIndex = 0
        chkopenfolder.Checked = True

        Dim ctl As Control
        For Each ctl In Me.Controls
            If TypeOf ctl Is GroupBox Then

                ' Deletes the value for each direct child of a group box, opening and closing the
                ' settings key once per name.
                For Each ComboBox1 As Control In ctl.Controls.OfType(Of Control)()
                    Dim key As RegistryKey
                    key = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)

                    key.DeleteValue(Me.Name & ComboBox1.Name)
                    key.Close()

                Next
            End If


            ' Runs for every top-level control, so the whole set of top-level values is deleted
            ' again on each pass. The deletions after the first fail on missing values and are
            ' skipped.
            For Each num As Control In Me.Controls.OfType(Of Control)()
                Dim key As RegistryKey
                key = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)

                key.DeleteValue(Me.Name & num.Name)
                key.Close()
            Next


        Next


    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        ' Passes the help page address to mprocedures.Navigate1.
        Call mprocedures.Navigate1("https://symetra.com/excel-export-sheets/")
    End Sub

    ''' <summary>
    ''' Rebuilds the list from the active workbook's worksheets with sorting turned on. Sorting
    ''' stays on for later additions, and each check is set by position right after its item is
    ''' added.
    ''' </summary>
    Private Sub btnrefresh_Click(sender As Object, e As EventArgs) Handles btnrefresh.Click
        cklsheets.Sorted = True
        cklsheets.Items.Clear()
        Dim ws As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet

        For InxSheet As Long = 1 To Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets.Count
            cklsheets.Items.Add(Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(InxSheet).Name)
            cklsheets.SetItemCheckState((InxSheet - 1), CheckState.Checked)
        Next

    End Sub
End Class
