Imports Microsoft.Win32
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' Pane of the ribbon's "Alternate Row / Column Shading..." button: fills every other row, or
''' every other column, of the selection with the chosen colour.
''' </summary>
Public Class UCshadeeveryotherrow
    ''' <summary>
    ''' Set to the pane by Load, so it holds whichever instance loaded last.
    ''' </summary>
    Public Shared f As UCshadeeveryotherrow
    ''' <summary>
    ''' Full registry path for My.Computer.Registry; LoadRememberedSettings and Reset open the same
    ''' key relative to HKEY_CURRENT_USER.
    ''' </summary>
    Private Const DDF As String = "HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF"
    ''' <summary>The designer's colour, which Reset puts back.</summary>
    Private defaultColor As Color

    Private Sub UCshadeeveryotherrow_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        f = Me
        LocalizationService.Instance.ApplyTo(Me)
        ' Captured before LoadRememberedSettings runs, so Reset returns to the designer's colour
        ' and not to a remembered one.
        defaultColor = txtcolor.BackColor
        LoadRememberedSettings()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim xl As Excel.Application = Globals.ThisAddIn.Application
        Dim ws As Excel.Worksheet = Nothing
        Dim sel As Excel.Range = Nothing
        Try
            ws = CType(xl.ActiveSheet, Excel.Worksheet)
            ' Rebuilds the range from the selection's address; when the selection is not a range
            ' (a shape, say), this throws, the Catch swallows it and sel stays Nothing.
            sel = ws.Range(xl.ActiveWindow.Selection.address)
            ' Whole rows, whole columns or the whole sheet are narrowed to the used range, so a
            ' column selection does not shade a million rows.
            If sel.Rows.Count = ws.Rows.Count OrElse sel.Columns.Count = ws.Columns.Count Then
                ' Intersect gives Nothing when the selection lies wholly outside the used range,
                ' which also ends in the message below.
                sel = xl.Intersect(sel, ws.UsedRange)
            End If
        Catch
        End Try
        If sel Is Nothing Then
            MsgBox(LocalizationService.T("Please select a range."), vbExclamation, LocalizationService.T("Alternate Row / Column Shading"))
            Return
        End If

        ' ToOle packs the colour as red + green*256 + blue*65536, the form Interior.Color takes;
        ' the alpha of the picked colour is dropped.
        Dim ole As Integer = ColorTranslator.ToOle(txtcolor.BackColor)
        Dim byRows As Boolean = rbrows.Checked
        Dim total As Long = 0, done As Long = 0, lastPct As Integer = 0
        For Each area As Excel.Range In sel.Areas
            ' Each area shades rows 2, 4, 6 and so on, which is n \ 2 of its n rows: a 7-row area
            ' adds 3, and a 1-row area adds 0.
            total += If(byRows, area.Rows.Count, area.Columns.Count) \ 2
        Next
        ' Saved here and put back in Finally, so neither an error nor a cancel leaves screen
        ' updating off.
        Dim upd As Boolean = xl.ScreenUpdating
        xl.ScreenUpdating = False
        get_out = False
        Try
            Label5.Visible = True : Label5.Text = LocalizationService.T("Preparing...") : Label5.Refresh()
            For Each area As Excel.Range In sel.Areas
                Dim n As Long = If(byRows, area.Rows.Count, area.Columns.Count)
                ' The first row (column) of each area keeps its fill; the 2nd, 4th, 6th... are
                ' shaded.
                For i As Long = 2 To n Step 2
                    ' ScanKeyboard runs before each row; once get_out is True this loop ends, and
                    ' the check after it ends the area loop, so the rows already shaded stay
                    ' shaded.
                    ScanKeyboard("") : If get_out Then Exit For
                    If byRows Then
                        area.Rows(i).Interior.Color = ole
                    Else
                        area.Columns(i).Interior.Color = ole
                    End If
                    done += 1
                    ' Cannot divide by zero: total is 0 only when every area has one row, and then
                    ' this loop body never runs.
                    Dim pct As Integer = CInt(done * 100 \ total)
                    ' The label changes only in 5-point steps or at 100. With total 40, done 2
                    ' gives 5 and the label updates; done 3 gives 7 and it does not.
                    If pct - lastPct >= 5 OrElse pct = 100 Then
                        Label5.Text = pct & LocalizationService.T(" % (Press 'ESC' to cancel)") : Label5.Refresh() : lastPct = pct
                    End If
                Next
                If get_out Then Exit For
            Next
        Catch ex As Exception
            MsgBox(LocalizationService.T("Error:") & ex.Message, MsgBoxStyle.Critical, LocalizationService.T("Alternate Row / Column Shading"))
        Finally
            Label5.Visible = False : Label5.Text = ""
            xl.ScreenUpdating = upd
        End Try
    End Sub

    Private Sub txtcolor_Click(sender As Object, e As EventArgs) Handles txtcolor.Click
        On Error Resume Next
        ColorDialog1.AllowFullOpen = True
        ColorDialog1.Color = txtcolor.BackColor
        ' The shade changes only when the dialog is closed with OK.
        If ColorDialog1.ShowDialog() = DialogResult.OK Then txtcolor.BackColor = ColorDialog1.Color
    End Sub

    ''' <summary>
    ''' Restores what Remember my settings saved, under Me.Name plus the control name. Nothing is
    ''' read unless the settings key exists.
    ''' </summary>
    Private Sub LoadRememberedSettings()
        On Error Resume Next
        ' Checked first, so a user who never saved settings keeps the designer's values.
        If Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF") Is Nothing Then Exit Sub
        ' Each value is named by the pane's Name joined to the control's name; a missing value
        ' falls back to False, which means rows.
        rbcolumns.Checked = CBool(My.Computer.Registry.GetValue(DDF, Name & rbcolumns.Name, False))
        rbrows.Checked = Not rbcolumns.Checked
        ' The colour was stored as the signed ARGB integer from ToArgb, so FromArgb rebuilds it
        ' with its alpha.
        txtcolor.BackColor = Color.FromArgb(CInt(My.Computer.Registry.GetValue(DDF, Name & txtcolor.Name, txtcolor.BackColor.ToArgb())))
    End Sub

    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next
        My.Computer.Registry.SetValue(DDF, Name & rbcolumns.Name, rbcolumns.Checked)
        My.Computer.Registry.SetValue(DDF, Name & txtcolor.Name, txtcolor.BackColor.ToArgb())
    End Sub

    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next
        rbrows.Checked = True
        txtcolor.BackColor = defaultColor
        ' Opened writable. If the key does not exist, the With target is Nothing, the calls fail
        ' and On Error Resume Next passes over them; the controls are already reset by then.
        With Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
            ' Passing False makes DeleteValue not throw when the value is absent.
            .DeleteValue(Name & rbcolumns.Name, False)
            .DeleteValue(Name & txtcolor.Name, False)
            .Close()
        End With
    End Sub

    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown
        On Error Resume Next
        ' Left button only; the context menu (Remember my settings, Reset) opens at the click
        ' point on btnslide.
        If e.Button = Windows.Forms.MouseButtons.Left Then ContextMenuStrip1.Show(btnslide, e.Location)
    End Sub

    Private Sub UCshadeeveryotherrow_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        On Error Resume Next
        ' The width of CTP_shadeeveryotherrow is saved on every resize, unless
        ' PaneChrome.SuppressSave returns True.
        If Not PaneChrome.SuppressSave(Me) Then _
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes",
            "UCshadeeveryotherrow", CLng(CTP_shadeeveryotherrow.Width))
    End Sub
End Class
