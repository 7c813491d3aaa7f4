Imports System.Drawing.Text
Imports Microsoft.Office.Interop
Imports Microsoft.Win32

Partial Public Class UCformulahelper
    Inherits System.Windows.Forms.UserControl

    Private Sub txtsearch_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtsearch.TextChanged
        ListBox1.Items.Clear()
        ' Both sides are lower-cased, so matching ignores case. The text sits between "*"
        ' wildcards, so an empty search matches every item. The characters ?, # and [ typed in the
        ' search act as Like pattern characters.
        ListBox1.Items.AddRange(items.Where(Function(s) LCase(s) Like "*" & LCase(txtsearch.Text) & "*").ToArray)
        lblcountformulas.Text = LocalizationService.T("formulas: ") & ListBox1.Items.Count
    End Sub

    Private Sub UCformulahelper_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' If any step fails, it is skipped and the rest of Load still runs, including the settings
        ' restore.
        On Error Resume Next
        ' This always points at the most recently loaded instance.
        f = Me
        LocalizationService.Instance.ApplyTo(Me)

        ' The argument fields stay hidden until a formula is picked.
        msg = ""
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

        ' The upper bound is Count - 1. For example, 120 designer items give indices 0 to 119, and
        ' an empty list gives a zero-length array.
        ReDim items(ListBox1.Items.Count - 1)
        ListBox1.Items.CopyTo(items, 0)
        ListBox1.Items.Clear()
        ListBox1.Items.AddRange(items.ToArray)
        lblcountformulas.Text = LocalizationService.T("formulas: ") & items.Count
        press1 = 0
        press2 = 0
        press3 = 0
        press4 = 0
        ' This runs after the items snapshot, so a restored search text filters the full formula
        ' list rather than an empty one.
        get1()
    End Sub

    Private Sub get1()
        On Error Resume Next
        ' If this key is missing, nothing is restored and the fields keep the hidden state set in
        ' Load.
        Dim re As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        If Not re Is Nothing Then
            ' An empty saved search is treated as a reset: every field is cleared and the argument
            ' fields are hidden.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "txtsearch", True) = "" Then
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
                txtsearch.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txtsearch.Name, "")
                ' The saved index is a position in the filtered list, so the search text must be
                ' restored first; setting it refills ListBox1 through TextChanged. An index
                ' outside the filtered list is skipped by On Error Resume Next.
                ListBox1.SelectedIndex = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ListBox1.Name, 0)
                ' Each value is stored under this control's Name joined to the field's Name.
                chkfixed1.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chkfixed1.Name, False)
                chkfixed2.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chkfixed2.Name, False)
                chkfixed3.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chkfixed3.Name, False)
                chkfixed4.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chkfixed4.Name, False)
                txtarg1.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txtarg1.Name, "")
                txtarg2.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txtarg2.Name, "")
                txtarg3.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txtarg3.Name, "")
                txtarg4.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txtarg4.Name, "")

            End If
        End If
    End Sub

End Class
