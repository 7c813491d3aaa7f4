' Handles the formula helper pane's actions other than formula generation: showing an example
' picture for the chosen formula, sending Enter in the four argument boxes to btngenerate_Click,
' picking the target cell through Excel's range input box, and saving pane width and control
' states to the current user's registry. The selected ListBox1 text is turned into its position in
' the items array, and that position alone decides which picture under the Formula Pics folder
' beside the assembly is loaded into a new frmpic window. Pane width is written on every resize
' unless PaneChrome.SuppressSave returns True. Control states are written only when the user picks
' the remember-settings item from the menu that btnslide opens. The cell-picking, resize and
' settings handlers use On Error, so Excel and registry errors there leave the pane as it was
' instead of raising.
Partial Public Class UCformulahelper
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Shows the example picture for the selected formula in a new frmpic window. The picture is
    ''' chosen by the item's index in items, not by its display text, so the order of items and the
    ''' case numbers below must match. Moving an entry in items without renumbering its case makes
    ''' another formula's picture appear.
    ''' </summary>
    Private Sub lblexample_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblexample.Click

        ' With nothing selected, the handler warns and returns before any window is created.
        If ListBox1.SelectedItem Is Nothing Then
            MsgBox(LocalizationService.T("Please select a formula"), MsgBoxStyle.Critical, LocalizationService.T("Formula Helper"))
            Return
        Else
            Dim select_formula As Integer
            ' Array.IndexOf compares the full text and returns -1 when the selected text is not
            ' found in items. That value has no case below and falls to Case Else.
            select_formula = Array.IndexOf(items, ListBox1.SelectedItem.ToString())
            ' The window is shown before its image is set. Case Else closes it again when no
            ' picture matches, so no empty window stays open.
            Dim frm As New frmpic
            frm.Show()

            Dim _assembly As System.Reflection.Assembly
            _assembly = System.Reflection.Assembly.GetExecutingAssembly()

            Dim path As String
            path = _assembly.Location

            ' The folder comes from CodeBase rather than Location. CodeBase is a file URI, and
            ' LocalPath turns it back into an ordinary Windows path. Location can point to a
            ' shadow-copy cache folder instead of the folder that holds Formula Pics.
            Dim _uri As New System.Uri(_assembly.CodeBase)
            ' Only the directory is kept. The picture paths below add the subfolder with forward
            ' slashes, which Windows file APIs accept as separators.
            path = System.IO.Path.GetDirectoryName(_uri.LocalPath.ToString())

            ' The cases are listed out of numeric order but cover every index from 0 through 99,
            ' so only -1 or an index of 100 or more reaches Case Else. Example: if the selected
            ' text equals items(74), Case 74 loads sum_by_week.png. Image.FromFile keeps the file
            ' open while the image is alive. A file absent from disk raises an exception at that
            ' call instead of reaching Case Else.
            Select Case select_formula
                Case 7
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/Count_cells_between_dates.png")
                Case 8
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_cells_between_two_numbers.png")
                Case 9
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_cells_equal_to.png")
                Case 10
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_cells_equal_to_case_sensitive.png")
                Case 11
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_cells_equal_to_either_x_or_y.png")
                Case 12
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_cells_greater_than.png")
                Case 13
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_cells_less_than.png")
                Case 14
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_cells_not_equal_to.png")
                Case 15
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_cells_not_equal_to_x_or_y.png")
                Case 16
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_cells_that_are_blank.png")
                Case 17
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_cells_that_are_not_blank.png")
                Case 18
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_cells_that_begin_with.png")
                Case 19
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_cells_that_contain_certain_number_of_characters.png")
                Case 20
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_cells_that_contain_either_x_or_y.png")
                Case 21
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_cells_that_contain_errors.png")
                Case 22
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_cells_that_contain_negative_numbers.png")
                Case 23
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_cells_that_contain_numbers.png")
                Case 24
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_cells_that_contain_odd_numbers.png")
                Case 25
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_cells_that_contain_positive_numbers.png")
                Case 26
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_cells_that_contain_specific_text.png")
                Case 27
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_cells_that_contain_text.png")
                Case 28
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_cells_that_do_not_contain.png")
                Case 29
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_cells_that_do_not_contain_errors.png")
                Case 30
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_cells_that_end_with.png")
                Case 31
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_if_two_criteria_match.png")
                Case 32
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_matches_between_two_columns.png")
                Case 34
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_multiple_criteria_with_NOT_logic.png")
                Case 35
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_rows_with_multiple_OR_criteria.png")
                Case 36
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_total_matches_in_two_ranges.png")
                Case 37
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_unique_numeric_values_in_a_range.png")
                Case 38
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_unique_numeric_values_with_criteria.png")
                Case 39
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_unique_text_values_in_a_range.png")
                Case 40
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_unique_text_values_with_criteria.png")
                Case 41
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_unique_values_in_a_range_with_COUNTIF.png")
                Case 42
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_visible_rows_in_a_filtered_list.png")
                Case 43
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_visible_rows_only_with_criteria.png")
                Case 44
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/countif_by_weekday.png")
                Case 57
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/group_numbers_into_ranges_with_COUNTIFS.png")
                Case 68
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/running_count_of_occurrence_in_list.png")
                Case 95
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/summary_count_by_month_with_COUNTIFS.png")
                Case 96
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/summary_count_with_COUNTIF.png")
                Case 97
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/summary_count_with_percentage_breakdown.png")
                Case 98
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/Two-way_summary_count_with_COUNTIFS.png")
                Case 6
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/calculate_running_total.png")
                Case 71
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/subtotal_by_criteria.png")
                Case 72
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/sum_by_month.png")
                Case 73
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/sum_by_month_ignore_year.png")
                Case 74
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/sum_by_week.png")
                Case 75
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/sum_by_weekday.png")
                Case 77
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/sum_if_begins_with.png")
                Case 78
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/sum_if_between.png")
                Case 76
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/sum_by_year.png")
                Case 79
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/sum_if_cell_contains_text_in_another_cell.png")
                Case 80
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/sum_if_cells_are_equal_to.png")
                Case 81
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/sum_if_cells_are_not_equal_to.png")
                Case 82
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/sum_if_cells_contain_both_x_and_y.png")
                Case 83
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/sum_if_cells_contain_either_x_or_y.png")
                Case 84
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/sum_if_cells_contain_specific_text.png")
                Case 85
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/sum_if_date_is_between.png")
                Case 86
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/sum_if_date_is_greater_than.png")
                Case 87
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/sum_if_ends_with.png")
                Case 88
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/sum_if_equal_to_either_x_or_y.png")
                Case 89
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/sum_if_greater_than.png")
                Case 90
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/Sum_if_less_than.png")
                Case 91
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/sum_if_not_blank.png")
                Case 92
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/sum_if_one_criteria_multiple_columns.png")
                Case 93
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/sum_visible_rows_in_a_filtered_list.png")
                Case 94
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/SUMIFS_with_multiple_criteria_and_OR_logic.png")
                Case 0
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/average_by_month.png")
                Case 1
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/average_numbers_ignore_zero.png")
                Case 2
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/average_top_3_scores.png")
                Case 99
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/weighted_average.png")
                Case 58
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/large_with_criteria.png")
                Case 59
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/larger_of_two_values.png")
                Case 65
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/maximum_value_if.png")
                Case 66
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/minimum_value_if.png")
                Case 69
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/small_with_criteria.png")
                Case 67
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/nth_smallest_value.png")
                Case 70
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/smaller_of_two_values.png")
                Case 3
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/basic_INDEX_MATCH_approximate.png")
                Case 4
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/basic_INDEX_MATCH_exact.png")
                Case 5
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/basic_Tax_Rate_calculation_with_VLOOKUP.png")
                Case 33
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/count_missing_values.png")
                Case 45
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/dynamic_lookup_table_with_INDIRECT.png")
                Case 46
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/exact_match_lookup_with_INDEX_and_MATCH.png")
                Case 47
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/exact_match_lookup_with_SUMPRODUCT.png")
                Case 48
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/find_lowest_n_values.png")
                Case 49
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/find_missing_values.png")
                Case 50
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/first_match_in_range_with_wildcard.png")
                Case 51
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/get_first_match_cell_contains.png")
                Case 52
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/get_first_non-blank_value_in_a_list.png")
                Case 53
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/get_first_text_value_in_a_list.png")
                Case 54
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/get_first_text_value_with_HLOOKUP.png")
                Case 55
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/get_last_match.png")
                Case 56
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/get_last_match_cell_contains.png")
                Case 60
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/lookup_and_sum_column.png")
                Case 61
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/lookup_latest_price.png")
                Case 62
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/lookup_lowest_value.png")
                Case 63
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/match_first_error.png")
                Case 64
                    frm.PictureBox1.Image = Image.FromFile(path & "/Formula Pics/match_next_highest_value.png")
                ' Reached only for an index with no picture case. The user sees the message, and
                ' the frmpic already shown is closed.
                Case Else
                    MsgBox(LocalizationService.T("Picture is missing"), MsgBoxStyle.Critical, LocalizationService.T("Formula Helper"))
                    frm.Close()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Enter in an argument box runs the same generation as clicking the generate button. Because
    ''' Nothing is passed as sender, btngenerate_Click must not depend on its sender.
    ''' </summary>
    Private Sub txtarg1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtarg1.KeyDown
        If e.KeyCode = Keys.Enter Then btngenerate_Click(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Same Enter shortcut for the second argument box.
    ''' </summary>
    Private Sub txtarg2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtarg2.KeyDown
        If e.KeyCode = Keys.Enter Then btngenerate_Click(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Same Enter shortcut for the third argument box.
    ''' </summary>
    Private Sub txtarg3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtarg3.KeyDown
        If e.KeyCode = Keys.Enter Then btngenerate_Click(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Lets the user choose the cell the formula is written to, through Excel's InputBox with Type
    ''' 8, which returns a Range instead of text. The box is prefilled with the address already in
    ''' txtFormulaCell when there is one, and otherwise with the current selection.
    ''' </summary>
    Private Sub btnselect5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnselect5.Click
        ' Any error jumps to L0 and leaves txtFormulaCell unchanged. This covers Cancel, where
        ' InputBox returns False and assigning that to a Range fails. It also covers a current
        ' selection that is not a range, such as a shape, and text in txtFormulaCell that Excel
        ' cannot resolve as an address.
        On Error GoTo L0
        Dim r As Microsoft.Office.Interop.Excel.Range
        ' The selection is read before the branch because the Else path uses its address for the
        ' prefill.
        r = Globals.ThisAddIn.Application.Selection
        If Not (txtFormulaCell.Text = "") Then
            Dim Formulaceladress As String
            Formulaceladress = txtFormulaCell.Text
            Dim range1 As Microsoft.Office.Interop.Excel.Range
            ' Application.Range resolves the typed text against the active sheet unless the text
            ' names a sheet itself.
            range1 = Globals.ThisAddIn.Application.Range(Formulaceladress)
            ' Rewrites the typed address as absolute in the user's current reference style, so the
            ' prefill matches what the input box expects. Example: C5 becomes $C$5 in A1 mode or
            ' R5C3 in R1C1 mode.
            Formulaceladress = range1.Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle)
            r = Globals.ThisAddIn.Application.InputBox("Write the formula to", "Dose for Excel", Formulaceladress, , , , , 8)
        Else
            r = Globals.ThisAddIn.Application.InputBox("Write the formula to", "Dose for Excel", r.Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle), , , , , 8)
        End If
        ' Stores a relative A1 address with External set to True, so the workbook and sheet names
        ' are included. Picking C5 on Sheet1 of Book1 gives [Book1]Sheet1!C5, whatever reference
        ' style the user has chosen.
        txtFormulaCell.Text = r.Address(0, 0, Microsoft.Office.Interop.Excel.XlReferenceStyle.xlA1, True)
L0:
    End Sub

    Private Sub txtarg4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtarg4.KeyDown
        If e.KeyCode = Keys.Enter Then btngenerate_Click(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Saves the pane width each time the control is resized, as a Long under the value name
    ''' UCformulahelper in the Panes key. No value is written when PaneChrome.SuppressSave(Me)
    ''' returns True.
    ''' </summary>
    Private Sub UCformulahelper_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Registry failures and any error reading CTP_formula_helper.Width are ignored, so
        ' resizing never shows an error.
        On Error Resume Next
        If Not PaneChrome.SuppressSave(Me) Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCformulahelper", CLng(CTP_formula_helper.Width))
    End Sub

    ''' <summary>
    ''' Opens the settings menu only on a left click. e.Location is relative to btnslide, which is
    ''' the frame the Show(control, point) overload expects, so the menu opens at the click point.
    ''' </summary>
    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ContextMenuStrip1.Show(btnslide, e.Location)
        End If
    End Sub

    ''' <summary>
    ''' Writes the current state of this pane's controls to the DDF settings key under
    ''' HKEY_CURRENT_USER. Each value name is the control's own Name followed by the child's name.
    ''' For example, UCformulahelper plus txtarg1 gives UCformulahelpertxtarg1, so children with the
    ''' same name in differently named controls get separate values.
    ''' </summary>
    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        ' Each failing statement is skipped and execution goes on with the next one. A registry
        ' error therefore loses only that single value, not the rest of the save.
        On Error Resume Next
        ' CreateSubKey makes the key if it does not exist. The returned handle is closed at once
        ' because the writes below go through Registry.SetValue with the full key path.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF").Close()
        Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True).Close()

        ' Only direct children and the children of GroupBoxes one level down are visited. Controls
        ' inside other containers, such as panels or a GroupBox nested inside a GroupBox, are not
        ' written.
        For Each c As Control In Controls
            If TypeOf c Is GroupBox Then
                ' Children of one GroupBox are written by type. OfType also matches subclasses, so
                ' a control derived from TextBox is saved with the text boxes.
                For Each lb As ListBox In c.Controls.OfType(Of ListBox)()
                    ' SelectedIndex is stored as text, and as -1 when nothing is selected.
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & lb.Name, CStr(lb.SelectedIndex))
                Next
                For Each chk As CheckBox In c.Controls.OfType(Of CheckBox)()
                    ' Registry.SetValue infers the kind from the value: Integer is stored as a
                    ' number, while a Boolean such as Checked or the Decimal Value of a
                    ' NumericUpDown is stored as its text, e.g. True or 2.5.
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & chk.Name, chk.Checked)
                Next
                For Each rb As RadioButton In c.Controls.OfType(Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & rb.Name, rb.Checked)
                Next
                For Each txt As TextBox In c.Controls.OfType(Of TextBox)()
                    ' The whole Text is stored as a string value. An empty box writes an empty
                    ' string instead of removing the value.
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & txt.Name, txt.Text)
                Next
                For Each nud As NumericUpDown In c.Controls.OfType(Of NumericUpDown)()
                    ' NumericUpDown.Value is a Decimal, so it goes in as text under the same
                    ' inference.
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & nud.Name, nud.Value)
                Next
            End If
            ' For a ListBox placed directly on the control, every direct ListBox child is written,
            ' not only c. With three such list boxes, each value is written three times with the
            ' same result, and the last write is the one kept.
            If TypeOf c Is ListBox Then
                For Each lb As ListBox In Controls.OfType(Of ListBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & lb.Name, CStr(lb.SelectedIndex))
                Next
            End If
            ' Same pattern for check boxes placed directly on the control: each match rewrites all
            ' of them.
            If TypeOf c Is CheckBox Then
                For Each chk As CheckBox In Controls.OfType(Of CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & chk.Name, chk.Checked)
                Next
            End If
            ' Same pattern for radio buttons placed directly on the control. Each button's own
            ' Checked is stored, not which button of a group was chosen.
            If TypeOf c Is RadioButton Then
                For Each rb As RadioButton In Controls.OfType(Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & rb.Name, rb.Checked)
                Next
            End If
            ' Same pattern for text boxes placed directly on the control, which include
            ' txtFormulaCell and the argument boxes if they sit outside a GroupBox.
            If TypeOf c Is TextBox Then
                For Each txt As TextBox In Controls.OfType(Of TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & txt.Name, txt.Text)
                Next
            End If
            ' Same pattern for numeric up-down controls placed directly on the control, with Value
            ' stored as text.
            If TypeOf c Is NumericUpDown Then
                For Each nud As NumericUpDown In Controls.OfType(Of NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & nud.Name, nud.Value)
                Next
            End If
        Next
    End Sub

End Class
