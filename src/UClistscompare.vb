' Highlights cells in one single-column list according to whether their values also appear in a
' second list, and keeps the pane's settings in the registry. btnselect1 and btnselect2 fill the
' two address boxes. btnOK_Click checks those boxes and copies the visible values of list 2 into
' an array. It then walks list 1 and paints each cell with txtupdatecolor's back colour, choosing
' matches or non-matches by cCondition's index. Progress is shown in Label5, Escape (through
' ScanKeyboard and get_out) ends either pass early, and both routes go to GFinal, which restores
' Excel's events and calculation. Load restores the values that the settings menu saves and
' clears, each keyed by the pane's Name followed by a control's Name.
Imports Excel = Microsoft.Office.Interop.Excel

Public Class UClistscompare
    Dim fnt As Font
    ''' <summary>
    ''' Set in Load to the instance that most recently loaded.
    ''' </summary>
    Public Shared f As UClistscompare
    ''' <summary>
    ''' Ws1 and Wb1 get the sheet and workbook names of the range picked through btnselect1, and Ws2
    ''' and Wb2 those picked through btnselect2.
    ''' </summary>
    Public Ws1, Ws2, Wb1, Wb2 As String
    ''' <summary>
    ''' Captured in Load from the workbook and sheet that were active when the pane loaded.
    ''' </summary>
    Public WbCurrentName, WsCurrentName As String

    Private Declare Function GetTickCount Lib "kernel32" () As Long

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        On Error Resume Next
        ' Static locals keep their values between clicks. count and count2 are zeroed before the
        ' scan and again at GFinal, but ctr2 is zeroed only at GFinal. st is cleared at the start
        ' of every click.
        Static st As String
        Static st2 As String
        Static count2 As Integer
        Static count As Integer
        Static ctr2 As Integer
        Dim rng1, rng2 As Excel.Range
        Dim rg1, rg2 As Excel.Range

        ' Each empty field adds one line, so a single message lists everything that is missing.
        st = ""
        If txtRange1.Text = "" Then st = st + "List 1" + vbNewLine
        If txtRange2.Text = "" Then st = st + "List 2" + vbNewLine
        If cCondition.SelectedItem = "" Then st = st + "Condition" + vbNewLine

        If st <> "" Then
            MsgBox(st, vbCritical, LocalizationService.T("Missing Data"))
            Exit Sub
        End If

        ' The address from the select buttons carries its workbook and sheet prefix, so a list on
        ' another sheet resolves whichever sheet is active.
        rng1 = Globals.ThisAddIn.Application.Range(txtRange1.Text)
        If Globals.ThisAddIn.Application.WorksheetFunction.CountA(rng1) = 0 Then
            MsgBox(LocalizationService.T("-Please select NON-Blank cells."), vbCritical, LocalizationService.T("Compare Lists"))
            Exit Sub
        End If

        rng2 = Globals.ThisAddIn.Application.Range(txtRange2.Text)
        If Globals.ThisAddIn.Application.WorksheetFunction.CountA(rng2) = 0 Then
            MsgBox(LocalizationService.T("-Please select NON-Blank cells."), vbCritical, LocalizationService.T("Compare Lists"))
            Exit Sub
        End If

        If rng1.Columns.Count <> 1 Then

            MsgBox(LocalizationService.T("-Please select a single column."), vbCritical, LocalizationService.T("Compare Lists"))
            Exit Sub
        End If

        If rng2.Columns.Count <> 1 Then

            MsgBox(LocalizationService.T("-Please select a single column."), vbCritical, LocalizationService.T("Compare Lists"))
            Exit Sub
        End If


        Dim x() As Object
        Dim Cell As Excel.Range
        Dim r As Excel.Range

        Label5.Visible = True
        Label5.Text = "Preparing..."
        Label5.Refresh()
        ' Intersecting with the used range keeps a whole-column selection from scanning a million
        ' rows. SpecialCells then drops hidden and filtered rows. The used range is taken from
        ' the sheet that each list is on. A one-cell list is left as it is, since SpecialCells on
        ' one cell searches the whole used range.
        rg1 = VisibleCellsOf(Globals.ThisAddIn.Application.Intersect(rng1, rng1.Worksheet.UsedRange))
        rg2 = VisibleCellsOf(Globals.ThisAddIn.Application.Intersect(rng2, rng2.Worksheet.UsedRange))

        count2 = 0 'reset the progress checker variables
        count = 0

        ' Events and automatic calculation are off while cells are painted, so colouring many
        ' cells does not set off handlers or recalculation cell by cell. Both are switched back on
        ' at GFinal.
        Globals.ThisAddIn.Application.EnableEvents = False
        Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationManual

        Dim i1 As Long = 0
        Dim i2 As Long = 0
        Dim n As Long = 0
        Dim s As String = Nothing
        Dim j As Long = 0
        i1 = CLng(rg1.Cells.Count)
        i2 = CLng(rg2.Cells.Count)
        ' n is how many cells make up one percent of the combined work. For example, 300 cells in
        ' list 1 and 500 in list 2 give n = 8, so ctr2 / n runs from 0 to 100 across both passes.
        ' With 30 and 20 cells, CLng(0.5) rounds to 0, and Math.Max raises it to 1 so the later
        ' divisions stay valid.
        n = Math.Max(1L, CLng((i1 + i2) / 100))
        ' x holds the visible values of list 2 in scan order, one slot per cell.
        ReDim Preserve x(i2 - 1)
        ' The highlight colour is read once here, and both passes use this copy.
        Dim copy As Color = txtupdatecolor.BackColor
        Label5.Text = "0 % (Press 'ESC' to Cancel)"
        Label5.Refresh()
        ' Copying list 2 into memory once lets each list-1 cell be looked up in the array instead
        ' of reading list-2 cells from the sheet again.
        For Each Cell In rg2.Cells
            ScanKeyboard("") ' detects and reacts to 'Escape' key   
            If get_out = False Then
                x(j) = Cell.Value
                j = j + 1
                ctr2 = ctr2 + 1

                'show the running count in percent complete
                count2 = CInt(ctr2 / n)
                ' The label is redrawn only after the percentage has moved on by at least 5 since
                ' it was last shown, or when it reaches 100. With n = 8, the first update comes at
                ' ctr2 = 40, which is 5 %.
                If CInt(count2 - count) >= 5 Or count2 = 100 Then
                    Label5.Text = CStr(CInt(ctr2 / n)) & " % " & "(Press 'ESC' to cancel)"
                    Label5.Refresh()
                    count = count2
                End If
            Else
                Label5.Text = "Finalizing..."
                Label5.Refresh()
                GoTo GFinal
            End If


        Next Cell

        ' Index 0 paints list-1 cells whose value is absent from list 2, and index 1 (below)
        ' paints those whose value is present.
        If cCondition.SelectedIndex = 0 Then
            For Each r In rg1.Cells
                ScanKeyboard("") ' detects and reacts to 'Escape' key   
                If get_out = False Then
                    ' Array.IndexOf compares with Object.Equals on the boxed values, so a match
                    ' needs the same type and value. A numeric 5 (held as Double) does not match
                    ' the text "5", and text compares case-sensitively. A miss returns -1, which
                    ' becomes the string "-1".
                    s = CStr(Array.IndexOf(x, r.Value))

                    ' s always comes from CStr of an integer, so the test comes down to its sign:
                    ' "-1" means not found, and the cell is painted.
                    If s = "" Or s = Nothing Or CDbl(s) < 0 Then
                        r.Interior.Color = ColorTranslator.ToOle(copy)
                    End If

                    ' ctr2 carries on from the list-2 pass, so the percentage covers both passes.
                    ctr2 = ctr2 + 1
                    'show the running count in percent complete
                    count2 = CInt(ctr2 / n)
                    If CInt(count2 - count) >= 5 Or count2 = 100 Then
                        Label5.Text = CStr(CInt(ctr2 / n)) & " % " & "(Press 'ESC' to cancel)"
                        Label5.Refresh()
                        count = count2
                    End If
                Else
                    Label5.Text = "Finalizing..."
                    Label5.Refresh()
                    GoTo GFinal
                End If
            Next
        End If
        ' Mirror of the pass above, but it paints a cell only when its value was found, that is,
        ' when the index is 0 or more.
        If cCondition.SelectedIndex = 1 Then
            For Each r In rg1.Cells
                ScanKeyboard("") ' detects and reacts to 'Escape' key   
                If get_out = False Then
                    s = CStr(Array.IndexOf(x, r.Value))

                    If s <> "" And s <> Nothing And CDbl(s) >= 0 Then
                        r.Interior.Color = ColorTranslator.ToOle(copy)
                    End If

                    ctr2 = ctr2 + 1
                    'show the running count in percent complete
                    count2 = CInt(ctr2 / n)
                    If CInt(count2 - count) >= 5 Or count2 = 100 Then
                        Label5.Text = CStr(CInt(ctr2 / n)) & " % " & "(Press 'ESC' to cancel)"
                        Label5.Refresh()
                        count = count2
                    End If
                Else
                    Label5.Text = "Finalizing..."
                    Label5.Refresh()
                    GoTo GFinal
                End If
            Next
        End If
        ' A run that finishes normally shows the same label as a cancelled one before falling
        ' through to GFinal.
        Label5.Text = "Finalizing..."
        Label5.Refresh()
GFinal:

        Label5.Visible = False
        ' Zeroing the static counters makes the next click start its progress at 0 %.
        ctr2 = 0
        count2 = 0
        count = 0
        Globals.ThisAddIn.Application.EnableEvents = True
        ' Calculation is set to automatic here whatever mode it was in before the run.
        Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
    End Sub

    Private Sub UClistscompare_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        On Error Resume Next
        ' The pane's width is written, as a Long under the value name UClistscompare, only when
        ' PaneChrome.SuppressSave returns False for this pane.
        If Not PaneChrome.SuppressSave(Me) Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UClistscompare", CLng(CTP_listscompare.Width))
        End If
    End Sub

    Private Sub UClistscompare_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        f = Me
        LocalizationService.Instance.ApplyTo(Me)
        txtRange1.Text = ""
        txtRange2.Text = ""

        WbCurrentName = Globals.ThisAddIn.Application.ActiveWorkbook.Name
        WsCurrentName = Globals.ThisAddIn.Application.ActiveSheet.Name
        ' Runs after the range boxes are cleared, so remembered settings restore colours and the
        ' condition, never addresses.
        LoadRememberedSettings()
    End Sub
    Private Sub LoadRememberedSettings()
        On Error Resume Next
        Dim rkey As Microsoft.Win32.RegistryKey
        ' OpenSubKey returns Nothing when the settings key does not exist, and then the designer
        ' defaults stay as they are.
        rkey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)


        If Not (rkey Is Nothing) Then
            ' An empty saved condition value resets the pane to its defaults instead of restoring
            ' from the registry.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + "cCondition", True) = "" Then
                cCondition.SelectedIndex() = 0
                txtRange1.Text = ""
                txtRange2.Text = ""
                txtupdatecolor.BackColor = System.Drawing.Color.LightSkyBlue
            Else
                'this is the the normal routine
                Dim c As Control
                ' Controls are looked for directly on the pane and one level down inside group
                ' boxes. The value names match those written by
                ' RememberMySettingsToolStripMenuItem_Click.
                For Each c In Me.Controls
                    If TypeOf c Is GroupBox Then
                        'comboboxes
                        For Each cmb In c.Controls.OfType(Of ComboBox)()
                            ' The index is stored as text and converted back with CInt, with 0
                            ' used when the value is missing.
                            cmb.SelectedIndex = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + cmb.Name, 0))
                        Next
                        'textboxes
                        For Each tb In c.Controls.OfType(Of TextBox)()
                            ' The two reads cover the two saved forms. With "#" prefixed, a hex
                            ' ARGB value parses, while a name such as LightSkyBlue fails on the
                            ' first call and succeeds on the second. On Error Resume Next skips
                            ' whichever call FromHtml rejects, so the assignment that parsed
                            ' stands.
                            tb.BackColor = System.Drawing.ColorTranslator.FromHtml("#" & My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + tb.Name, System.Drawing.Color.Red))
                            tb.BackColor = System.Drawing.ColorTranslator.FromHtml(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + tb.Name, System.Drawing.Color.Red))
                        Next
                    End If
                    If TypeOf c Is TextBox Then
                        'textboxes
                        For Each tb In Me.Controls.OfType(Of TextBox)()
                            tb.BackColor = System.Drawing.ColorTranslator.FromHtml("#" & My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + tb.Name, System.Drawing.Color.Red))
                            tb.BackColor = System.Drawing.ColorTranslator.FromHtml(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + tb.Name, System.Drawing.Color.Red))
                        Next
                    End If
                    If TypeOf c Is ComboBox Then
                        'comboboxes
                        For Each cmb In Me.Controls.OfType(Of ComboBox)()

                            cmb.SelectedIndex = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + cmb.Name, 0))
                        Next
                    End If


                Next

            End If
            rkey.Close()
        End If
    End Sub

    ''' <summary>
    ''' FindStringExact returns -1 when no item matches exactly, so free text that is not a listed
    ''' condition is cleared and the user is told to pick a valid one.
    ''' </summary>
    Private Sub cCondition_LostFocus(sender As Object, e As EventArgs)
        If cCondition.Text <> "" Then
            If cCondition.FindStringExact(cCondition.Text) <= -1 Then
                cCondition.Text = ""
                MessageBox.Show(LocalizationService.T("Select a valid condition"))
            End If
        End If

    End Sub
    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown
        If e.Button = MouseButtons.Left Then
            ' A left click opens the settings menu at the point clicked on the button.
            ContextMenuStrip1.Show(btnslide, e.Location)
        End If
    End Sub

    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next
        ' CreateSubKey makes sure the key exists before the values are written. It is closed at
        ' once because SetValue writes by full path.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF").Close()
        Dim rkey As Microsoft.Win32.RegistryKey
        rkey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        Dim c As Control
        For Each c In Me.Controls
            If TypeOf c Is GroupBox Then
                'textboxes
                For Each tb In c.Controls.OfType(Of TextBox)()
                    ' Color.Name is a known colour name, or the hex ARGB value for a custom
                    ' colour. LoadRememberedSettings reads it back through FromHtml.
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + tb.Name, tb.BackColor.Name)
                Next
                'comboboxes
                For Each cmb In c.Controls.OfType(Of ComboBox)()
                    ' SelectedIndex is saved as text, and it is -1 when nothing is selected.
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + cmb.Name, CStr(cmb.SelectedIndex))
                Next
            End If
            If TypeOf c Is TextBox Then
                'textboxes
                For Each tb In Me.Controls.OfType(Of TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + tb.Name, tb.BackColor.Name)
                Next
            End If

            If TypeOf c Is ComboBox Then
                'comboboxes
                For Each cmb In Me.Controls.OfType(Of ComboBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name + cmb.Name, CStr(cmb.SelectedIndex))
                Next
            End If
        Next
        rkey.Close()

    End Sub

    ''' <summary>
    ''' Puts the defaults back on screen first, then deletes the saved values for controls inside
    ''' group boxes and for those directly on the pane.
    ''' </summary>
    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next
        cCondition.SelectedIndex() = 0
        txtRange1.Text = ""
        txtRange2.Text = ""
        txtupdatecolor.BackColor = System.Drawing.Color.LightSkyBlue

        Dim c As Control
        For Each c In Me.Controls
            If TypeOf c Is GroupBox Then
                For Each tb In c.Controls.OfType(Of Control)()
                    Dim rkey As Microsoft.Win32.RegistryKey
                    rkey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                    ' DeleteValue throws when a value is absent, and On Error Resume Next skips
                    ' that error so the loop goes on to the next control.
                    rkey.DeleteValue(Me.Name + tb.Name)
                    rkey.Close()
                Next
            End If
            For Each ctl In Me.Controls.OfType(Of Control)()
                Dim rkey As Microsoft.Win32.RegistryKey
                rkey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                rkey.DeleteValue(Me.Name + ctl.Name)
                rkey.Close()
            Next
        Next

    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        Navigate1("https://symetra.com/excel-compare-lists/")
    End Sub

    Private Sub btnselect1_Click(sender As Object, e As EventArgs) Handles btnselect1.Click
        ' If the InputBox is cancelled, it returns False rather than a Range, the assignment fails
        ' and control jumps to D, leaving txtRange1 as it was. Ws1 and Wb1 then take the sheet and
        ' workbook of the current selection.
        On Error GoTo D
        Dim RefRange As Excel.Range
        RefRange = Globals.ThisAddIn.Application.Selection
        If txtRange1.Text <> "" Then
            ' Type 8 makes InputBox return a Range. The box starts at the existing address when
            ' there is one, otherwise at the selection, written as absolute in the user's
            ' reference style.
            RefRange = Globals.ThisAddIn.Application.InputBox("Range", "Dose for Excel", Globals.ThisAddIn.Application.Range(txtRange1.Text).Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle), , , , , 8)
        Else
            RefRange = Globals.ThisAddIn.Application.InputBox("Range", "Dose for Excel", RefRange.Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle), , , , , 8)
        End If
        ' Address(0, 0, xlA1, True) gives a relative A1 address with its workbook and sheet
        ' prefix, which btnOK_Click resolves from any active sheet.
        txtRange1.Text = RefRange.Address(0, 0, Excel.XlReferenceStyle.xlA1, True)
D:
        Ws1 = RefRange.Worksheet.Name
        ' A worksheet's Parent is its workbook.
        Wb1 = RefRange.Worksheet.Parent.Name

    End Sub

    Private Sub btnselect2_Click(sender As Object, e As EventArgs) Handles btnselect2.Click
        ' Same flow as btnselect1_Click, for list 2 and its Ws2 and Wb2 fields.
        On Error GoTo D
        Dim RefRange As Excel.Range
        RefRange = Globals.ThisAddIn.Application.Selection
        If txtRange2.Text <> "" Then
            RefRange = Globals.ThisAddIn.Application.InputBox("Range", "Dose for Excel", Globals.ThisAddIn.Application.Range(txtRange2.Text).Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle), , , , , 8)
        Else
            RefRange = Globals.ThisAddIn.Application.InputBox("Range", "Dose for Excel", RefRange.Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle), , , , , 8)
        End If
        txtRange2.Text = RefRange.Address(0, 0, Excel.XlReferenceStyle.xlA1, True)
D:
        Ws2 = RefRange.Worksheet.Name
        Wb2 = RefRange.Worksheet.Parent.Name

    End Sub

    ''' <summary>
    ''' The chosen colour is what btnOK_Click paints, and it is saved by name through the settings
    ''' menu.
    ''' </summary>
    Private Sub txtupdatecolor_Click(sender As Object, e As EventArgs) Handles txtupdatecolor.Click
        On Error Resume Next
        ColorDialog1.AllowFullOpen = True
        ColorDialog1.AnyColor = True
        ColorDialog1.SolidColorOnly = False
        ColorDialog1.ShowHelp = True
        ColorDialog1.Color = txtupdatecolor.BackColor
        ' The dialog opens on the current colour, and Cancel leaves it unchanged.
        If (ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            txtupdatecolor.BackColor = ColorDialog1.Color
        End If
    End Sub


End Class
