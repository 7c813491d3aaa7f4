' Handles the formula helper control's Reset and Help menu commands. Reset blanks the search,
' formula cell and four argument fields, unchecks and hides every argument row, then deletes the
' registry values saved for its controls. Each saved value is named by this control's name
' followed by a child control's name. Help hands a help page address to Navigate1.
Partial Public Class UCformulahelper
    Inherits System.Windows.Forms.UserControl

    Private Sub ResetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetToolStripMenuItem.Click
        ' Because of On Error Resume Next, a failing statement, such as deleting a registry value
        ' that does not exist, is skipped and the handler continues with the next line.
        On Error Resume Next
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

        ' Value names join the two names: an instance named "UCformulahelper1" and a child
        ' "txtarg1" give "UCformulahelper1txtarg1".
        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is GroupBox Then
                For Each ctlelement As Control In ctl.Controls.OfType(Of Control)()
                    Dim regKey As Microsoft.Win32.RegistryKey
                    ' Passing True opens the key for writing, which DeleteValue requires; the key
                    ' is reopened and closed around each single deletion.
                    regKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                    regKey.DeleteValue(Me.Name & ctlelement.Name)
                    regKey.Close()
                Next
            End If
            ' This inner loop runs once for every top-level control, so deletions for top-level
            ' children repeat, and the repeats are absorbed by the error handling.
            For Each ctlelement As Control In Me.Controls.OfType(Of Control)()
                Dim regKey1 As Microsoft.Win32.RegistryKey
                regKey1 = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                regKey1.DeleteValue(Me.Name & ctlelement.Name)
                regKey1.Close()
            Next
        Next
    End Sub

    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        Navigate1("https://symetra.com/excel-formula-helper/")
    End Sub
End Class
