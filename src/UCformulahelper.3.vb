' Lets the user pick a worksheet range for each of four formula arguments through Excel's
' range-selection input box, then writes the choice into that argument's text box as an A1
' address. Each select button sets exactly one press flag before calling select_range.
' select_range uses that flag to pick the input box's default address and to decide which text box
' gets the result. Toggling a fixed box later reformats the existing text through fixed_address,
' using the same address forms.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel.XlReferenceStyle
Partial Public Class UCformulahelper
    Inherits System.Windows.Forms.UserControl


    Private Sub select_range()
        ' Any failure jumps to the end and leaves every text box unchanged. This covers text Excel
        ' cannot parse as a range, and a cancelled input box whose False result cannot become a
        ' Range.
        On Error GoTo finish

        Dim rng As Excel.Range
        ' The current selection is the default when the pressed argument's box is empty.
        rng = Globals.ThisAddIn.Application.Selection

        Dim arg As String
        ' Only the branch whose press flag is 1 can match. That argument's own text is normalised
        ' to an absolute address in the current reference style and offered as the default. Type 8
        ' makes the input box return a Range.
        If txtarg1.Text <> "" And press1 = 1 Then
            arg = txtarg1.Text
            arg = Globals.ThisAddIn.Application.Range(arg).Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle)
            rng = Globals.ThisAddIn.Application.InputBox("Range", "Dose for Excel", arg, , , , , 8)

        ElseIf txtarg2.Text <> "" And press2 = 1 Then
            arg = txtarg2.Text
            arg = Globals.ThisAddIn.Application.Range(arg).Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle)
            rng = Globals.ThisAddIn.Application.InputBox("Range", "Dose for Excel", arg, , , , , 8)

        ElseIf txtarg3.Text <> "" And press3 = 1 Then
            arg = txtarg3.Text
            arg = Globals.ThisAddIn.Application.Range(arg).Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle)
            rng = Globals.ThisAddIn.Application.InputBox("Range", "Dose for Excel", arg, , , , , 8)

        ElseIf txtarg4.Text <> "" And press4 = 1 Then
            arg = txtarg4.Text
            arg = Globals.ThisAddIn.Application.Range(arg).Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle)
            rng = Globals.ThisAddIn.Application.InputBox("Range", "Dose for Excel", arg, , , , , 8)
        Else
            rng = Globals.ThisAddIn.Application.InputBox("Range", "Dose for Excel", rng.Address(True, True, Globals.ThisAddIn.Application.ReferenceStyle), , , , , 8)
        End If

        ' An unticked fixed box gives a relative address and a ticked one an absolute address.
        ' External True adds the workbook and sheet names.
        If press1 = 1 Then
            If Not chkfixed1.Checked Then
                If buf_row_fixed1 = False Then
                    txtarg1.Text = rng.Address(0, 0, xlA1, True)
                Else
                    ' With buf_row_fixed1 set, a row-absolute copy is joined by a colon to the
                    ' relative address. Selecting B2 gives B$2 and B2, each with its workbook and
                    ' sheet prefix.
                    txtarg1.Text = rng.Address(, 0, xlA1, True) + ":" + rng.Address(0, 0, xlA1, True)
                End If
            Else
                txtarg1.Text = rng.Address(, , xlA1, True)
            End If
        End If
        If press2 = 1 Then
            If Not chkfixed2.Checked Then
                txtarg2.Text = rng.Address(0, 0, xlA1, True)
            Else
                txtarg2.Text = rng.Address(, , xlA1, True)
            End If
        End If
        If press3 = 1 Then
            If Not chkfixed3.Checked Then
                txtarg3.Text = rng.Address(0, 0, xlA1, True)
            Else
                txtarg3.Text = rng.Address(, , xlA1, True)
            End If
        End If
        If press4 = 1 Then
            If Not chkfixed4.Checked Then
                txtarg4.Text = rng.Address(0, 0, xlA1, True)
            Else
                txtarg4.Text = rng.Address(, , xlA1, True)
            End If
        End If
finish:
    End Sub

    Private Sub btnselect1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnselect1.Click
        ' Clearing the other flags stops select_range from matching or overwriting another
        ' argument.
        press1 = 1
        press2 = 0
        press3 = 0
        press4 = 0
        select_range()
    End Sub

    Private Sub btnselect2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnselect2.Click
        press2 = 1
        press1 = 0
        press3 = 0
        press4 = 0
        select_range()

    End Sub

    Private Sub btnselect3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnselect3.Click
        press3 = 1
        press1 = 0
        press2 = 0
        press4 = 0
        select_range()

    End Sub

    Private Sub btnselect4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnselect4.Click
        press4 = 1
        press1 = 0
        press2 = 0
        press3 = 0
        select_range()
    End Sub

    ' A ticked fixed box makes its argument's address absolute, an unticked one relative, in the
    ' same forms select_range writes. Text that is not a range stays as typed.
    Private Sub chkfixed1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkfixed1.CheckedChanged
        txtarg1.Text = fixed_address(txtarg1.Text, chkfixed1.Checked, buf_row_fixed1)
    End Sub

    Private Sub chkfixed2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkfixed2.CheckedChanged
        txtarg2.Text = fixed_address(txtarg2.Text, chkfixed2.Checked, buf_row_fixed2)
    End Sub

    Private Sub chkfixed3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkfixed3.CheckedChanged
        txtarg3.Text = fixed_address(txtarg3.Text, chkfixed3.Checked, buf_row_fixed3)
    End Sub

    Private Sub chkfixed4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkfixed4.CheckedChanged
        txtarg4.Text = fixed_address(txtarg4.Text, chkfixed4.Checked, buf_row_fixed4)
    End Sub

    ''' <summary>
    ''' Text that range_check rejects comes back unchanged. Otherwise fixd takes precedence over
    ''' row_fixed, so row_fixed matters only when the box is unticked.
    ''' </summary>
    Private Function fixed_address(ByVal arg As String, ByVal fixd As Boolean, ByVal row_fixed As Boolean) As String
        If Not range_check(arg) Then Return arg
        Dim rng As Excel.Range = Globals.ThisAddIn.Application.Range(arg)
        If fixd Then Return rng.Address(, , xlA1, True)
        If row_fixed Then Return rng.Address(, 0, xlA1, True) + ":" + rng.Address(0, 0, xlA1, True)
        Return rng.Address(0, 0, xlA1, True)
    End Function

End Class
