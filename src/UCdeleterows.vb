Imports System.Collections.Generic
Imports Microsoft.Win32
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' Pane of the ribbon's "Color / Delete Rows" button, the rows side of UCdelete_columns: colours or
''' deletes the empty rows, the rows with at least one empty cell, the rows holding a value, the
''' repeats of identical rows or the hidden rows, in the selection or the sheet's used range.
''' </summary>
Public Class UCdeleterows
    ''' <summary>
    ''' Shared, so it holds the last pane that loaded; Load sets it.
    ''' </summary>
    Public Shared f As UCdeleterows
    Private Const DDF As String = "HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF"
    ''' <summary>
    ''' Colour of the swatch as designed, captured in Load before saved settings replace it; Reset
    ''' returns to it.
    ''' </summary>
    Private defaultColor As Color

    ''' <summary>
    ''' Per-row totals over the scanned cells; Key joins the row's texts for the identical mode.
    ''' </summary>
    Private Class RowAgg
        ''' <summary>
        ''' NonBlank counts non-empty cells, HasEmpty notes any empty one, and HasMatch notes any
        ''' cell equal to the value box; only the row's scanned cells count.
        ''' </summary>
        Public NonBlank As Long, HasEmpty As Boolean, HasMatch As Boolean
        Public Key As New System.Text.StringBuilder()
    End Class

    Private Sub UCdeleterows_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        f = Me
        LocalizationService.Instance.ApplyTo(Me)
        ' Must run before LoadRememberedSettings, or the saved colour would be taken as the
        ' default.
        defaultColor = txtcolor.BackColor
        LoadRememberedSettings()
    End Sub

    Private Function CellStr(o As Object) As String
        ' Empty cells come back from Value as Nothing and give "", so only they count as blank; a
        ' cell holding zero gives "0".
        If o Is Nothing OrElse IsDBNull(o) Then Return "" Else Return CStr(o)
    End Function

    ''' <summary>
    ''' Integer percent, redrawn only on a rise of at least 5 points or at 100; lastPct carries the
    ''' last shown figure between calls. With a total of 2000, current 100 gives 5 and redraws, and
    ''' 150 gives 7 and does not. A total of 0 or less shows nothing.
    ''' </summary>
    Private Sub ShowProgress(current As Long, total As Long, ByRef lastPct As Integer)
        If total <= 0 Then Return
        Dim pct As Integer = CInt(current * 100 \ total)
        If pct - lastPct >= 5 OrElse pct = 100 Then
            Label5.Visible = True : Label5.Text = pct & LocalizationService.T(" % (Press 'ESC' to cancel)") : Label5.Refresh()
            lastPct = pct
        End If
    End Sub

    ''' <summary>
    ''' The used range for Current sheet or for a selection of whole rows, columns or the sheet;
    ''' otherwise the selection.
    ''' </summary>
    Private Function ResolveScope(xl As Excel.Application, ws As Excel.Worksheet) As Excel.Range
        Try
            If rbcurrentsheet.Checked Then Return ws.Range(ws.UsedRange.Address)
            Dim sel As Excel.Range = ws.Range(xl.ActiveWindow.Selection.address)
            ' A whole-column selection such as C:C has as many rows as the sheet, so it is cut
            ' down to the used range and not every sheet row is scanned; no overlap gives Nothing
            ' and the run stops.
            If sel.Rows.Count = ws.Rows.Count OrElse sel.Columns.Count = ws.Columns.Count Then
                Return xl.Intersect(sel, ws.UsedRange)
            End If
            Return sel
        Catch
            ' Any failure gives Nothing, and btnOK_Click stops before changing anything.
            Return Nothing
        End Try
    End Function

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim xl As Excel.Application = Globals.ThisAddIn.Application
        Dim ws As Excel.Worksheet = Nothing
        Try
            ' A chart sheet fails the cast, leaves ws Nothing and ends the run.
            ws = CType(xl.ActiveSheet, Excel.Worksheet)
        Catch
        End Try
        If ws Is Nothing Then Return
        Dim scope As Excel.Range = ResolveScope(xl, ws)
        If scope Is Nothing Then Return
        ' CopySheet is called before the scan, so it runs before any row is coloured or deleted,
        ' and also when no row is then found.
        If chkbackupsheet.Checked Then CopySheet()

        ' Empty text matches blank cells, as in the columns pane.
        Dim sv As String = txtspecifiedvalue.Text
        ' Sorted by row number, so rows come out in ascending order whatever the order of the
        ' areas; the identical mode and the run grouping for deletion both depend on that.
        Dim rowsSeen As New SortedDictionary(Of Long, RowAgg)()
        Dim hit As New List(Of Long)()
        Dim tc As Long = 0
        Try
            ' If the count cannot be read, tc stays 0 and no percentage is shown.
            tc = scope.Cells.Count
        Catch
        End Try
        ' Events and screen updating are off during the scan and the changes; Finally puts the
        ' saved values back on every exit from the Try.
        Dim events As Boolean = xl.EnableEvents, upd As Boolean = xl.ScreenUpdating
        xl.EnableEvents = False : xl.ScreenUpdating = False
        ' Cleared before the scan; once it is True after ScanKeyboard, the loops stop and the sub
        ' returns without changes.
        get_out = False
        Try
            Label5.Visible = True : Label5.Text = LocalizationService.T("Preparing...") : Label5.Refresh()
            Dim ln As Long = 0, lp As Integer = 0
            ' One read per area; a row spread over several areas shares one RowAgg.
            For Each area As Excel.Range In scope.Areas
                Dim rc As Long = area.Rows.Count, cc As Long = area.Columns.Count, r0 As Long = area.Row
                ' A multi-cell area gives a 1-based 2-D array and a single cell gives its value
                ' alone, hence oneCell.
                Dim v As Object = area.Value
                Dim oneCell As Boolean = (rc * cc = 1)
                For dr As Long = 1 To rc
                    ScanKeyboard("") : If get_out Then Exit For
                    Dim g As RowAgg = Nothing
                    ' Sheet row of the array row: an area starting at row 5 maps dr 1 to row 5 and
                    ' dr 3 to row 7.
                    If Not rowsSeen.TryGetValue(r0 + dr - 1, g) Then g = New RowAgg() : rowsSeen(r0 + dr - 1) = g
                    For dc As Long = 1 To cc
                        Dim s As String = CellStr(If(oneCell, v, v(dr, dc)))
                        If s = "" Then g.HasEmpty = True Else g.NonBlank += 1
                        If s = sv Then g.HasMatch = True
                        ' Chr(1) ends each cell, so "ab","c" and "a","bc" give different keys.
                        g.Key.Append(s).Append(Chr(1))
                        ln += 1
                    Next
                    ShowProgress(ln, tc, lp)
                Next
                If get_out Then Exit For
            Next
            ' A cancelled scan returns before any row is changed; Finally still restores the label
            ' and the settings.
            If get_out Then Return

            ' The first of identical rows is kept; each later one is hit.
            Dim keys As New HashSet(Of String)()
            For Each kvp As KeyValuePair(Of Long, RowAgg) In rowsSeen
                Dim hidden As Boolean = CBool(ws.Rows(kvp.Key).Hidden)
                Dim match As Boolean = False
                If rbhiddenrows.Checked Then
                    match = hidden
                ElseIf Not hidden Then
                    ' Rows hidden by a filter are left alone by the other modes.
                    If rbemptyrows.Checked Then
                        match = (kvp.Value.NonBlank = 0)
                    ElseIf rbleastoneemptycell.Checked Then
                        match = kvp.Value.HasEmpty
                    ElseIf rbspecifiedvalue.Checked Then
                        match = kvp.Value.HasMatch
                    ElseIf rbidenticalrows.Checked Then
                        ' Add returns False for a text already present. Keys come only from the
                        ' scanned cells, so rows that are equal inside the scope count as
                        ' identical even if other columns differ, and hidden rows add no key.
                        match = Not keys.Add(kvp.Value.Key.ToString())
                    End If
                End If
                If match Then hit.Add(kvp.Key)
            Next
            If hit.Count = 0 Then
                MsgBox(LocalizationService.T("No rows found."), vbInformation, LocalizationService.T("Color / Delete Rows"))
                Return
            End If

            Label5.Text = LocalizationService.T("Finalizing...") : Label5.Refresh()
            If rbcolor.Checked Then
                ' Only the row's cells inside the scope are coloured.
                Dim ole As Integer = ColorTranslator.ToOle(txtcolor.BackColor)
                For Each r As Long In hit
                    xl.Intersect(scope, ws.Rows(r)).Interior.Color = ole
                Next
            Else
                ' Runs of consecutive rows are deleted from the bottom up, so the row numbers
                ' still to delete do not shift.
                Dim j As Integer = hit.Count - 1
                While j >= 0
                    ' Worked example: hit is 3, 4, 5, 9. The first pass takes 9 alone, since 5 is
                    ' not 8; the next walks from 5 down to 3 and deletes rows 3 to 5 in one call,
                    ' so there are two deletions in all.
                    Dim last As Long = hit(j), first As Long = hit(j)
                    While j > 0 AndAlso hit(j - 1) = first - 1
                        j -= 1 : first = hit(j)
                    End While
                    ' EntireRow removes whole sheet rows, including cells outside the scope.
                    ws.Range(ws.Rows(first), ws.Rows(last)).EntireRow.Delete()
                    j -= 1
                End While
            End If
        Catch ex As Exception
            MsgBox(LocalizationService.T("Error:") & ex.Message, MsgBoxStyle.Critical, LocalizationService.T("Color / Delete Rows"))
        Finally
            Label5.Visible = False : Label5.Text = ""
            xl.EnableEvents = events : xl.ScreenUpdating = upd
        End Try
    End Sub

    Private Sub rbspecifiedvalue_CheckedChanged(sender As Object, e As EventArgs) Handles rbspecifiedvalue.CheckedChanged
        On Error Resume Next
        txtspecifiedvalue.Visible = rbspecifiedvalue.Checked
        If rbspecifiedvalue.Checked Then txtspecifiedvalue.Focus()
    End Sub

    Private Sub rbcolor_CheckedChanged(sender As Object, e As EventArgs) Handles rbcolor.CheckedChanged
        txtcolor.Enabled = rbcolor.Checked
    End Sub

    Private Sub txtcolor_Click(sender As Object, e As EventArgs) Handles txtcolor.Click
        On Error Resume Next
        ColorDialog1.AllowFullOpen = True
        ColorDialog1.Color = txtcolor.BackColor
        If ColorDialog1.ShowDialog() = DialogResult.OK Then txtcolor.BackColor = ColorDialog1.Color
    End Sub

    ''' <summary>
    ''' The radio buttons, the backup box and the value box, saved under Me.Name plus their names.
    ''' </summary>
    Private Function Settable() As List(Of Control)
        Dim l As New List(Of Control)()
        For Each box As Control In New Control() {Me, GroupBox1, GroupBox2}
            For Each c As Control In box.Controls
                ' Only direct children of the pane, GroupBox1 and GroupBox2 are taken, and the
                ' value box is included only when it sits in one of them.
                If TypeOf c Is RadioButton OrElse TypeOf c Is CheckBox OrElse c Is txtspecifiedvalue Then l.Add(c)
            Next
        Next
        Return l
    End Function

    Private Sub LoadRememberedSettings()
        On Error Resume Next
        ' No saved settings yet: the current values stay, the colour included, since the sub exits
        ' before reading it.
        If Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF") Is Nothing Then Exit Sub
        For Each c As Control In Settable()
            Dim v As Object = My.Computer.Registry.GetValue(DDF, Name & c.Name, Nothing)
            If v Is Nothing Then Continue For
            If TypeOf c Is RadioButton Then
                CType(c, RadioButton).Checked = CBool(v)
            ElseIf TypeOf c Is CheckBox Then
                CType(c, CheckBox).Checked = CBool(v)
            Else
                c.Text = CStr(v)
            End If
        Next
        ' The colour is saved separately as an ARGB integer; with no saved value the current
        ' colour is kept.
        txtcolor.BackColor = Color.FromArgb(CInt(My.Computer.Registry.GetValue(DDF, Name & txtcolor.Name, txtcolor.BackColor.ToArgb())))
    End Sub

    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next
        For Each c As Control In Settable()
            If TypeOf c Is RadioButton Then
                My.Computer.Registry.SetValue(DDF, Name & c.Name, CType(c, RadioButton).Checked)
            ElseIf TypeOf c Is CheckBox Then
                My.Computer.Registry.SetValue(DDF, Name & c.Name, CType(c, CheckBox).Checked)
            Else
                My.Computer.Registry.SetValue(DDF, Name & c.Name, c.Text)
            End If
        Next
        ' ToArgb gives an Integer, which the registry stores as a number and CInt reads back on
        ' load.
        My.Computer.Registry.SetValue(DDF, Name & txtcolor.Name, txtcolor.BackColor.ToArgb())
    End Sub

    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next
        rbemptyrows.Checked = True
        txtspecifiedvalue.Text = ""
        rbcolor.Checked = True
        txtcolor.BackColor = defaultColor
        rbselection.Checked = True
        chkbackupsheet.Checked = False
        With Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
            For Each c As Control In Settable()
                .DeleteValue(Name & c.Name, False)
            Next
            ' The colour value is not in Settable, so it is deleted separately.
            .DeleteValue(Name & txtcolor.Name, False)
            .Close()
        End With
    End Sub

    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown
        On Error Resume Next
        If e.Button = Windows.Forms.MouseButtons.Left Then ContextMenuStrip1.Show(btnslide, e.Location)
    End Sub

    Private Sub UCdeleterows_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        On Error Resume Next
        ' The width is saved to the Panes key under UCdeleterows unless
        ' PaneChrome.SuppressSave(Me) returns True.
        If Not PaneChrome.SuppressSave(Me) Then _
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes",
            "UCdeleterows", CLng(CTP_delete_rows.Width))
    End Sub
End Class
