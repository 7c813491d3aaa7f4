' Ribbon button handlers report counts in one of five languages: the active workbook's worksheets
' split by visibility, and the words or characters in the selected cells that lie inside the
' sheet's used range. Each handler first checks reading_layout and, when it is False, shows
' frmregister modally and stops. The language comes from the lang value under the DCMT registry
' key, read again on every click into readValue2. The two cell counters share one loop: it drives
' the wnd progress bar, calls ScanKeyboard once per cell, and stops early once get_out is True.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Tools.Ribbon
Imports Dose_for_Excel.mprocedures

Partial Public Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    ''' <summary>
    ''' Counts every worksheet in the active workbook, so chart sheets are not included.
    ''' </summary>
    Private Sub btncountsheets_Click(sender As Object, e As RibbonControlEventArgs)

        ' Any runtime error is swallowed, and execution continues with the next statement in every
        ' handler that sets this.
        On Error Resume Next

        If reading_layout = False Then
            Dim f As New frmregister
            f.ShowDialog()
            Exit Sub
        End If

        ' Reading the value on each click lets a language change apply without reloading; an empty
        ' string is handled like English by the checks below.
        readValue2 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", Nothing)

        Dim c1 As Integer = 0
        Dim c2 As Integer = 0

        Dim msg As String = ""

        For Each h As Excel.Worksheet In Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets

            ' Any state other than visible counts as hidden, so both hidden and very hidden sheets
            ' add to c2. For example, 3 visible, 1 hidden and 1 very hidden sheet report 3, 2 and
            ' a total of 5.
            If h.Visible = Excel.XlSheetVisibility.xlSheetVisible Then
                c1 = c1 + 1
            Else
                c2 = c2 + 1
            End If

        Next

        ' Each language has its own line, and a lang value matching none of the five names builds
        ' no text and shows no message box.
        If readValue2 = "english" Or readValue2 = "" Then msg = msg & "Visible Sheets : " & c1 & vbNewLine
        If readValue2 = "arabic" Then msg = msg & "الأوراق الظاهرة : " & c1 & vbNewLine
        If readValue2 = "german" Then msg = msg & "Sichtbare Blätter : " & c1 & vbNewLine
        If readValue2 = "italian" Then msg = msg & "Fogli visibili : " & c1 & vbNewLine
        If readValue2 = "spanish" Then msg = msg & "Hojas visibles : " & c1 & vbNewLine

        If readValue2 = "english" Or readValue2 = "" Then msg = msg & "Hidden Sheets : " & c2 & vbNewLine & vbNewLine
        If readValue2 = "arabic" Then msg = msg & "الأوراق المخفية : " & c2 & vbNewLine & vbNewLine
        If readValue2 = "german" Then msg = msg & "Versteckte Blätter : " & c2 & vbNewLine
        If readValue2 = "italian" Then msg = msg & "Fogli nascosti : " & c2 & vbNewLine & vbNewLine
        If readValue2 = "spanish" Then msg = msg & "Hojas ocultas : " & c2 & vbNewLine & vbNewLine

        If readValue2 = "english" Or readValue2 = "" Then msg = msg & "Total Sheets : " & c1 + c2
        If readValue2 = "arabic" Then msg = msg & "إجمالي الأوراق : " & c1 + c2
        If readValue2 = "german" Then msg = msg & "Gesamtblätter : " & c1 + c2 & vbNewLine
        If readValue2 = "italian" Then msg = msg & "Totale fogli : " & c1 + c2
        If readValue2 = "spanish" Then msg = msg & "Total de hojas : " & c1 + c2

        If readValue2 = "english" Or readValue2 = "" Then MsgBox(msg, vbInformation, "Sheets Count")
        If readValue2 = "arabic" Then MsgBox(msg, vbInformation, "عدد الأوراق")
        If readValue2 = "german" Then MsgBox(msg, vbInformation, "Bettwäsche zählen")
        If readValue2 = "italian" Then MsgBox(msg, vbInformation, "Conteggio letti")
        If readValue2 = "spanish" Then MsgBox(msg, vbInformation, "Cuenta de hojas")

    End Sub

    Private Sub btncountwords_Click(sender As Object, e As RibbonControlEventArgs)

        On Error Resume Next

        If reading_layout = False Then
            Dim f As New frmregister
            f.ShowDialog()
            Exit Sub
        End If
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait

        readValue2 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", Nothing)

        Dim rgsh As Excel.Worksheet
        rgsh = Globals.ThisAddIn.Application.ActiveSheet

        Dim rgselection As Excel.Range
        ' The selection's address is resolved against the active sheet, so the range always
        ' belongs to the sheet being counted.
        rgselection = rgsh(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)

        Dim z As Integer
        Dim thewordcounter = 0
        Dim tmp As String

        If Globals.ThisAddIn.Application.ActiveWindow.RangeSelection.Row < 0 Then Exit Sub

        Dim myIntersect As Excel.Range
        ' Limiting the selection to UsedRange keeps whole-column or whole-sheet selections from
        ' walking millions of empty cells.
        myIntersect = Globals.ThisAddIn.Application.Intersect(rgselection, Globals.ThisAddIn.Application.ActiveSheet.UsedRange)


        ' Selecting the intersection replaces the user's selection with the cells actually
        ' counted.
        myIntersect.Select()

        wnd.Show()
        ' The bar steps once per cell, hidden rows included, so it reaches Maximum exactly when
        ' the loop finishes.
        wnd.ProgressBar1.Maximum = myIntersect.Cells.Count

        Dim c As Excel.Range

        For Each c In myIntersect

            Call ScanKeyboard(readValue2)
            If get_out = True Then
                Exit For
            End If

            ' Only hidden rows are skipped; cells in hidden columns are still counted.
            If Not c.EntireRow.Hidden Then
                tmp = c.Value
                ' Line breaks and tabs inside the cell separate words just like spaces.
                tmp = Replace(Replace(Replace(tmp, vbCr, " "), vbLf, " "), vbTab, " ")
                tmp = Trim(tmp)
                If tmp = "" Then
                    z = 0
                Else
                    z = 1
                End If
                ' Each pass cuts the text at the next space and trims the leading spaces, so runs
                ' of spaces count as one gap. For "a  b c": z starts at 1, then "b c" makes 2,
                ' then "c" makes 3.
                Do While InStr(tmp, " ") > 0
                    tmp = Mid(tmp, InStr(tmp, " "))
                    tmp = Trim(tmp)
                    z = z + 1
                Loop
                thewordcounter = thewordcounter + z
            End If

            wnd.ProgressBar1.Value += 1
            UpdatePBar()

        Next

        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        wnd.Hide()
        ' Resetting to zero lets the next run start its bar from the beginning.
        wnd.ProgressBar1.Value = 0

        If readValue2 = "english" Or readValue2 = "" Then MsgBox("Words : " & thewordcounter, vbInformation, "Words Count")
        If readValue2 = "arabic" Then MsgBox("الكلمات : " & thewordcounter, vbInformation, "عدد الكلمات")
        If readValue2 = "german" Then MsgBox("Wörter : " & thewordcounter, vbInformation, "Worte zählen")
        If readValue2 = "italian" Then MsgBox("Parole : " & thewordcounter, vbInformation, "Conteggio parole")
        If readValue2 = "spanish" Then MsgBox("Palabras : " & thewordcounter, vbInformation, "Cuenta de palabras")


    End Sub

    Private Sub btncountchars_Click(sender As Object, e As RibbonControlEventArgs)

        On Error Resume Next

        If reading_layout = False Then
            Dim f As New frmregister
            f.ShowDialog()
            Exit Sub
        End If

        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait

        readValue2 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", Nothing)


        Dim rgsh As Excel.Worksheet
        rgsh = Globals.ThisAddIn.Application.ActiveSheet

        Dim rgselection As Excel.Range
        rgselection = rgsh(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)

        Dim z As Integer
        Dim thewordcounter = 0
        Dim tmp As String

        If Globals.ThisAddIn.Application.ActiveWindow.RangeSelection.Row < 0 Then Exit Sub

        Dim myIntersect As Excel.Range
        myIntersect = Globals.ThisAddIn.Application.Intersect(rgselection, Globals.ThisAddIn.Application.ActiveSheet.UsedRange)

        myIntersect.Select()
        wnd.Show()
        wnd.ProgressBar1.Maximum = myIntersect.Cells.Count

        Dim c As Excel.Range

        For Each c In myIntersect

            Call ScanKeyboard(readValue2)
            If get_out = True Then
                Exit For
            End If

            If Not c.EntireRow.Hidden Then
                ' The cell value is taken as a string, so numbers count the characters of their
                ' string form.
                tmp = c.Value
                If tmp = "" Then
                    z = 0
                Else
                    ' Len counts every character, including spaces and line breaks, so "ab c" adds
                    ' 4.
                    z = Len(tmp)
                End If
                thewordcounter = thewordcounter + z
            End If

            wnd.ProgressBar1.Value = wnd.ProgressBar1.Value + 1
            UpdatePBar()

        Next

        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        wnd.Hide()
        ' Resetting here keeps the bar from starting partly filled on the next word or character
        ' count.
        wnd.ProgressBar1.Value = 0
        If readValue2 = "english" Or readValue2 = "" Then MsgBox("Characters : " & thewordcounter, vbInformation, "Characters Count")
        If readValue2 = "arabic" Then MsgBox("الأحرف : " & thewordcounter, vbInformation, "عدد الأحرف")
        If readValue2 = "german" Then MsgBox("Figuren : " & thewordcounter, vbInformation, "Zeichen zählen")
        If readValue2 = "italian" Then MsgBox("Personaggi : " & thewordcounter, vbInformation, "Conteggio dei personaggi")
        If readValue2 = "spanish" Then MsgBox("Caracteres : " & thewordcounter, vbInformation, "Cuenta de caracteres")

    End Sub

End Class
