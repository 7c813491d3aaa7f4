' A Windows Forms user control that removes characters from the text of selected cells by
' position: a count from the left, a count from the right, or a count starting at a chosen
' position. The OK handler copies the radio buttons and numeric inputs into fields, then passes
' PositionRule to SafeCellWriter.ApplyToSelection, which calls the rule for each cell. The rule
' reads those fields, so they must be set before the apply call. Choices persist under a
' current-user registry key, with each value named Me.Name plus the control name: the remember
' menu writes them, Load reads them back, and reset restores defaults and deletes them. Resizing
' stores the pane width under a separate registry key.
Imports Microsoft.Win32

Public Class UCremovebyposition
    Private fnt As Font
    ''' <summary>
    ''' Shared reference set by the Load handler to the instance being loaded; it stays Nothing
    ''' until a load has run.
    ''' </summary>
    Public Shared f As UCremovebyposition
    ''' <summary>
    ''' Mode flags copied from the radio buttons on OK. PositionRule tests left first, then right,
    ''' then specify, so at most one mode applies.
    ''' </summary>
    Private removeLeft As Boolean = False
    Private removeRight As Boolean = False
    Private removeSpecify As Boolean = False
    ''' <summary>
    ''' Count of characters to remove, capped at Int32.MaxValue when read from UDnumbers.
    ''' </summary>
    Private numberChars As Integer
    ''' <summary>
    ''' Zero-based start index, one less than the one-based UDspecify value, so an input of 3 gives
    ''' 2.
    ''' </summary>
    Private numberSpecify As Integer


    Private Sub UCremovebyposition_Resize(sender As Object,
    e As EventArgs) Handles Me.Resize
        ' A registry failure is ignored so that resizing is never interrupted. The stored width is
        ' that of CTP_remove_by_position, not of this control, and PaneChrome.SuppressSave can
        ' veto the write.
        On Error Resume Next
        If Not PaneChrome.SuppressSave(Me) Then _
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes",
            "UCremovebyposition", CLng(CTP_remove_by_position.Width))
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' The NumericUpDown value is a Decimal. Math.Min keeps it within Int32 so CInt cannot
        ' overflow, and CInt rounds any fraction.
        numberChars = CInt(Math.Min(UDnumbers.Value, 2147483647D))
        numberSpecify = CInt(Math.Min(UDspecify.Value, 2147483647D)) - 1

        removeLeft = rfromleft.Checked
        removeRight = rfromright.Checked
        removeSpecify = rspecify.Checked

        ' Runs after the fields above are set, because PositionRule reads them for every cell
        ' instead of taking parameters.
        SafeCellWriter.ApplyToSelection(
            LocalizationService.T("Remove by Position"),
            chkbackupsheet.Checked,
            Label5,
            AddressOf PositionRule,
            True)
    End Sub

    ''' <summary>
    ''' Returns True only when the text changes, which tells the caller to write result. Non-empty
    ''' strings that are not dates are processed, and so are Doubles not flagged as dates, using
    ''' ctx.Shown(). Empty strings, date strings, date numbers and any other type return False.
    ''' </summary>
    Private Function PositionRule(ctx As CellContext, ByRef result As Object) As Boolean
        Dim s As String
        If TypeOf ctx.Value Is String Then
            s = CStr(ctx.Value)
            ' Text that IsDate accepts is skipped, so date strings are never cut.
            If s.Length = 0 OrElse IsDate(s) Then Return False
        ElseIf TypeOf ctx.Value Is Double AndAlso Not ctx.IsDate Then
            s = ctx.Shown()
        Else
            Return False
        End If

        Dim r As String = s
        If removeLeft Then
            ' With "ABCDEF" and numberChars 2 this gives "CDEF". When the text is no longer than
            ' the count, for example "AB" with 2, the result is an empty string.
            r = If(s.Length > numberChars, s.Substring(numberChars), "")
        ElseIf removeRight Then
            ' With "ABCDEF" and numberChars 2 this gives "ABCD". As with the left mode, a text no
            ' longer than the count becomes empty.
            r = If(s.Length > numberChars, s.Substring(0, s.Length - numberChars), "")
        ElseIf removeSpecify AndAlso s.Length > numberSpecify Then
            ' numberSpecify is the start position less one, a zero-based index. With "ABCDEF",
            ' starts from 2 and numberChars 2, Remove(1, 2) gives "ADEF". Math.Min
            ' stops the count from running past the end. If the text is no longer than
            ' numberSpecify, it stays unchanged and the cell is skipped.
            r = s.Remove(numberSpecify, Math.Min(numberChars, s.Length - numberSpecify))
        End If

        ' result is assigned even when unchanged. The ordinal comparison decides whether the cell
        ' counts as changed, so a count of 0 leaves every cell untouched.
        result = r
        Return Not String.Equals(r, s, StringComparison.Ordinal)
    End Function

    Private Sub rfromleft_CheckedChanged(sender As Object,
    e As EventArgs) Handles rfromleft.CheckedChanged

        ' Left and right modes ignore the start position, so its input is disabled.
        If rfromleft.Checked = True Then
            UDspecify.Enabled = False
        End If
    End Sub

    Private Sub rfromright_CheckedChanged(sender As Object,
    e As EventArgs) Handles rfromright.CheckedChanged

        If rfromright.Checked = True Then
            UDspecify.Enabled = False
        End If
    End Sub

    Private Sub rspecify_CheckedChanged(sender As Object,
    e As EventArgs) Handles rspecify.CheckedChanged

        ' The start input is enabled only while the specify mode is selected.
        If rspecify.Checked = True Then
            UDspecify.Enabled = True
        Else
            UDspecify.Enabled = False
        End If
    End Sub

    Private Sub UCremovebyposition_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The text is localized before the remembered settings are applied.
        f = Me
        LocalizationService.Instance.ApplyTo(Me)
        LoadRememberedSettings()
    End Sub

    Private Sub LoadRememberedSettings()
        ' Errors are ignored, so a stored value that fails to convert or is out of range leaves
        ' that control as it was, and the loop goes on.
        On Error Resume Next
        Dim rkApp As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)

        ' Nothing is restored unless the settings subkey already exists. The stored rfromleft
        ' entry decides between applying defaults and restoring each control.
        If rkApp IsNot Nothing Then
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "rfromleft", True) = "" Then
                rfromleft.Checked = True
                rfromright.Checked = False
                rspecify.Checked = False
                chkbackupsheet.Checked = False
                UDnumbers.Value = 1
                UDspecify.Value = 1
            Else
                Dim c As Control
                ' Restores controls inside group boxes and controls placed directly on this
                ' control. A missing check or radio value defaults to True, a missing text to
                ' empty, and a missing numeric value to its current value.
                For Each c In Controls
                    If TypeOf c Is GroupBox Then
                        For Each chk As CheckBox In c.Controls.OfType(Of CheckBox)()
                            chk.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, True)
                        Next chk
                        For Each rb As RadioButton In c.Controls.OfType(Of RadioButton)()
                            rb.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rb.Name, True)
                        Next rb
                        For Each txt As TextBox In c.Controls.OfType(Of TextBox)()
                            txt.Text = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, ""))
                        Next txt
                        For Each nud As NumericUpDown In c.Controls.OfType(Of NumericUpDown)()
                            ' Values come back from the registry as strings and are converted
                            ' here. A number outside the Minimum and Maximum of the NumericUpDown
                            ' raises an error, which is skipped.
                            nud.Value = CDec(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & nud.Name, nud.Value))
                        Next nud
                    End If
                    If TypeOf c Is CheckBox Then
                        For Each chk As CheckBox In Me.Controls.OfType(Of CheckBox)()
                            chk.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, True)
                        Next chk
                    End If
                    If TypeOf c Is RadioButton Then
                        For Each rb As RadioButton In Me.Controls.OfType(Of RadioButton)()
                            rb.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rb.Name, True)
                        Next rb
                    End If

                    If TypeOf c Is TextBox Then
                        For Each txt As TextBox In Me.Controls.OfType(Of TextBox)()
                            txt.Text = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, ""))
                        Next txt
                    End If
                    If TypeOf c Is NumericUpDown Then
                        For Each nud As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)()
                            nud.Value = CDec(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & nud.Name, nud.Value))
                        Next nud
                    End If
                Next c
            End If
            rkApp.Close()
        End If
    End Sub

    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            ' A left click opens the context menu at the pointer position, relative to btnslide.
            ContextMenuStrip1.Show(btnslide, e.Location)
        End If
    End Sub

    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next
        ' Creating the subkey first means the OpenSubKey call that follows finds it.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF").Close()
        Dim rkApp As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        rkApp.Close()

        Dim c As Control
        ' Uses the same value names as LoadRememberedSettings, Me.Name plus the control name, so
        ' the two must stay in step. Booleans and Decimals are stored through SetValue as their
        ' string forms.
        For Each c In Controls
            If TypeOf c Is GroupBox Then
                For Each chk As CheckBox In c.Controls.OfType(Of CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, chk.Checked)
                Next chk
                For Each rb As RadioButton In c.Controls.OfType(Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rb.Name, rb.Checked)
                Next rb
                For Each txt As TextBox In c.Controls.OfType(Of TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, txt.Text)
                Next txt
                For Each nud As NumericUpDown In c.Controls.OfType(Of NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & nud.Name, nud.Value)
                Next nud
            End If
            If TypeOf c Is CheckBox Then
                For Each chk As CheckBox In Me.Controls.OfType(Of CheckBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & chk.Name, chk.Checked)
                Next chk
            End If
            If TypeOf c Is RadioButton Then
                For Each rb As RadioButton In Me.Controls.OfType(Of RadioButton)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & rb.Name, rb.Checked)
                Next rb
            End If
            If TypeOf c Is TextBox Then
                For Each txt As TextBox In Me.Controls.OfType(Of TextBox)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & txt.Name, txt.Text)
                Next txt
            End If
            If TypeOf c Is NumericUpDown Then
                For Each nud As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & nud.Name, nud.Value)
                Next nud
            End If
        Next c
    End Sub

    ''' <summary>
    ''' Puts the defaults back, then deletes the stored value of each control in the group boxes and
    ''' each direct child. On Error Resume Next lets the loop go on when DeleteValue finds no such
    ''' value or the key is missing.
    ''' </summary>
    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click 'reset button
        On Error Resume Next
        rfromleft.Checked = True
        rfromright.Checked = False
        rspecify.Checked = False
        chkbackupsheet.Checked = False
        UDnumbers.Value = 1
        UDspecify.Value = 1

        Dim c As Control
        For Each c In Controls
            If TypeOf c Is GroupBox Then
                For Each grchk As Control In c.Controls.OfType(Of Control)()
                    Dim rkApp As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                    rkApp.DeleteValue(Me.Name & grchk.Name)
                    rkApp.Close()
                Next grchk
            End If

            For Each chk As Control In Me.Controls.OfType(Of Control)()
                Dim rkApp As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                rkApp.DeleteValue(Me.Name & chk.Name)
                rkApp.Close()
            Next chk
        Next c
    End Sub

    Private Sub UDnumbers_LostFocus(sender As Object, e As EventArgs) Handles UDnumbers.LostFocus
        On Error Resume Next
        ' An empty or non-numeric entry is reset to "1" when focus leaves, so the box never stays
        ' blank.
        If Not IsNumeric(UDnumbers.Text) Or UDnumbers.Text = Nothing Then
            UDnumbers.Text = "1"
        End If
    End Sub


    Private Sub UDspecify_LostFocus(sender As Object, e As EventArgs) Handles UDspecify.LostFocus
        On Error Resume Next
        ' Same rule for the start position: anything not numeric falls back to "1", the first
        ' character.
        If Not IsNumeric(UDspecify.Text) Or UDspecify.Text = Nothing Then
            UDspecify.Text = "1"
        End If
    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        ' Opens the help page for this feature through Navigate1.
        Navigate1("https://symetra.com/excel-remove-by-position/")
    End Sub
End Class
