' Splits the text of cells on the active Excel sheet into new columns, by a delimiter, by a
' character count, or into first and last word. splitProc reads the radio buttons and option
' controls, inserts only as many columns as the widest row seen so far needs, and writes the
' pieces to the right of each source cell. It shows progress through UpdateLabel5 and polls
' ScanKeyboard so that the shared out flag can stop a run early. The CheckedChanged handlers
' enable the controls that fit the chosen mode. User choices are saved to a per-user registry key
' under the form name plus the control name, and are read back on load. A second path,
' splitByDelimiterOptimized, walks multi-area ranges and writes the pieces in place through
' processCellValue and GetSeparator.
Imports Microsoft.Win32
Imports System.Text.RegularExpressions
Imports Excel = Microsoft.Office.Interop.Excel ' Import the Excel namespace
Public Class UCsplit
    Dim fnt As Font
    ''' <summary>
    ''' Set to Me in UCsplit_Load, so it points to the most recently loaded instance.
    ''' </summary>
    Public Shared f As UCsplit
    ''' <summary>
    ''' Converts the row position to a whole percentage, with the conversion to Integer rounding.
    ''' For example, row 3 of 40 gives 7.5, stored as 8. The label is redrawn only when the value
    ''' has risen at least 5 points since the last shown value, or has reached 100. counterProgress1
    ''' is ByRef so the caller's variable keeps the last shown value between calls.
    ''' </summary>
    Private Sub UpdateLabel5(ByVal currentValue As Integer, ByVal maxValue As Integer, ByRef counterProgress As Integer, ByRef counterProgress1 As Integer)
' With maxValue zero, the division gives infinity or NaN and the Integer conversion raises an
' error, which this line skips.
On Error Resume Next
      counterProgress = (currentValue / maxValue) * 100
            If counterProgress - counterProgress1 >= 5 Or counterProgress = 100 Then
                Label5.Text = counterProgress & " % (Press 'ESC' to cancel)"
                Label5.Refresh()
                counterProgress1 = counterProgress
            End If
    End Sub
  ''' <summary>
  ''' Enter in the mode radio buttons or the custom delimiter box also reaches this handler, with a
  ''' Nothing sender.
  ''' </summary>
  Private Sub btnsplit_Click(sender As Object, e As EventArgs) Handles btnsplit.Click
On Error Resume Next
     splitProc()
    End Sub
 Private Sub splitProc()
On Error Resume Next
' These Static values outlive each call and are shared by all three modes, because each mode
' passes them to UpdateLabel5.
Static Label5progress As Integer
Static Label5progress1 As Integer
         ' Events are off and calculation is manual while columns are inserted and cells are
         ' written, so the sheet does not recalculate after every write.
         Globals.ThisAddIn.Application.EnableEvents = False
           Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationManual
' Runs mprocedures.CopySheet before any cell is touched, and only when the backup box is checked.
If chkbackupsheet.Checked = True Then mprocedures.CopySheet()
'SPLIT BY DELIMITER
If rsplitby.Checked Then
Dim rng As Excel.Range
Dim usedRng As Excel.Range
Dim isSameRange As Boolean
Dim ws As Excel.Worksheet
Dim selectionAddress
  ws = CType(Globals.ThisAddIn.Application.ActiveSheet, _
    Excel.Worksheet)

  ' True when the selection is the whole sheet, such as after selecting every cell. The used range
  ' is then taken instead, so the loop does not visit every row of the sheet.
  isSameRange = (ws.Range(ws.Cells(1), _
    ws.Cells(ws.Rows.Count, ws.Columns.Count)).Address = _
    Globals.ThisAddIn.Application.ActiveWindow.Selection.address())

  If isSameRange Then
    usedRng = ws.Range( _
      Globals.ThisAddIn.Application.ActiveSheet.UsedRange.address())
  Else
    usedRng = ws.Range( _
      Globals.ThisAddIn.Application.ActiveWindow.Selection.address())
  End If
' A selection with no non-empty cells shows a message, restores calculation and events, and leaves
' before anything is inserted.
If Globals.ThisAddIn.Application.WorksheetFunction.CountA(usedRng) = 0 Then
MsgBox(LocalizationService.T("-Please select NON-Blank cells."), MsgBoxStyle.Critical, LocalizationService.T("Split values"))
Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
Globals.ThisAddIn.Application.EnableEvents = True
Exit Sub
End If
    selectionAddress = Globals.ThisAddIn.Application.ActiveWindow.RangeSelection.Address

 ' Intersecting with UsedRange trims the selection to rows that can hold data. For example,
 ' selecting column A with data in A1:A50 leaves A1:A50.
 rng = CType(Globals.ThisAddIn.Application.Intersect( _
    usedRng, _
    CType(Globals.ThisAddIn.Application.ActiveSheet.UsedRange, Excel.Range)), _
    Excel.Range)

  rng.Select()
  ' Only the first column is split, so only it is cleared afterwards.
  rng = rng.Columns(1)

 Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationManual

Dim words() As String
Dim NewString As String
Dim char1
Dim lastElement As String
Dim charcount As Integer
Dim cc As Integer
        lastElement = ""
        char1 = ""
        charcount = 0
        cc = 0
        NewString = ""
  ' The label stays visible during the run and is hidden again when this mode ends.
  Label5.Visible = True
  Label5.Text = "Preparing..."
  Label5.Refresh()
    ' The loop variable f is a local that hides the shared field f inside this loop.
    For f As Integer = 1 To rng.Rows.Count
  ' The keyboard is polled on every row. Once out is True the loop stops, so earlier rows are
  ' split and later rows are left as they were.
  ScanKeyboard("")
If out = True Then Exit For
' Range.Text is the displayed string, so formatted numbers and dates are split as they appear on
' screen. Only outer spaces are trimmed.
If rng(f, 1).text IsNot Nothing Then
      NewString = CType(LTrim(rng(f, 1).text), String)
        NewString = RTrim(NewString)
        ' Index 10 takes the delimiter from txtseparate, and only when that box is not empty;
        ' indexes 0 to 9 map to fixed characters below. Splitting on an empty string returns the
        ' whole text as a single piece.
        If txtseparate.Text <> "" And cdelimiter.SelectedIndex = 10 Then
        char1 = txtseparate.Text
        Else
        words = Split(NewString, "")
        End If
        If cdelimiter.SelectedIndex = 0 Then char1 = ":"
        If cdelimiter.SelectedIndex = 1 Then char1 = ","
        If cdelimiter.SelectedIndex = 2 Then char1 = "="
        If cdelimiter.SelectedIndex = 3 Then char1 = ";"
        If cdelimiter.SelectedIndex = 4 Then char1 = " "
        If cdelimiter.SelectedIndex = 5 Then char1 = vbTab
        If cdelimiter.SelectedIndex = 6 Then char1 = vbCr
        If cdelimiter.SelectedIndex = 7 Then char1 = vbLf
        If cdelimiter.SelectedIndex = 8 Then char1 = vbCr & vbLf
        If cdelimiter.SelectedIndex = 9 Then char1 = Chr(160)
        If rEachOccurrence.Checked = True Then
        words = Split(NewString, char1)
        End If
        ' A limit of 2 stops after the first delimiter. For example, "a,b,c" on "," gives "a" and
        ' "b,c".
        If rLeftMostDelimiter.Checked = True Then
        words = Split(NewString, char1, 2)
        End If
        ' Keeps everything before the last delimiter together. For example, "a,b,c" gives "a", "b"
        ' and "c", so lastElement is "c". The left part is then Len 5 minus (1 + 1) = 3
        ' characters, "a,b". Text with no delimiter stays as one piece.
        If rRightMostDelimiter.Checked = True Then
        words = Split(NewString, char1)
        If UBound(words) > 0 Then
        lastElement = words(UBound(words))
        ReDim words(1)
        words(0) = Strings.Left(NewString, Len(NewString) - (Len(lastElement) + Len(char1)))
        words(1) = lastElement
        Else
        words(0) = NewString
        End If
    End If
        ' cc counts the columns already inserted in this run. A row only adds columns when it has
        ' more pieces than every earlier row. For example, 2 pieces on row 1 insert 2 columns, and
        ' 3 pieces on row 2 insert 1 more at source column + 3, right after the first two.
        charcount = words.Length
        If cc < charcount Then
            For nr = 1 To charcount - cc
            ScanKeyboard("")
            If out = True Then Exit For
                ws.Columns(rng.Cells(f, 1).Column + cc + 1).Insert(Excel.Constants.xlRight)
            Next
        cc = charcount
        End If

        ' Pieces go to the columns right of the source, at source column + 1 onward. rng.Row - 1 +
        ' f turns the loop index into the sheet row, so the source cell keeps its text until the
        ' optional clear.
        For nrw = 1 To charcount
        ScanKeyboard("")
            If out = True Then Exit For
           ws.Cells(rng.Row - 1 + f, rng.Column + nrw).value = words(nrw - 1)
        Next
End If
    UpdateLabel5(f, rng.Rows.Count, Label5progress, Label5progress1)
    Next f
' The source column is cleared only if the box is checked and Esc was not pressed.
If chkclearcontents.Checked And Not out Then
' Range.Clear removes formatting as well as values from the source cells. After Esc the
' source stays, since its later rows were never split.
rng.Clear()
End If
                  Array.Clear(words, 0, words.Length)
                        ' Calculation goes back to automatic here, but events stay off until the
                        ' end of splitProc.
                        Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
                  Label5.Visible = False
End If
'SPLIT BY NUMBER OF CHARACTERS
If rSplitByChars.Checked Then
Dim rng As Excel.Range
Dim usedRng As Excel.Range
Dim ws As Excel.Worksheet
Dim selectionAddress
  ws = CType(Globals.ThisAddIn.Application.ActiveSheet, _
    Excel.Worksheet)

    ' Unlike delimiter mode, there is no whole-sheet check here. The Intersect below still limits
    ' work to the used range.
    usedRng = ws.Range( _
      Globals.ThisAddIn.Application.ActiveWindow.Selection.address())
If Globals.ThisAddIn.Application.WorksheetFunction.CountA(usedRng) = 0 Then
MsgBox(LocalizationService.T("-Please select NON-Blank cells."), MsgBoxStyle.Critical, LocalizationService.T("Split values"))
Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
Globals.ThisAddIn.Application.EnableEvents = True
Exit Sub
End If
    selectionAddress = Globals.ThisAddIn.Application.ActiveWindow.RangeSelection.Address

 rng = CType(Globals.ThisAddIn.Application.Intersect( _
    usedRng, _
    CType(Globals.ThisAddIn.Application.ActiveSheet.UsedRange, Excel.Range)), _
    Excel.Range)

  rng.Select()
  ' Only the first column is split, so only it is cleared afterwards.
  rng = rng.Columns(1)

 Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationManual

Dim words() As String
Dim NewString As String
Dim charcount As Integer
Dim cc As Integer
        charcount = 0
        cc = 0
        NewString = ""
  Label5.Visible = True
  Label5.Text = "Preparing..."
  Label5.Refresh()
    ' This loop runs the same way as the delimiter loop: keyboard poll, trimmed displayed text,
    ' column insertion, writing and progress. Only the way the pieces are built differs.
    For f As Long = 1 To rng.Rows.Count
  ScanKeyboard("")
If out = True Then Exit For
If rng(f, 1).text IsNot Nothing Then
     NewString = CType(LTrim(rng(f, 1).text), String)
        NewString = RTrim(NewString)
        ' An empty count box leaves the whole text as one piece, which is copied into the first
        ' new column.
        If txtNumberChars.Text = "" Then
        words = Split(NewString, "")
        End If
        If txtNumberChars.Text <> "" Then
        ' Cuts the text into pieces of the given length, with the last piece shorter. See
        ' SplitStringBySize1.
        If rRepeatdly.Checked = True Then
        words = SplitStringBySize1(NewString, CInt(txtNumberChars.Text))
        End If
        ' Takes the first N characters, then the rest. For example, "abcdef" with N = 2 gives "ab"
        ' and "cdef". When the text is no longer than N, the array has one slot holding the whole
        ' text. IIf keeps a count that is not positive at 0.
        If rOnceLeft.Checked = True Then
        words = Split(NewString, IIf(CDbl(txtNumberChars.Text)>0, CInt(txtNumberChars.Text), 0), -1)
        Array.Clear(words, 0, words.Length)
        ' The array gets a second slot only when characters remain after the first N.
        If Len(NewString) > IIf(CDbl(txtNumberChars.Text)>0, CInt(txtNumberChars.Text), 0) Then
                words = New String(1) {}
           Else
               words = New String(0) {}
        End If
        If Len(NewString)>0 Then
        words(0) = Strings.Left(NewString, IIf(CInt(txtNumberChars.Text)>0, CInt(txtNumberChars.Text), 0))
        End If
        If Len(NewString) > IIf(CDbl(txtNumberChars.Text)>0, CInt(txtNumberChars.Text), 0) Then
        words(1) = Strings.Right(NewString, Len(NewString) - IIf(CInt(txtNumberChars.Text)>0, CInt(txtNumberChars.Text), 0))
        End If
        End If
        ' Takes the last N characters as the second piece and the rest as the first. For example,
        ' "abcdef" with N = 2 gives "abcd" and "ef".
        If rOnceRight.Checked = True Then
        words = Split(NewString, IIf(CDbl(txtNumberChars.Text)>0, CInt(txtNumberChars.Text), 0), -1)
        Array.Clear(words, 0, words.Length)
        If Len(NewString) > 0 Then
                words = New String(1) {}
        End If
        If Len(NewString) > 0 And Len(NewString) > IIf(CDbl(txtNumberChars.Text)>0, CInt(txtNumberChars.Text), 0) Then
        words(0) = Strings.Left(NewString, Len(NewString) - IIf(CInt(txtNumberChars.Text)>0, CInt(txtNumberChars.Text), 0))
        End If
        ' Text no longer than N goes whole into the second new column, and the first gets an empty
        ' string. For example, "ab" with N = 5 gives "" and "ab".
        If Len(NewString) > 0 And Len(NewString) <= IIf(CDbl(txtNumberChars.Text)>0, CInt(txtNumberChars.Text), 0) Then
        words(0) = ""
        words(1) = NewString
        End If
        If Len(NewString) > IIf(CDbl(txtNumberChars.Text)>0, CInt(txtNumberChars.Text), 0) Then
        words(1) = Strings.Right(NewString, IIf(CInt(txtNumberChars.Text)>0, CInt(txtNumberChars.Text), 0))
        End If
        End If
        End If
        ' Columns are inserted the same way as in delimiter mode: only when a row needs more than
        ' cc columns.
        charcount = words.Length
        If cc < charcount Then
            For nr = 1 To charcount - cc
            ScanKeyboard("")
            If out = True Then Exit For
                ws.Columns(rng.Cells(f, 1).Column + cc + 1).Insert(Excel.Constants.xlRight)
            Next
        cc = charcount
        End If
        For nrw = 1 To charcount
        ScanKeyboard("")
            If out = True Then Exit For
           ws.Cells(rng.Row - 1 + f, rng.Column + nrw).value = words(nrw - 1)
        Next
    Array.Clear(words, 0, words.Length)
End If
    UpdateLabel5(f, rng.Rows.Count, Label5progress, Label5progress1)
    Next f
If chkclearcontents.Checked And Not out Then
rng.Clear()
End If
                  Array.Clear(words, 0, words.Length)
                        Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
                  Label5.Visible = False
End If
'SPLIT BY FIRST AND LAST WORD
If rfirstandlast.Checked Then
' First and last word mode always adds exactly two columns and ignores the words in between.
Dim rng As Excel.Range
Dim usedRng As Excel.Range
Dim ws As Excel.Worksheet
Dim selectionAddress
  ws = CType(Globals.ThisAddIn.Application.ActiveSheet, _
    Excel.Worksheet)

    usedRng = ws.Range( _
      Globals.ThisAddIn.Application.ActiveWindow.Selection.address())
If Globals.ThisAddIn.Application.WorksheetFunction.CountA(usedRng) = 0 Then
MsgBox(LocalizationService.T("-Please select NON-Blank cells."), MsgBoxStyle.Critical, LocalizationService.T("Split values"))
Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
Globals.ThisAddIn.Application.EnableEvents = True
Exit Sub
End If
    selectionAddress = Globals.ThisAddIn.Application.ActiveWindow.RangeSelection.Address

 rng = CType(Globals.ThisAddIn.Application.Intersect( _
    usedRng, _
    CType(Globals.ThisAddIn.Application.ActiveSheet.UsedRange, Excel.Range)), _
    Excel.Range)

  rng.Select()
  ' Only the first column is split, so only it is cleared afterwards.
  rng = rng.Columns(1)

 Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationManual

Dim words() As String
Dim NewString As String
Dim cc As Integer = 0
NewString = ""
  Label5.Visible = True
  Label5.Text = "Preparing..."
  Label5.Refresh()
   For f As Long = 1 To rng.Rows.Count
  ScanKeyboard("")
If out = True Then Exit For
If rng(f, 1).text IsNot Nothing Then
     NewString = CType(LTrim(rng(f, 1).text), String)
        NewString = RTrim(NewString)
        ' Splits on a single space after trimming the ends. Inner double spaces produce empty
        ' middle elements, which are never written.
        words = Split(NewString, " ")
            ' The two columns are inserted once, on the first row with text. Later rows reuse
            ' them.
            If cc < 2 Then
            ws.Columns(rng.Cells(f, 1).Column + 1).Insert(Excel.Constants.xlRight)
            ws.Columns(rng.Cells(f, 1).Column + 2).Insert(Excel.Constants.xlRight)
            cc = 2
            End If

' A one-word cell fills only the first new column. For example, "Ann" leaves the second column
' blank, while "Ann Lee Ross" gives "Ann" and "Ross".
If words.Length > 0 Then ws.Cells(rng.Row - 1 + f, rng.Column + 1).value = words(0)
If words.Length > 1 Then ws.Cells(rng.Row - 1 + f, rng.Column + 2).value = words(words.Length - 1)
End If
UpdateLabel5(f, rng.Rows.Count, Label5progress, Label5progress1)
Next f

If chkclearcontents.Checked And Not out Then
rng.Clear()
End If
                  Array.Clear(words, 0, words.Length)
                        Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
                  Label5.Visible = False
End If
' Events are restored once, after whichever mode ran.
Globals.ThisAddIn.Application.EnableEvents = True
End Sub

''' <summary>
''' Each mode handler enables the inputs that mode reads and shows only the group box for it. First
''' and last word mode needs no options, so both boxes are hidden.
''' </summary>
Private Sub rfirstandlast_CheckedChanged(sender As Object, e As EventArgs) Handles rfirstandlast.CheckedChanged
If rfirstandlast.Checked Then
txtseparate.Enabled = False
cdelimiter.Enabled = False
txtNumberChars.Enabled = False
GroupBox2.Visible = False
GroupBox3.Visible = False
End If
End Sub

Private Sub rsplitby_CheckedChanged(sender As Object, e As EventArgs) Handles rsplitby.CheckedChanged
If rsplitby.Checked Then
' The custom delimiter box is usable only while index 10 is chosen, the same test
' cdelimiter_SelectedIndexChanged applies.
If cdelimiter.SelectedIndex = 10 Then
txtseparate.Enabled = True
Else
txtseparate.Enabled = False
End If
cdelimiter.Enabled = True
txtNumberChars.Enabled = False
GroupBox2.Visible = True
GroupBox3.Visible = False
End If 
End Sub

''' <summary>
''' Enter on this control runs a split with the current options, the same as clicking btnsplit.
''' </summary>
Private Sub rfirstandlast_KeyDown(sender As Object, e As KeyEventArgs) Handles rfirstandlast.KeyDown
    If e.KeyCode = Keys.Enter Then
        btnsplit_Click(Nothing, EventArgs.Empty)
    End If
End Sub

Private Sub rsplitby_KeyDown(sender As Object, e As KeyEventArgs) Handles rsplitby.KeyDown
    If e.KeyCode = Keys.Enter Then
        btnsplit_Click(Nothing, EventArgs.Empty)
    End If
End Sub

Private Sub txtseparate_KeyDown(sender As Object, e As KeyEventArgs) Handles txtseparate.KeyDown
    If e.KeyCode = Keys.Enter Then
        btnsplit_Click(Nothing, EventArgs.Empty)
    End If
End Sub

''' <summary>
''' Delimiter index 0 is a default. LoadRememberedSettings runs afterwards and can replace it with a
''' saved index.
''' </summary>
Private Sub UCsplit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
f = Me
LocalizationService.Instance.ApplyTo(Me)
cdelimiter.SelectedIndex = 0
LoadRememberedSettings()
End Sub
''' <summary>
''' Nothing is restored unless the settings key exists. Value names are the form name followed by
''' the control name, matching what RememberMySettingsToolStripMenuItem_Click writes.
''' </summary>
Private Sub LoadRememberedSettings()
On Error Resume Next
		Dim rk1 As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
If rk1 IsNot Nothing Then
    ' When the saved first-and-last value reads as empty, the same defaults as
    ' ResetToolStripMenuItem_Click are applied instead of the saved values.
    If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & "rfirstandlast", True) = "" Then
        rfirstandlast.Checked = True
        txtseparate.Text = ""
        chkclearcontents.Checked = True
        chkbackupsheet.Checked = False
Else
' Looks one level into group boxes and at the controls placed directly on the form. The fallbacks
' are index 0 for combo boxes, True for check boxes and radio buttons, empty text, and the current
' value for numeric boxes.
For Each ctrl As Control In Me.Controls
If TypeOf ctrl Is GroupBox Then
For Each ctrl1 As ComboBox In ctrl.Controls.OfType(Of ComboBox)()
    ctrl1.SelectedIndex = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ctrl1.Name, 0))
Next
For Each ctrl1 As CheckBox In ctrl.Controls.OfType(Of CheckBox)()
    ctrl1.Checked = CBool (My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ctrl1.Name, True))
Next
' Setting Checked raises the CheckedChanged handlers, so which inputs are enabled and visible
' follows the restored mode.
For Each ctrl1 As RadioButton In ctrl.Controls.OfType(Of RadioButton)()
    ctrl1.Checked = CBool (My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ctrl1.Name, True))
Next
For Each ctrl1 As TextBox In ctrl.Controls.OfType(Of TextBox)()
    ctrl1.Text = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ctrl1.Name, ""))
Next
For Each ctrl1 As NumericUpDown in ctrl.Controls.OfType(Of NumericUpDown)()
    ctrl1.Value = CDec(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ctrl1.Name, ctrl1.Value))
Next
End If
If TypeOf ctrl Is ComboBox Then
For Each ctrl1 As ComboBox In Me.Controls.OfType(Of ComboBox)()
    ctrl1.SelectedIndex = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ctrl1.Name, 0))
Next
End If
If TypeOf ctrl Is CheckBox Then
For Each ctrl1 As CheckBox In Me.Controls.OfType(Of CheckBox)()
    ctrl1.Checked = CBool (My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ctrl1.Name, True))
Next
End If
If TypeOf ctrl Is RadioButton Then
For Each ctrl1 As RadioButton In Me.Controls.OfType(Of RadioButton)()
    ctrl1.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ctrl1.Name, True))
Next
End If
If TypeOf ctrl Is TextBox Then
For Each ctrl1 As TextBox In Me.Controls.OfType(Of TextBox)()
    ctrl1.Text = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ctrl1.Name, ""))
Next
End If
If TypeOf ctrl Is NumericUpDown then
For Each ctrl1 As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)()
    ctrl1.Value = CDec(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ctrl1.Name, ctrl1.Value))
Next
End If
Next
End If
End If
End Sub

''' <summary>
''' Saves the task pane width under a separate pane key whenever the control resizes, unless
''' PaneChrome.SuppressSave says to skip it.
''' </summary>
Private Sub UCsplit_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
On Error Resume Next
   If PaneChrome.SuppressSave(Me) Then Exit Sub
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCsplit", CLng(CTP_split.Width))
End Sub

Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown
    ' Only the left button opens the menu, placed at the click point inside btnslide.
    If e.Button = Windows.Forms.MouseButtons.Left Then
        ContextMenuStrip1.Show(btnslide, e.Location)
    End If
End Sub

Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
On Error Resume Next
' Creates the key first, so the writes below have a place to go on first use.
My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DDF")
Dim rk1 As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
' Writes the same controls LoadRememberedSettings reads: the children of each group box, plus the
' check boxes, radio buttons, text boxes and numeric boxes placed directly on the form.
For Each ctrl As Control In Me.Controls
If TypeOf ctrl Is GroupBox Then
For Each ctrl1 As CheckBox In ctrl.Controls.OfType(Of CheckBox)()
    ' Boolean states are stored as the strings "True" and "False", which LoadRememberedSettings turns back with
    ' CBool.
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ctrl1.Name, ctrl1.Checked)
Next
For Each ctrl1 As RadioButton In ctrl.Controls.OfType(Of RadioButton)()
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ctrl1.Name, ctrl1.Checked)
Next
For Each ctrl1 As TextBox In ctrl.Controls.OfType(Of TextBox)()
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ctrl1.Name, ctrl1.Text)
Next
For Each ctrl1 As NumericUpDown in ctrl.Controls.OfType(Of NumericUpDown)()
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ctrl1.Name, ctrl1.Value)
Next
End If
If TypeOf ctrl Is CheckBox Then
For Each ctrl1 As CheckBox In Me.Controls.OfType(Of CheckBox)()
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ctrl1.Name, ctrl1.Checked)
Next
End If
If TypeOf ctrl Is RadioButton Then
For Each ctrl1 As RadioButton In Me.Controls.OfType(Of RadioButton)()
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ctrl1.Name, ctrl1.Checked)
Next
End If
If TypeOf ctrl Is TextBox Then
For Each ctrl1 As TextBox In Me.Controls.OfType(Of TextBox)()
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ctrl1.Name, ctrl1.Text)
Next
End If
If TypeOf ctrl Is NumericUpDown then
For Each ctrl1 As NumericUpDown In Me.Controls.OfType(Of NumericUpDown)()
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF", Me.Name & ctrl1.Name, ctrl1.Value)
Next
End If
Next
End Sub

''' <summary>
''' Sets the same defaults LoadRememberedSettings uses when nothing is saved, then deletes each stored value. A value
''' that was never saved makes DeleteValue throw, and On Error Resume Next skips it.
''' </summary>
Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
On Error Resume Next
    rfirstandlast.Checked = True
        txtseparate.Text = ""
        chkclearcontents.Checked = True
        chkbackupsheet.Checked = False
' Deletes the value for each child of every group box and for each control on the form. Each
' deletion opens and closes the key again.
For Each ctrl As Control In Me.Controls
If TypeOf ctrl Is GroupBox Then
For Each ctrl1 As Control In ctrl.Controls.OfType(Of Control)()
Dim rk1 As Microsoft.Win32.RegistryKey
rk1 = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
rk1.DeleteValue(Me.Name & ctrl1.Name)
rk1.Close()
Next
End If
For Each ctrl1 As Control In Me.Controls.OfType(Of Control)()
Dim rk1 As Microsoft.Win32.RegistryKey
rk1 = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
rk1.DeleteValue(Me.Name & ctrl1.Name)
rk1.Close()
Next
Next
End Sub

''' <summary>
''' Opens the help page through mprocedures.Navigate1.
''' </summary>
Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
mprocedures.Navigate1("https://symetra.com/excel-split/")
End Sub

Private Sub rSplitByChars_CheckedChanged(sender As Object, e As EventArgs) Handles rSplitByChars.CheckedChanged
If rSplitByChars.Checked Then
txtseparate.Enabled = False 
cdelimiter.Enabled = False
txtNumberChars.Enabled = True
GroupBox2.Visible = False
GroupBox3.Visible = True
End If
End Sub

Private Sub cdelimiter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cdelimiter.SelectedIndexChanged
' Index 10 is the entry whose delimiter comes from txtseparate, which GetSeparator and splitProc
' both read.
If cdelimiter.SelectedIndex = 10 Then
txtseparate.Enabled = True
Else
txtseparate.Enabled = False
End If
End Sub

Private Sub txtNumberChars_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumberChars.KeyPress
    ' Drops any typed character that is neither a digit nor a control key, so Backspace still
    ' works.
    If Not Char.IsNumber(e.KeyChar) AndAlso
        Not Char.IsControl(e.KeyChar) Then
        e.Handled = True
        End If
End Sub

Private Sub txtNumberChars_TextChanged(sender As Object, e As EventArgs) Handles txtNumberChars.TextChanged
    ' Typing is already filtered by KeyPress. This also strips non-digits from pasted text, so
    ' CInt and CDbl in splitProc get digits only, or an empty box.
    Dim rgx As New Regex("[^\d]")
    txtNumberChars.Text = rgx.Replace(txtNumberChars.Text, "")
End Sub

''' <summary>
''' NumberOfGroups is used as the length of each piece, not as a count of pieces, and the last piece
''' holds whatever is left. Example: "abcdefg" with 3 gives "abc", "def", "g". Returns Nothing, not
''' an empty array, when NumberOfGroups is less than 1 or the text is empty.
''' </summary>
Public Function SplitStringBySize1(StringToSplit As String, NumberOfGroups As Integer) As String()
    If NumberOfGroups > 0 AndAlso StringToSplit.Length > 0 Then
        Dim sList As New List(Of String)
        Dim itemLength As Integer = (StringToSplit.Length / NumberOfGroups)
        Dim remainingChars As Integer = (StringToSplit.Length Mod NumberOfGroups)
        ' Steps through the text N characters at a time. When a full piece would run past the end,
        ' the remaining characters are taken from the right. For example, "abcdefg" with 3 adds
        ' "abc" and "def", then finds 6 + 3 > 7 and adds the 1 leftover character, "g". When the
        ' length divides evenly, the loop ends on its own.
        For i As Integer = 0 To StringToSplit.Length - 1 Step NumberOfGroups
            If (i + NumberOfGroups) > StringToSplit.Length Then
                If remainingChars > 0 Then
                    sList.Add(Strings.Right(StringToSplit, remainingChars))
                End If
                Exit For
            End If
            sList.Add(StringToSplit.Substring(i, NumberOfGroups))
        Next
        SplitStringBySize1 = sList.ToArray
    Else
        SplitStringBySize1 = Nothing
    End If
End Function

''' <summary>
''' Writes the pieces over each cell and into the cells to its right, instead of inserting columns.
''' A multi-cell area is handled column by column. Each block of a column has its values read in one
''' call, then each row is passed to processCellValue. The counter and the progress values are
''' Static, and they are reset on every exit through Finish.
''' </summary>
Private Sub splitByDelimiterOptimized(ByVal InputRng1 As Excel.Range)
On Error Resume Next
        Dim singleCellFlag As Boolean = False
        Dim oCell As Excel.Range = Nothing
        Static startedFlag As Integer = 0
        Static counterProgress As Integer
        Static counterProgress1 As Integer
        Static counter As Integer
        Dim object1 As Array
        Dim AreaCounter As Long
        Dim AscArrayIndex As Long
        Dim ColumnCounter As Long
        Dim area1 As Excel.Range
        Dim Counter1 As Long
        Dim TestRange As Long

        ' A range that is one cell in one area skips the progress label and goes straight to
        ' processSingleCell.
        If InputRng1.Areas.Count = 1 And InputRng1.Cells.Count = 1 Then singleCellFlag = True

        If singleCellFlag Then
            processSingleCell(InputRng1)
        Else
            counterProgress = 0
            counterProgress1 = 0
            area1 = Nothing
        Static CellsCounter As Long = 0
        If singleCellFlag = False Then
            Label5.Visible = True
            Label5.Text = "Preparing..."
            Label5.Refresh()
            ' The total cell count is the denominator for the percentage. For example, 200 cells
            ' across all areas show 5 % after 10 cells.
            TestRange = InputRng1.Cells.Count
            With InputRng1
                    For AreaCounter = 1 To .Areas.Count
                        ScanKeyboard("")
                        If out = True Then
                            Label5.Visible = False
                            GoTo Finish
                        End If
                        area1 = .Areas.Item(AreaCounter)
                        object1 = Nothing

                        If area1.Cells.Count = 1 Then
                            ' startedFlag makes the "0 %" text appear only once per run, before
                            ' the first cell.
                            If startedFlag = 0 Then
                                Label5.Text = "0 % (Press 'ESC' to Cancel)"
                                Label5.Refresh()
                            End If
                            startedFlag = 1
                            processSingleCell(area1)
                            counter = counter + 1
                            counterProgress = (counter / TestRange) * 100
                            If counterProgress - counterProgress1 >= 5 Or counterProgress = 100 Then
                                Label5.Text = counterProgress & " % (Press 'ESC' to cancel)"
                                Label5.Refresh()
                                counterProgress1 = counterProgress
                            End If
                        Else
                            CellsCounter = area1.Columns.Count
                            For ColumnCounter = 1 To CellsCounter
                                ScanKeyboard("")
                                If out = True Then
                                    Label5.Visible = False
                                    GoTo Finish
                                End If
                                object1 = Nothing
                                ' A column with a single cell goes to processSingleCell, and
                                ' taller columns are read in bulk.
                                If area1.Columns(ColumnCounter).Cells.Count <> 1 Then
                                    For AscArrayIndex = 1 To area1.Columns(ColumnCounter).Areas.Count
                                        ScanKeyboard("")
                                        If out = True Then
                                            Label5.Visible = False
                                            GoTo Finish
                                        End If
                                        oCell = area1.Columns(ColumnCounter).Areas(AscArrayIndex)
                                        If oCell.Cells.Count = 1 Then
                                           processSingleCell(oCell)
                                        Else
                                               object1 = Nothing
                                               ' Value, not Text, is read here, so formatted
                                               ' numbers and dates are split on their underlying
                                               ' value. processSingleCell splits the displayed text
                                               ' instead.
                                               object1 = oCell.Value
                                               If startedFlag = 0 Then
                                                   Label5.Text = "0 % (Press 'ESC' to Cancel)"
                                                   Label5.Refresh()
                                               End If
                                               startedFlag = 1
                                                For Counter1 = LBound(object1) To UBound(object1)
                                                ScanKeyboard("")
                                                If out = True Then
                                                    Label5.Visible = False
                                                    GoTo Finish
                                                End If
                                                    ' The array is 1-based in both dimensions. Counter1
                                                    ' is the row within the block, and column 1 is its
                                                    ' only column.
                                                    processCellValue(oCell.Cells(Counter1, 1), object1(Counter1, 1))
                                                    counter = counter + 1
                                                    counterProgress = (counter / TestRange) * 100
                                                    If counterProgress - counterProgress1 >= 5 Or counterProgress = 100 Then
                                                        Label5.Text = counterProgress & " % (Press 'ESC' to cancel)"
                                                        Label5.Refresh()
                                                        counterProgress1 = counterProgress
                                                    End If
                                                Next Counter1
                                                object1 = Nothing
                                        End If
                                    Next AscArrayIndex
                                Else
                                    processSingleCell(area1.Columns(ColumnCounter))
                                End If
                            Next ColumnCounter

                            If startedFlag = 0 Then
                                Label5.Text = "0 % (Press 'ESC' to Cancel)"
                                Label5.Refresh()
                            End If
                            startedFlag = 1
                        End If
                    Next AreaCounter
                    Label5.Visible = False
                End With
        InputRng1 = Nothing
        counter = Nothing
        counterProgress = Nothing
        counterProgress1 = Nothing
            Label5.Visible = False
            object1 = Nothing
            End If
        End If
' Every exit, normal or on Esc, clears the Static counters and startedFlag, hides the label, and
' turns automatic calculation and events back on.
Finish:
        startedFlag = 0
        InputRng1 = Nothing
        area1 = Nothing
        oCell = Nothing
        counter = Nothing
        counterProgress = Nothing
        counterProgress1 = Nothing
        Label5.Visible = False
        object1 = Nothing
        Globals.ThisAddIn.Application.Calculation = Excel.XlCalculation.xlCalculationAutomatic
        Globals.ThisAddIn.Application.EnableEvents = True
End Sub

Private Sub processSingleCell(ByVal cellRange As Excel.Range)
On Error Resume Next
        ' Cells whose Text is Nothing are skipped. Others are split on their displayed string.
        If cellRange.Text Is Nothing Then Exit Sub
            processCellValue(cellRange, CStr(cellRange.Text))
    End Sub

    ''' <summary>
    ''' Splits one value by the checked option. The first piece is written back into the cell, and
    ''' later pieces go into the cells to its right, overwriting what is there. For example, "a;b;c"
    ''' split at each ";" puts "a", "b" and "c" in three cells side by side. A value that gives only
    ''' one piece leaves the sheet unchanged.
    ''' </summary>
    Private Sub processCellValue(ByVal cellRange As Excel.Range, ByVal cellValue As String )
On Error Resume Next
        Dim ar() As String = Nothing
        Dim c As String
        Dim sepwords As String
        Dim rightMostToken As String

        ' Trim leading and trailing spaces
        c = LTrim(RTrim(cellValue))
        sepwords = GetSeparator()
         ' if splitting by each occurrence
        If (rEachOccurrence.Checked) Then
            ar = Split(c, sepwords)
        ElseIf (rLeftMostDelimiter.Checked) Then
            ar = Split(c, sepwords, 2)
        ElseIf (rRightMostDelimiter.Checked) Then
            ar = Split(c, sepwords)
            If UBound(ar) > 0 Then
                rightMostToken = ar(UBound(ar))
                Array.Clear(ar, 0, ar.Length)
                ReDim ar(1)
                ar(0) = Strings.Left(c, Len(c) - (Len(rightMostToken) + Len(sepwords)))
                ar(1) = rightMostToken
            Else
                ReDim ar(0)
                ar(0) = c
            End If
        End If

            If ar.Length > 1 Then    ' if value could be split into multiple values
                For counter As Integer = 1 To ar.Length
                ScanKeyboard("")
                If out = True Then Exit For
                    If counter = 1 Then    ' if this is the first value
                        cellRange.Value = ar(counter - 1)
                    Else    ' set value in adjacent cell
                        Dim newCell As Excel.Range
                            newCell = cellRange.Offset(0, counter - 1)
                        If newCell Is Nothing = False Then
                            newCell.Value = ar(counter - 1)
                        End If
                    End If
                Next counter
            End If
    End Sub

    ''' <summary>
    ''' Uses the same mapping as splitProc, with the custom text taken only for index 10 when it is
    ''' not empty. Any other case returns an empty string, and splitting on it yields one piece, so
    ''' processCellValue writes nothing.
    ''' </summary>
    Private Function GetSeparator() As String
        Dim s As String = ""
        If txtseparate.Text <> "" And cdelimiter.SelectedIndex = 10 Then
                s = txtseparate.Text
            Else
                Select Case cdelimiter.SelectedIndex
                    Case "0"
                        s = ":"
                    Case "1"
                        s = ","
                    Case "2"
                        s = "="
                    Case "3"
                        s = ";"
                    Case "4"
                        s = " "
                    Case "5"
                        s = vbTab
                    Case "6"
                        s = vbCr
                    Case "7"
                        s = vbLf
                    Case "8"
                        s = vbCr & vbLf
                    Case "9"
                        s = Chr(160)
                    Case Else
                   End Select
            End If
        Return s
    End Function
End Class
