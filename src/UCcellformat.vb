''' <summary>
''' Edits named cell formats that are kept as comma-joined records in a per-user registry key, and
''' shows each record in the ccellscolors combo box and as a button in a ribbon menu. Load fills the
''' combo box from the registry. Selecting an entry splits its record into split_buffer and paints
''' the txtview preview. Add, Save and Delete build a record from the preview's colours, font,
''' borders and alignment, then update the registry, the combo box and the ribbon menu. split_buffer
''' is the shared state: Save and Delete act on the name in element 0, so an entry must be selected
''' first. Two hidden list views act as drop-downs for the borders and alignment boxes.
''' </summary>
Public Class UCcellformat
    ''' <summary>
    ''' Shared reference to the instance most recently loaded, set in the Load handler.
    ''' </summary>
    Public Shared f As UCcellformat

    ''' <summary>
    ''' Holds the fields of the selected record, indexes 0 to 10. Before any selection every element
    ''' is Nothing, which VB compares equal to "", so the empty-name check in Save stops it.
    ''' Selection replaces the array with the Split result, which may be shorter for records with
    ''' fewer fields.
    ''' </summary>
    Private split_buffer(10) As String

    ''' <summary>
    ''' Clicking the control's background closes both list-view drop-downs.
    ''' </summary>
    Private Sub UCcellformat_Click(sender As Object, e As EventArgs) Handles MyBase.Click
        ListView1.Visible = False
        ListView2.Visible = False
    End Sub

    Private Sub UCcellformat_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        f = Me
        LocalizationService.Instance.ApplyTo(Me)
        ccellscolors.Focus()
        txtborders.Text = "No borders"
        txtalign.Text = "Left"

        Dim key As Microsoft.Win32.RegistryKey

        ' The key is opened read-only only to list its value names; each value is then read by its
        ' full path, so one combo item is added per stored format.
        key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\CKA", False)
        If Not key Is Nothing Then
            Dim values() As String
            values = key.GetValueNames()
            For Each value As String In values

                ccellscolors.Items.Add(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\CKA", value, Nothing))


            Next
        End If

        ' Both drop-downs start hidden and only open from their buttons.
        ListView1.Visible = False
        ListView2.Visible = False


    End Sub

    Private Sub btnfillcolor_Click(sender As Object, e As EventArgs) Handles btnfillcolor.Click
        On Error Resume Next
        ColorDialog1.AllowFullOpen = True
        ColorDialog1.AnyColor = True
        ColorDialog1.SolidColorOnly = False
        ColorDialog1.ShowHelp = True
        ' The dialog opens on the current preview colour, so Cancel leaves it unchanged.
        ColorDialog1.Color = txtview.BackColor
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtview.BackColor = ColorDialog1.Color

        End If



    End Sub

    Private Sub txtview_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtview.KeyPress
        ' Swallowing every key press makes the preview read-only; it changes only through the
        ' colour and font dialogs.
        e.Handled = True
    End Sub

    Private Sub btnfont_Click(sender As Object, e As EventArgs) Handles btnfont.Click
        On Error Resume Next
        FontDialog1.ShowColor = True
        FontDialog1.ShowApply = True
        FontDialog1.ShowEffects = True
        FontDialog1.ShowHelp = True
        FontDialog1.Font = New Font(txtview.Font.FontFamily, txtview.Font.Size, FontStyle.Regular)
        FontDialog1.Font = txtview.Font
        FontDialog1.Color = txtview.ForeColor
        ' The stored Bold field is a "True" or "False" string that VB converts to Boolean here.
        If split_buffer(5) Then
            FontDialog1.Font = New Font(txtview.Font.FontFamily, txtview.Font.Size, FontStyle.Bold)

        End If
        If FontDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtview.Font = FontDialog1.Font
            txtview.ForeColor = FontDialog1.Color
        End If

    End Sub

    Private Sub btnadd_Click(sender As Object, e As EventArgs) Handles btnadd.Click
        On Error Resume Next
        Dim mon, pon, mn, pn As String

        ' Removing spaces keeps the name usable as a registry value name. txtname_TextChanged
        ' already limits it to letters and digits, so commas cannot break the record.
        If txtname.Text = "" Then
            MsgBox(LocalizationService.T("Fill in Name"), MsgBoxStyle.Critical, LocalizationService.T("Cells Colors Assistant"))
            Return
        Else
            mn = txtname.Text

            mn = mn.Replace(" ", "")
            txtname.Text = mn
        End If

        Dim key As Microsoft.Win32.RegistryKey
        key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\CKA", False)
        If Not key Is Nothing Then
            Dim values() As String
            values = key.GetValueNames()
            ' A name matching an existing value name is rejected, so Add never overwrites a
            ' format; Save is the path for changing one.
            For Each value As String In values
                pn = value
                If pn = txtname.Text Then
                    MsgBox(LocalizationService.T("Name is already used"), MsgBoxStyle.Critical, LocalizationService.T("Cells Colors Assistant"))
                    Return
                End If

            Next
        End If

        ' Builds the 11-field record: name, back colour, font name, fore colour, size, bold,
        ' underline, strikeout, italic, borders, align. Example:
        ' "Header,Yellow,Arial,Black,10.5,True,False,False,False,No borders,Left". The default
        ' back colour's name "Window" is stored as "White", so the record keeps a fixed colour
        ' rather than the system colour name. Booleans concatenate as "True" or "False".
        mn = txtname.Text & ","
        mon = mn & IIf(txtview.BackColor.Name = "Window", "White", txtview.BackColor.Name) & "," & txtview.Font.Name & "," & txtview.ForeColor.Name & "," & txtview.Font.Size.ToString(Globalization.CultureInfo.InvariantCulture) & "," & txtview.Font.Bold _
        & "," & txtview.Font.Underline & "," & txtview.Font.Strikeout & "," & txtview.Font.Italic & "," & txtborders.Text & "," & txtalign.Text

        ' CreateSubKey makes sure the key exists before SetValue writes the first format.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\CKA")
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\CKA", txtname.Text, mon)
        ' The new ribbon button carries the full record as its label and the name as tag and
        ' control name. Save and Delete find buttons by that name.
        Dim rc As Microsoft.Office.Tools.Ribbon.RibbonButton = Globals.Ribbons.Ribbon1.Factory.CreateRibbonButton
        rc.Label = mon

        rc.Tag = txtname.Text
        Globals.Ribbons.Ribbon1.Menu4.Items.Add(rc)
        rc.Name = txtname.Text
        AddHandler rc.Click, AddressOf Globals.Ribbons.Ribbon1.RibbonButton_Click
        ccellscolors.Items.Add(mon)

    End Sub

    ''' <summary>
    ''' Typing is blocked so entries can only be picked from the list.
    ''' </summary>
    Private Sub ccellscolors_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ccellscolors.KeyPress
        e.Handled = True
    End Sub

    Private Sub ccellscolors_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ccellscolors.SelectedIndexChanged

        On Error Resume Next
        If ccellscolors.SelectedIndex < 0 Then Exit Sub ' Mono raises this when Delete removes the selected item; Windows does not, and the record stays loaded


        Array.Clear(split_buffer, 0, split_buffer.Length)

        ' Field order matches the record built in btnadd_Click: 1 is back colour, 2 font name, 3
        ' fore colour, 4 size, and 5 to 8 the style flags.
        split_buffer = Split(ccellscolors.Text, ",")


        txtname.Text = split_buffer(0)


        ' A stored colour name is either a known name like "Red" or a hex value. Each form parses
        ' in only one of the two calls; the call that fails raises an error, On Error Resume Next
        ' skips it, and the other call's colour stays.
        If Not split_buffer(1) = "" Then
            txtview.BackColor = ColorTranslator.FromHtml("#" & split_buffer(1))
            txtview.BackColor = ColorTranslator.FromHtml(split_buffer(1))
        End If
        If Not split_buffer(3) = "" Then
            txtview.ForeColor = ColorTranslator.FromHtml("#" & split_buffer(3))
            txtview.ForeColor = ColorTranslator.FromHtml(split_buffer(3))
        End If
        ' The size is written with a period whatever the culture, so a comma never splits it, and
        ' Val reads it back the same way.
        txtview.Font = New Font(split_buffer(2), CSng(Val(split_buffer(4))), FontStyle.Regular)

        ' Each flag adds one style bit to the font built above. Example: Bold "True" and Italic
        ' "True" give Bold Or Italic.
        If split_buffer(5) Then
            txtview.Font = New Font(txtview.Font, txtview.Font.Style Or FontStyle.Bold)
        End If
        If split_buffer(6) Then
            txtview.Font = New Font(txtview.Font, txtview.Font.Style Or FontStyle.Underline)
        End If
        If split_buffer(7) Then
            txtview.Font = New Font(txtview.Font, txtview.Font.Style Or FontStyle.Strikeout)
        End If
        If split_buffer(8) Then
            txtview.Font = New Font(txtview.Font, txtview.Font.Style Or FontStyle.Italic)
        End If
        ' Records with fewer than 10 fields have no borders field and fall back to "No borders";
        ' alignment below falls back to "Left" in the same way.
        If split_buffer.Length > 9 Then

            If Not split_buffer(9) = "" Then

                txtborders.Text = split_buffer(9)

            Else
                txtborders.Text = "No borders"

            End If
        Else
            txtborders.Text = "No borders"
        End If

        If split_buffer.Length > 10 Then
            If Not split_buffer(10) = "" Then

                txtalign.Text = split_buffer(10)

            Else
                txtalign.Text = "Left"

            End If
        Else
            txtalign.Text = "Left"
        End If

    End Sub

    Private Sub btnsave_Click(sender As Object, e As EventArgs) Handles btnsave.Click
        On Error Resume Next


        Dim result As String = Nothing

        If txtname.Text = "" Then
            MsgBox(LocalizationService.T("Fill in Name"), MsgBoxStyle.Critical, LocalizationService.T("Cells Colors Assistant"))
            Return
        End If

        ' Without a selected record there is no name to save under, even if txtname has text.
        If split_buffer(0) = "" Then
            Return
        End If

        result = MsgBox(LocalizationService.T("Are you sure you want to save?"), MsgBoxStyle.YesNo, LocalizationService.T("Save"))
        If (result = vbYes) Then

            Dim mon, pon, mn, pn As String

            ' The name comes from split_buffer(0), not txtname, so Save rewrites the selected
            ' entry under its stored name. The rest of the record is built as in btnadd_Click.
            mn = split_buffer(0) & ","
            mon = mn & IIf(txtview.BackColor.Name = "Window", "White", txtview.BackColor.Name) & "," & txtview.Font.Name & "," & txtview.ForeColor.Name & "," & txtview.Font.Size.ToString(Globalization.CultureInfo.InvariantCulture) & "," & txtview.Font.Bold _
            & "," & txtview.Font.Underline & "," & txtview.Font.Strikeout & "," & txtview.Font.Italic & "," & txtborders.Text & "," & txtalign.Text

            My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\CKA")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\CKA", split_buffer(0), mon)
            ' Assumes the selected combo item is still the record loaded into split_buffer.
            ccellscolors.Items(ccellscolors.SelectedIndex) = mon
            Dim menuDefault As Microsoft.Office.Tools.Ribbon.RibbonControl
            For Each menuDefault In Globals.Ribbons.Ribbon1.Menu4.Items

                Dim rc = DirectCast(menuDefault, Microsoft.Office.Tools.Ribbon.RibbonButton)

                ' Ribbon buttons were named after their record in btnadd_Click, so the label of
                ' the button with that name is refreshed.
                If rc.Name = split_buffer(0) Then
                    rc.Label = mon
                End If

            Next


        End If

    End Sub

    Private Sub btndelete_Click(sender As Object, e As EventArgs) Handles btndelete.Click
        On Error Resume Next

        Dim result As String = Nothing


        result = MsgBox(LocalizationService.T("Are you sure you want to delete?"), MsgBoxStyle.YesNo, LocalizationService.T("Deletion"))
        If (result = vbYes) Then
            Dim appRegistryKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\CKA", True)
            ' Removes the registry value named by the loaded record, then the selected combo item.
            appRegistryKey.DeleteValue(split_buffer(0))
            appRegistryKey.Close()
            ccellscolors.Items.Remove(ccellscolors.SelectedItem)
            ' TextBox1 supplies the default look that the preview returns to.
            txtview.BackColor = TextBox1.BackColor
            txtview.Font = TextBox1.Font
            txtview.ForeColor = TextBox1.ForeColor
            txtname.Text = ""
            txtborders.Text = "No borders"
            txtalign.Text = "Left"

            Dim c As IList(Of Microsoft.Office.Tools.Ribbon.RibbonControl) = Globals.Ribbons.Ribbon1.Menu4.Items
            ' Walking backwards keeps the indexes of unvisited items stable while matching buttons
            ' are removed and disposed.
            For i As Integer = c.Count - 1 To 0 Step -1
                Dim rc = TryCast(c(i), Microsoft.Office.Tools.Ribbon.RibbonButton)
                If rc IsNot Nothing Then
                    If rc.Name = split_buffer(0) Then
                        c.Remove(rc)
                        rc.Dispose()
                    End If
                End If
            Next
            ' The deleted name is dropped, so Save has no stored format to write back.
            split_buffer(0) = ""

        End If
    End Sub

    ''' <summary>
    ''' Selecting an item or leaving the list closes the drop-down.
    ''' </summary>
    Private Sub ListView1_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles ListView1.ItemSelectionChanged
        ListView1.Visible = False

    End Sub

    Private Sub ListView1_LostFocus(sender As Object, e As EventArgs) Handles ListView1.LostFocus
        ListView1.Visible = False

    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        ' The chosen first-column text becomes the borders value written into the next saved
        ' record.
        txtborders.Text = ListView1.Items(ListView1.FocusedItem.Index).SubItems(0).Text
        ListView1.Visible = False

    End Sub

    ''' <summary>
    ''' Toggles the borders drop-down and gives it focus, so clicking elsewhere fires LostFocus and
    ''' hides it.
    ''' </summary>
    Private Sub cborders_Click(sender As Object, e As EventArgs) Handles cborders.Click
        ListView1.Visible = Not ListView1.Visible
        ListView1.Focus()
    End Sub

    ''' <summary>
    ''' The borders and alignment boxes change only through their drop-downs.
    ''' </summary>
    Private Sub txtborders_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtborders.KeyPress
        e.Handled = True
    End Sub

    Private Sub calign_Click(sender As Object, e As EventArgs) Handles calign.Click

        ListView2.Visible = Not ListView2.Visible
        ListView2.Focus()


    End Sub

    Private Sub ListView2_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles ListView2.ItemSelectionChanged
        ListView2.Visible = False

    End Sub

    Private Sub ListView2_LostFocus(sender As Object, e As EventArgs) Handles ListView2.LostFocus
        ListView2.Visible = False

    End Sub

    Private Sub ListView2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView2.SelectedIndexChanged
        ' Same as the borders list: the first-column text becomes the alignment field of the
        ' record.
        txtalign.Text = ListView2.Items(ListView2.FocusedItem.Index).SubItems(0).Text
        ListView2.Visible = False

    End Sub

    Private Sub txtalign_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtalign.KeyPress
        e.Handled = True
    End Sub

    Private Sub UCcellformat_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        On Error Resume Next
        ' Writes the hosting pane's width to a separate settings key on each resize, unless
        ' PaneChrome.SuppressSave says to skip this instance.
        If PaneChrome.SuppressSave(Me) Then Return
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCcellformat", CLng(mprocedures.CTP_cellformat.Width))
    End Sub

    Private Sub txtname_TextChanged(sender As Object, e As EventArgs) Handles txtname.TextChanged

        Dim strin As String = ""

        ' Keeps only ASCII letters and digits. Example: "My Fmt,1" becomes "MyFmt1". Setting Text
        ' raises this handler again, but the second pass removes nothing.
        For Each _c In txtname.Text

            If _c >= "a" And _c <= "z" OrElse _c >= "A" And _c <= "Z" OrElse _c >= "0" And _c <= "9" Then
                strin = strin & _c
            End If

        Next

        txtname.Text = strin
        ' Moves the caret to the end after filtering.
        txtname.SelectionStart = txtname.Text.Length

    End Sub

    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Left Then


            ' A left click shows the context menu at the click point.
            ContextMenuStrip1.Show(btnslide, e.Location)


        End If
    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        ' The Help menu item opens the online help page through Navigate1.
        Call Navigate1("https://symetra.com/excel-cells-color-assistant/")
    End Sub
End Class
