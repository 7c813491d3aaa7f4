''' <summary>
''' Reverses the text in selected worksheet cells, either character by character or piece by piece
''' around a chosen separator. The user picks a mode with radio buttons, and the OK click copies
''' those choices into private fields. It then hands ReverseRule to SafeCellWriter.ApplyToSelection,
''' which calls it with a CellContext for the cells. Control states are saved to and restored from
''' the current user's registry under value names made of this control's Name followed by each child
''' control's name. LoadRememberedSettings, the remember item and the reset item must therefore
''' agree on that naming. Load publishes the instance through the shared field f.
''' </summary>
Public Class UCreversetextorder
    Dim fnt As System.Drawing.Font
    ''' <summary>
    ''' Set on Load, so it is Nothing until a pane has loaded and afterwards refers to the most
    ''' recently loaded instance.
    ''' </summary>
    Public Shared f As UCreversetextorder

    ' Captured at OK click; consumed per-cell by the rule.
    Private nothingReverse As Boolean = False
    Private spaceReverse As Boolean = False
    Private commaReverse As Boolean = False
    Private carriageReverse As Boolean = False
    Private specifyReverse As Boolean = False
    ''' <summary>
    ''' Read only when specifyReverse is True; it may be more than one character and is matched as a
    ''' whole.
    ''' </summary>
    Private reverseChars As String

    Private Sub UCreversetextorder_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' f is assigned first, then captions are localized, and only then are the saved choices
        ' restored over the designer defaults.
        f = Me
        LocalizationService.Instance.ApplyTo(Me)
        LoadRememberedSettings()

    End Sub

    Private Sub LoadRememberedSettings()
        ' A registry or conversion error skips just the failing statement, so a bad stored value
        ' leaves its control unchanged and loading goes on.
        On Error Resume Next
        '************get the settings begin************
        Dim key As Microsoft.Win32.RegistryKey
        ' The key is opened only to test that it exists; when it does not, every control keeps its
        ' designer default.
        key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)

        If Not key Is Nothing Then
            key.Close()

            ' When the stored rNothing value reads as empty, the pane falls back to the reset
            ' defaults and returns without reading any other value.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & "rNothing", True) = "" Then
                rNothing.Checked = True
                chkbackupsheet.Checked = False
                txtSpecifiedValue.Text = ""
                Return
            End If


            Dim c As Control
            ' Controls inside a GroupBox are read one level down, while controls placed directly
            ' on the pane are read by the type checks further on. A missing value falls back to
            ' True for check and radio buttons, to empty text for text boxes, and to the current
            ' value for numeric boxes.
            For Each c In Me.Controls
                If TypeOf c Is GroupBox Then
                    For Each Chk As CheckBox In c.Controls.OfType(Of CheckBox)
                        Chk.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & Chk.Name, True)
                    Next
                    For Each rd As RadioButton In c.Controls.OfType(Of RadioButton)
                        ' Radio buttons in one group are set in turn, and checking one clears its
                        ' siblings, so the last button whose read gives True ends up checked.
                        rd.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & rd.Name, True)
                    Next
                    For Each tb As TextBox In c.Controls.OfType(Of TextBox)
                        tb.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & tb.Name, "")
                    Next
                    For Each num As NumericUpDown In c.Controls.OfType(Of NumericUpDown)
                        ' A stored number outside the control's Minimum to Maximum range raises an
                        ' error, which is skipped, so the current value stays.
                        num.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & num.Name, num.Value)
                    Next
                End If
                If TypeOf c Is CheckBox Then
                    ' This reads every CheckBox placed directly on the pane, not only c.
                    For Each Chk As CheckBox In Me.Controls.OfType(Of CheckBox)
                        Chk.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & Chk.Name, True)
                    Next
                End If
                If TypeOf c Is RadioButton Then
                    For Each rd As RadioButton In Me.Controls.OfType(Of RadioButton)
                        rd.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & rd.Name, True)
                    Next
                End If
                If TypeOf c Is TextBox Then
                    For Each tb As TextBox In Me.Controls.OfType(Of TextBox)
                        tb.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & tb.Name, "")
                    Next
                End If
                If TypeOf c Is NumericUpDown Then
                    For Each num As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)
                        num.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & num.Name, num.Value)
                    Next
                End If
            Next

            '************get the settings end************
        End If

    End Sub

    Private Sub UCreversetextorder_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        On Error Resume Next
        If PaneChrome.SuppressSave(Me) Then Return
        ' Stores the width of CTP_reverse_text_order under a separate pane key, unless
        ' PaneChrome.SuppressSave returns True for this control.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCreversetextorder", CTP_reverse_text_order.Width)
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' ReverseRule reads only these fields, never the controls, so the choices are fixed here
        ' before any cell is processed.
        nothingReverse = rNothing.Checked
        spaceReverse = rSpace.Checked
        commaReverse = rComma.Checked
        carriageReverse = rCarriageReturn.Checked
        specifyReverse = rSpecify.Checked
        reverseChars = txtSpecifiedValue.Text

        ' Passes the localized title, the backup choice, Label5 and ReverseRule to
        ' SafeCellWriter.ApplyToSelection.
        SafeCellWriter.ApplyToSelection(
            LocalizationService.T("Reverse Text Order"),
            chkbackupsheet.Checked,
            Label5,
            AddressOf ReverseRule,
            False)
    End Sub

    ''' <summary>
    ''' Returns True and sets result only when the text really changed. Non-strings, empty strings
    ''' and text that IsDate accepts return False without touching result. The first set flag wins,
    ''' in the order nothing, space, comma, carriage return, specify. If no flag is set, reversed
    ''' stays equal to s and False is returned.
    ''' </summary>
    Private Function ReverseRule(ctx As CellContext, ByRef result As Object) As Boolean
        If Not (TypeOf ctx.Value Is String) Then Return False
        Dim s As String = CStr(ctx.Value)
        If s.Length = 0 OrElse IsDate(s) Then Return False

        Dim reversed As String = s
        If nothingReverse Then
            ' Reverses the characters, so "ab cd" becomes "dc ba".
            reversed = StrReverse(s)
        ElseIf spaceReverse Then
            ' Reverses word order but keeps each word intact, so "ab cd ef" becomes "ef cd ab". A
            ' double space yields an empty part, so "a  b" becomes "b  a".
            reversed = ReverseParts(s, " ")
        ElseIf commaReverse Then
            reversed = ReverseParts(s, ",")
        ElseIf carriageReverse Then
            ' CRLF and lone CR are first turned into LF so every line break splits alike. The
            ' result therefore uses LF only: "x" CRLF "y" becomes "y" LF "x".
            reversed = ReverseParts(s.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf), vbLf)
        ElseIf specifyReverse Then
            ' With the separator "--", "a--b" becomes "b--a".
            reversed = ReverseParts(s, reverseChars)
        End If

        result = reversed
        ' Ordinal comparison means a palindrome such as "abba" counts as unchanged and is not
        ' written back.
        Return Not String.Equals(reversed, s, StringComparison.Ordinal)
    End Function

    ''' <summary>
    ''' Splits, reverses the array and rejoins with the same separator, so the number of separators
    ''' is kept. For example, "a,b,,c" splits into a, b, "", c and comes back as "c,,b,a".
    ''' </summary>
    Private Shared Function ReverseParts(s As String, separator As String) As String
        Dim parts() As String = Split(s, separator)
        Array.Reverse(parts)
        Return Join(parts, separator)
    End Function

    ''' <summary>
    ''' The first four modes disable the separator box. Unchecking a button does nothing here,
    ''' because the newly checked sibling's handler sets the box state.
    ''' </summary>
    Private Sub rNothing_CheckedChanged(sender As Object, e As EventArgs) Handles rNothing.CheckedChanged
        If rNothing.Checked = True Then
            txtSpecifiedValue.Enabled = False
            Exit Sub
        End If
    End Sub

    Private Sub rSpace_CheckedChanged(sender As Object, e As EventArgs) Handles rSpace.CheckedChanged
        If rSpace.Checked = True Then
            txtSpecifiedValue.Enabled = False
            Exit Sub
        End If
    End Sub

    Private Sub rComma_CheckedChanged(sender As Object, e As EventArgs) Handles rComma.CheckedChanged
        If rComma.Checked = True Then
            txtSpecifiedValue.Enabled = False
            Exit Sub
        End If
    End Sub

    Private Sub rCarriageReturn_CheckedChanged(sender As Object, e As EventArgs) Handles rCarriageReturn.CheckedChanged
        If rCarriageReturn.Checked = True Then
            txtSpecifiedValue.Enabled = False
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' This is the only mode whose rule reads txtSpecifiedValue, so it is the only one that enables
    ''' the box.
    ''' </summary>
    Private Sub rSpecify_CheckedChanged(sender As Object, e As EventArgs) Handles rSpecify.CheckedChanged
        If rSpecify.Checked = True Then
            txtSpecifiedValue.Enabled = True
            Exit Sub
        End If
    End Sub
    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown

        ' A left click opens the settings menu at the click point, which is given relative to
        ' btnslide.
        If e.Button = MouseButtons.Left Then
            Me.ContextMenuStrip1.Show(btnslide, e.Location)
        End If
    End Sub

    ''' <summary>
    ''' Writes the same value names that LoadRememberedSettings reads. Booleans and text are written through
    ''' Registry.SetValue.
    ''' </summary>
    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        ' Errors are skipped statement by statement, so one failed write does not stop the others.
        On Error Resume Next
        '************remember the settings begin************
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF").Close()
        Dim key As Microsoft.Win32.RegistryKey
        key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
        key.Close()
        Dim c As Control
        For Each c In Me.Controls
            If TypeOf c Is GroupBox Then
                For Each Chk As CheckBox In c.Controls.OfType(Of CheckBox)
                    ' SetValue stores a Boolean or a decimal as its string form. When read back,
                    ' that string is converted into Checked or Value by assignment.
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & Chk.Name, Chk.Checked)
                Next
                For Each rd As RadioButton In c.Controls.OfType(Of RadioButton)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & rd.Name, rd.Checked)
                Next
                For Each tb As TextBox In c.Controls.OfType(Of TextBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & tb.Name, tb.Text)
                Next
                For Each num As NumericUpDown In c.Controls.OfType(Of NumericUpDown)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & num.Name, num.Value)
                Next
            End If
            If TypeOf c Is CheckBox Then
                For Each Chk As CheckBox In Me.Controls.OfType(Of CheckBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & Chk.Name, Chk.Checked)
                Next
            End If
            If TypeOf c Is RadioButton Then
                For Each rd As RadioButton In Me.Controls.OfType(Of RadioButton)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & rd.Name, rd.Checked)
                Next
            End If
            If TypeOf c Is TextBox Then
                For Each tb As TextBox In Me.Controls.OfType(Of TextBox)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & tb.Name, tb.Text)
                Next
            End If
            If TypeOf c Is NumericUpDown Then
                For Each num As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Name & num.Name, num.Value)
                Next
            End If
        Next
        '************remember the settings end************

    End Sub

    ''' <summary>
    ''' Restores the on-screen defaults and then deletes the stored value of each GroupBox child and
    ''' each top-level control, so the next load finds no saved rNothing value. A value that was
    ''' never stored makes DeleteValue raise an error, which is skipped, as is a missing key.
    ''' </summary>
    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next
        '************reset the settings begin************
        rNothing.Checked = True
        chkbackupsheet.Checked = False
        txtSpecifiedValue.Text = ""

        Dim c As Control
        For Each c In Me.Controls
            If TypeOf c Is GroupBox Then
                For Each Chk As Control In c.Controls.OfType(Of Control)
                    Dim key As Microsoft.Win32.RegistryKey
                    key = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                    key.DeleteValue(Name & Chk.Name)
                    key.Close()
                Next
            End If

            For Each Chk As Control In Me.Controls.OfType(Of Control)

                Dim key As Microsoft.Win32.RegistryKey
                key = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
                key.DeleteValue(Name & Chk.Name)
                key.Close()

            Next
        Next
        '************reset the settings end************
    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        ' Opens the help page through Navigate1.
        Navigate1("https://symetra.com/excel-reverse-text-order/")
    End Sub


End Class
