' Lists formula recipes, filters them from a search box, and shows up to four argument rows
' labelled for the selected recipe. On load, the designer-filled list is copied into items, the
' master list that filtering and the case numbers rely on. Saved values are then restored from the
' current user's registry. The selection handler clears the arguments, picks labels by the
' recipe's position in items, and passes them to args_visible. Restoring must set the index before
' the argument texts, because changing the selection blanks them.
Imports System.Drawing.Text
Imports Microsoft.Office.Interop
Imports Microsoft.Win32

Partial Public Class UCformulahelper
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The list is rebuilt from items rather than from its current contents, so widening a search
    ''' brings back entries that a narrower one removed, in their original order. For example,
    ''' typing "SUM" builds the pattern "*sum*", which matches an item "Sum of range" because both
    ''' sides are lower-cased.
    ''' </summary>
    Private Sub txtsearch_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtsearch.TextChanged
        ListBox1.Items.Clear()
        ' Both sides are lower-cased, so matching ignores case. The text sits between "*"
        ' wildcards, so an empty search matches every item. The characters ?, # and [ typed in the
        ' search act as Like pattern characters; an unmatched [ leaves the list empty.
        Try
            ListBox1.Items.AddRange(items.Where(Function(s) LCase(s) Like "*" & LCase(txtsearch.Text) & "*").ToArray)
        Catch ex As ArgumentException
        End Try
        ' The count shows how many entries the filter kept, not the size of items.
        lblcountformulas.Text = LocalizationService.T("formulas: ") & ListBox1.Items.Count
    End Sub

    Private Sub UCformulahelper_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Any statement that raises is skipped and the next one runs, so a failing step does not
        ' stop the load.
        On Error Resume Next
        f = Me
        LocalizationService.Instance.ApplyTo(Me)

        msg = ""
        ' All four argument rows start hidden, the same state args_visible gives for an empty
        ' label array, until a recipe is selected.
        lblarg1.Visible = False
        lblarg2.Visible = False
        lblarg3.Visible = False
        lblarg4.Visible = False
        txtarg1.Visible = False
        txtarg2.Visible = False
        txtarg3.Visible = False
        txtarg4.Visible = False
        btnselect1.Visible = False
        btnselect2.Visible = False
        btnselect3.Visible = False
        btnselect4.Visible = False
        chkfixed1.Visible = False
        chkfixed2.Visible = False
        chkfixed3.Visible = False
        chkfixed4.Visible = False

        ' An empty designer list gives ReDim items(-1), an empty array, so the search and the case
        ' lookup still work. The order copied here fixes each recipe's case number in the
        ' selection handler.
        ReDim items(ListBox1.Items.Count - 1)
        ListBox1.Items.CopyTo(items, 0)
        ' Clearing and re-adding the same entries leaves the visible list matching items exactly.
        ListBox1.Items.Clear()
        ListBox1.Items.AddRange(items.ToArray)
        ' At load no filter is applied yet, so the count covers every recipe.
        lblcountformulas.Text = LocalizationService.T("formulas: ") & items.Count
        press1 = 0
        press2 = 0
        press3 = 0
        press4 = 0
        ' Settings load last because setting txtsearch.Text runs the filter, which reads items,
        ' and setting the index runs the selection handler.
        LoadRememberedSettings()
    End Sub

    Private Sub LoadRememberedSettings()
        On Error Resume Next
        ' The key is opened only to check that it exists and is closed afterwards. If it is
        ' missing, nothing is restored and the control keeps the state set above. The values
        ' themselves are read with GetValue on the full path.
        Dim re As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        If Not re Is Nothing Then
            ' With no saved search (never remembered, or removed by Reset) every field is cleared
            ' and the argument fields are hidden. A saved empty search restores the rest.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "txtsearch", Nothing) Is Nothing Then
                txtsearch.Text = ""
                txtarg1.Text = ""
                txtarg2.Text = ""
                txtarg3.Text = ""
                txtarg4.Text = ""
                txtFormulaCell.Text = ""
                chkfixed1.Checked = False
                chkfixed2.Checked = False
                chkfixed3.Checked = False
                chkfixed4.Checked = False
                lblarg1.Visible = False
                lblarg2.Visible = False
                lblarg3.Visible = False
                lblarg4.Visible = False
                txtarg1.Visible = False
                txtarg2.Visible = False
                txtarg3.Visible = False
                txtarg4.Visible = False
                btnselect1.Visible = False
                btnselect2.Visible = False
                btnselect3.Visible = False
                btnselect4.Visible = False
                chkfixed1.Visible = False
                chkfixed2.Visible = False
                chkfixed3.Visible = False
                chkfixed4.Visible = False
            Else
                ' Setting the text runs txtsearch_TextChanged at once, so the index restored on
                ' the next line refers to the filtered list, not to items.
                txtsearch.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txtsearch.Name, "")
                ' A saved index outside the filtered list makes this assignment raise, and the
                ' statement is skipped. Otherwise the selection handler runs here, clears the
                ' arguments and shows the recipe's rows, and the lines below then fill those rows.
                ListBox1.SelectedIndex = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ListBox1.Name, 0)
                ' The fixed boxes are not cleared by the selection handler, which resets only the
                ' buf_row_fixed flags, so their restore order does not matter.
                chkfixed1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chkfixed1.Name, False)
                chkfixed2.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chkfixed2.Name, False)
                chkfixed3.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chkfixed3.Name, False)
                chkfixed4.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chkfixed4.Name, False)
                txtarg1.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txtarg1.Name, "")
                txtarg2.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txtarg2.Name, "")
                txtarg3.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txtarg3.Name, "")
                txtarg4.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txtarg4.Name, "")

            End If
            ' The handle from OpenSubKey is released only on this path. When the key is missing
            ' there is nothing to close.
            re.Close()
        End If
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        On Error Resume Next
        ' Every selection change clears the arguments, including the selection made while
        ' restoring settings; LoadRememberedSettings restores the arguments after the index.
        txtarg1.Text = ""
        txtarg2.Text = ""
        txtarg3.Text = ""
        txtarg4.Text = ""
        buf_row_fixed1 = False
        buf_row_fixed2 = False
        buf_row_fixed3 = False
        buf_row_fixed4 = False
        ' If nothing is selected, for example after a search that empties the list, the handler
        ' stops with the arguments cleared and leaves the row visibility from the previous
        ' selection.
        If ListBox1.SelectedItem Is Nothing Then Return
        ' The case number is the position in items, as in btngenerate_Click. Each recipe shows as
        ' many argument rows as its msg check reads, labelled by their place in its formula.
        Dim labels() As String
        ' The lookup uses the item's text in the full items array, so filtering does not shift
        ' case numbers. For example, if the filter shows items(12) first, IndexOf returns 12 and
        ' the rows become "range:" and "number:". When two items share the same text, the first
        ' one's number is used. Case Else returns without calling args_visible, so the rows stay
        ' as the previous recipe left them.
        Select Case Array.IndexOf(items, ListBox1.SelectedItem.ToString)
            Case 0 : labels = {"values:", "dates:", "month (1st day):"}
            Case 1, 2, 16, 17, 21, 22, 23, 24, 25, 27, 29, 37, 41, 42, 52, 53, 54, 63, 93 : labels = {"range:"}
            Case 3, 64 : labels = {"result range:", "lookup range:", "lookup value:"}
            Case 4, 46 : labels = {"table:", "lookup range:", "lookup value:", "column no#:"}
            Case 5 : labels = {"income:", "tax table:", "column no#:"}
            Case 6
                ' The running recipes start their range row-locked, so it grows as the formula is
                ' filled down (select_range writes B$2:B2).
                buf_row_fixed1 = True
                labels = {"range:"}
            Case 68
                buf_row_fixed1 = True
                labels = {"range:", "value:"}
            Case 7 : labels = {"dates:", "start date:", "end date:"}
            Case 8, 78 : labels = {"range:", "low:", "high:"}
            Case 9, 10, 14, 55, 96, 97 : labels = {"range:", "value:"}
            Case 11, 15, 20 : labels = {"range:", "x:", "y:"}
            Case 12, 13, 89, 90 : labels = {"range:", "number:"}
            Case 18 : labels = {"range:", "begins with:"}
            Case 19 : labels = {"range:", "no# of chars:"}
            Case 26, 28 : labels = {"range:", "text:"}
            Case 30 : labels = {"range:", "ends with:"}
            Case 31, 98 : labels = {"range 1:", "criteria 1:", "range 2:", "criteria 2:"}
            Case 32 : labels = {"range 1:", "range 2:"}
            Case 33 : labels = {"list:", "values:"}
            Case 34 : labels = {"range 1:", "value:", "range 2:", "excluded:"}
            Case 35 : labels = {"range 1:", "value 1:", "range 2:", "value 2:"}
            Case 36 : labels = {"range:", "values:"}
            Case 38 : labels = {"values:", "criteria range:", "criteria:"}
            Case 39 : labels = {"range:", "first cell:"}
            Case 40 : labels = {"range:", "first cell:", "criteria range:", "criteria:"}
            Case 43 : labels = {"range:", "first cell:", "criteria:"}
            Case 44 : labels = {"dates:", "weekday (1-7):"}
            Case 45 : labels = {"table name:", "lookup value:", "column no#:"}
            Case 47 : labels = {"lookup range:", "lookup value:", "result range:"}
            Case 48, 67 : labels = {"range:", "n:"}
            Case 49 : labels = {"list:", "value:", "if found:", "if missing:"}
            Case 50 : labels = {"range:", "wildcard:"}
            Case 51, 56 : labels = {"keywords:", "text:"}
            Case 57 : labels = {"range:", "from:", "to:"}
            Case 58, 69 : labels = {"criteria range:", "criteria:", "values:", "n:"}
            Case 59, 70 : labels = {"value 1:", "value 2:"}
            Case 60 : labels = {"data:", "headers:", "header:"}
            Case 61 : labels = {"items:", "item:", "prices:"}
            Case 62 : labels = {"result range:", "values:"}
            Case 65, 66 : labels = {"criteria range:", "criteria:", "values:"}
            Case 71 : labels = {"criteria range:", "criteria:", "sum range:"}
            Case 72 : labels = {"sum range:", "dates:", "month (1st day):"}
            Case 73 : labels = {"sum range:", "dates:", "month (1-12):"}
            Case 74 : labels = {"sum range:", "dates:", "week start:"}
            Case 75 : labels = {"sum range:", "dates:", "weekday (1-7):"}
            Case 76 : labels = {"sum range:", "dates:", "year:"}
            Case 77 : labels = {"range:", "begins with:", "sum range:"}
            Case 79 : labels = {"range:", "sum range:", "text cell:"}
            Case 80, 81 : labels = {"range:", "sum range:", "value:"}
            Case 82, 83, 88 : labels = {"range:", "sum range:", "x:", "y:"}
            Case 84 : labels = {"range:", "sum range:", "text:"}
            Case 85 : labels = {"dates:", "sum range:", "start date:", "end date:"}
            Case 86 : labels = {"dates:", "sum range:", "date:"}
            Case 87 : labels = {"range:", "sum range:", "ends with:"}
            Case 91 : labels = {"range:", "sum range:"}
            Case 92 : labels = {"criteria range:", "criteria:", "sum columns:"}
            Case 94 : labels = {"sum range:", "criteria range:", "x:", "y:"}
            Case 95 : labels = {"dates:", "month (1st day):"}
            Case 99 : labels = {"values:", "weights:"}
            Case Else : Return
        End Select
        ' Each label array here has one to four entries, matching the four rows args_visible can
        ' show.
        args_visible(labels)
    End Sub

    ''' <summary>
    ''' Shows the first labels.Length argument rows (label, box, picker and fixed box) with these
    ''' label texts, and hides the rest.
    ''' </summary>
    Private Sub args_visible(ByVal labels() As String)
        ' The four arrays line up by index, so lbl(i), txt(i), btn(i) and chk(i) together form
        ' argument row i + 1.
        Dim lbl() As Label = {lblarg1, lblarg2, lblarg3, lblarg4}
        Dim txt() As TextBox = {txtarg1, txtarg2, txtarg3, txtarg4}
        Dim btn() As Button = {btnselect1, btnselect2, btnselect3, btnselect4}
        Dim chk() As CheckBox = {chkfixed1, chkfixed2, chkfixed3, chkfixed4}
        ' With two labels, rows 0 and 1 are shown and rows 2 and 3 are hidden. Labels beyond the
        ' fourth are ignored because the loop stops at 3.
        For i As Integer = 0 To 3
            lbl(i).Visible = i < labels.Length
            txt(i).Visible = i < labels.Length
            btn(i).Visible = i < labels.Length
            chk(i).Visible = i < labels.Length
            ' Label texts are translated through LocalizationService.T each time, so a hidden row
            ' keeps whatever text it last showed.
            If i < labels.Length Then lbl(i).Text = LocalizationService.T(labels(i))
        Next
    End Sub

End Class
