' Ribbon click handlers that count sheets, words or characters in the active Excel workbook and
' show the result in a message box whose text follows a language code read from the current user's
' registry. Each handler first checks reading_layout; when it is False the frmregister form is
' shown modally and nothing is counted. The sheet counter walks the worksheets of the active
' workbook. The word and character counters walk the selection clipped to the used range, drive
' the shared wnd progress window and call ScanKeyboard so that get_out can end the scan early.
' English text is used for "en", an empty value or any code longer than three characters.
#Region "Imports"

Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools.Ribbon

Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic

Imports System.Math

Imports System.Security.Cryptography
Imports System.Array
Imports System.Drawing.Drawing2D

Imports System.Data.Odbc
Imports MySql.Data
Imports MySql.Data.MySqlClient

Imports System.Management
Imports Microsoft.Office.Core.MsoAutomationSecurity
Imports Microsoft.Office.Core.MsoFileValidationMode
Imports System.Runtime.InteropServices




Imports Microsoft.Vbe.Interop
Imports VBIDE = Microsoft.Vbe.Interop

#End Region


Partial Public Class Ribbon1

    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    Private Sub btncountsheets_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)

        On Error Resume Next

        Dim visibles, hiddens As Integer : visibles = 0 : hiddens = 0

        If reading_layout = False Then

            Dim xRegis As New frmregister
            xRegis.ShowDialog()

        Else
            ' The language code is read again on each click, so a change in the registry takes
            ' effect on the next count.
            readValue2 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", Nothing)

            m = ""

            ' Only the Worksheets collection is walked, so chart sheets are not counted; any state
            ' other than xlSheetVisible, hidden or very hidden, lands in the hidden count.
            For Each xr As Microsoft.Office.Interop.Excel.Worksheet In Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets

                If xr.Visible = Microsoft.Office.Interop.Excel.XlSheetVisibility.xlSheetVisible Then
                    visibles = visibles + 1
                Else
                    hiddens = hiddens + 1
                End If

            Next xr

            ' Each label is appended by its own If, so a code that matches none of the five
            ' branches, such as another two-letter code, leaves m empty and shows no message.
            If readValue2 = "en" Or readValue2 = "" Or Len(readValue2) > 3 Then
                m = m + "Visible Sheets : " + CStr(visibles) + vbCrLf

            End If
            If readValue2 = "ar" Then
                m = m + "الأوراق الظاهرة : " + CStr(visibles) + vbCrLf

            End If
            If readValue2 = "de" Then
                m = m + "Sichtbare Blätter : " + CStr(visibles) + vbCrLf

            End If
            If readValue2 = "it" Then
                m = m + "Fogli visibili : " + CStr(visibles) + vbCrLf

            End If
            If readValue2 = "es" Then
                m = m + "Hojas visibles : " + CStr(visibles) + vbCrLf

            End If

            If readValue2 = "en" Or readValue2 = "" Or Len(readValue2) > 3 Then

                m = m + "Hidden Sheets : " + CStr(hiddens) + vbCrLf & vbCrLf

            End If
            If readValue2 = "ar" Then

                m = m + "الأوراق المخفية : " + CStr(hiddens) + vbCrLf & vbCrLf

            End If

            If readValue2 = "de" Then

                m = m + "Versteckte Blätter : " + CStr(hiddens) + vbCrLf

            End If
            If readValue2 = "it" Then

                m = m + "Fogli nascosti : " + CStr(hiddens) + vbCrLf & vbCrLf

            End If
            If readValue2 = "es" Then

                m = m + "Hojas ocultas : " + CStr(hiddens) + vbCrLf & vbCrLf

            End If

            ' With 3 visible and 2 hidden sheets the English message reads "Visible Sheets : 3",
            ' "Hidden Sheets : 2", a blank line, then "Total Sheets : 5".
            If readValue2 = "en" Or readValue2 = "" Or Len(readValue2) > 3 Then
                m = m + "Total Sheets : " + CStr(visibles + hiddens)

            End If
            If readValue2 = "ar" Then
                m = m + "إجمالي الأوراق : " + CStr(visibles + hiddens)

            End If
            If readValue2 = "de" Then
                m = m + "Gesamtblätter : " + CStr(visibles + hiddens) + vbCrLf

            End If
            If readValue2 = "it" Then
                m = m + "Totale fogli : " + CStr(visibles + hiddens)

            End If
            If readValue2 = "es" Then
                m = m + "Total de hojas : " + CStr(visibles + hiddens)

            End If


            If readValue2 = "en" Or readValue2 = "" Or Len(readValue2) > 3 Then
                MsgBox(m, vbInformation, "Sheets Count") : End If

            If readValue2 = "ar" Then
                MsgBox(m, vbInformation, "عدد الأوراق") : End If

            If readValue2 = "de" Then
                MsgBox(m, vbInformation, "Bettwäsche zählen") : End If

            If readValue2 = "it" Then
                MsgBox(m, vbInformation, "Conteggio letti") : End If

            If readValue2 = "es" Then
                MsgBox(m, vbInformation, "Cuenta de hojas") : End If

        End If


    End Sub

    ''' <summary>
    ''' Counts space-separated words in the cells of the selection that lie in the used range and in
    ''' rows that are not hidden.
    ''' </summary>
    Private Sub btncountwords_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)

        ' On Error Resume Next lets the handler carry on past a failing statement, so the cursor
        ' reset, the window hide and the message below still run.
        On Error Resume Next

        If reading_layout = False Then

            Dim xRegis As New frmregister
            xRegis.ShowDialog()

        Else
            Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlWait
            readValue2 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", Nothing)
            Dim MyWS As Microsoft.Office.Interop.Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet
            Dim mRange, rRange As Microsoft.Office.Interop.Excel.Range

            ' The selection's address is resolved on the active sheet and then intersected with
            ' UsedRange, so selecting whole columns only walks the rows in use; e.g. selecting
            ' column A with data in A1:A20 scans 20 cells.
            mRange = MyWS.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)

            Dim wordscounter, totalwords As Integer : wordscounter = 0 : totalwords = 0

            Dim nudo As String = Globals.ThisAddIn.Application.ActiveWindow.RangeSelection.Address

            rRange = Globals.ThisAddIn.Application.Intersect(mRange, Globals.ThisAddIn.Application.ActiveSheet.UsedRange)

            ' Selecting rRange replaces the user's selection with the clipped range.
            rRange.Select()

            wnd.Show()
            ' The bar's maximum equals the clipped cell count, and the bar is advanced once per
            ' visited cell, hidden rows included, so it reaches the maximum when the scan
            ' finishes.
            wnd.ProgressBar1.Maximum = rRange.Cells.Count

            For Each mm As Microsoft.Office.Interop.Excel.Range In rRange
                ' ScanKeyboard runs before every cell; when it leaves get_out True the loop exits
                ' and the partial total is still reported.
                ScanKeyboard(readValue2)
                If get_out = False Then

                    ' Only hidden rows are skipped; cells in hidden columns are still counted.
                    If Not (mm.EntireRow.Hidden) Then
                        Dim strg As String
                        strg = mm.Value

                        strg = Trim(strg)

                        ' Non-empty trimmed text starts at one word; each loop pass cuts from the
                        ' first space onward and trims, which drops the leading word and any run
                        ' of spaces, so "a  b c" counts 3. Only the space character separates
                        ' words; tabs and line breaks do not.
                        If strg = "" Then wordscounter = 0 Else wordscounter = 1

                        While (InStr(strg, " ") > 0)

                            strg = Mid(strg, InStr(strg, " "))
                            strg = Trim(strg)
                            wordscounter = wordscounter + 1

                        End While

                        totalwords = totalwords + wordscounter

                    End If

                    wnd.ProgressBar1.Value += 1
                    UpdatePBar()

                Else : Exit For

                End If
            Next

            Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
            wnd.Hide()
            ' Setting the value back to zero after hiding leaves the shared window ready for the
            ' next count.
            wnd.ProgressBar1.Value = 0

            ' The total is reported even when the scan was ended early through get_out.
            If readValue2 = "en" Or readValue2 = "" Or Len(readValue2) > 3 Then
                MsgBox("Words : " & CStr(totalwords), vbInformation, "Words Count") : End If
            If readValue2 = "ar" Then
                MsgBox("الكلمات : " & CStr(totalwords), vbInformation, "عدد الكلمات") : End If
            If readValue2 = "de" Then
                MsgBox("Wörter : " & CStr(totalwords), vbInformation, "Worte zählen") : End If
            If readValue2 = "it" Then
                MsgBox("Parole : " & CStr(totalwords), vbInformation, "Conteggio parole") : End If
            If readValue2 = "es" Then
                MsgBox("Palabras : " & CStr(totalwords), vbInformation, "Cuenta de palabras") : End If

        End If

    End Sub

    ''' <summary>
    ''' Sums the text length of the cells of the selection that lie in the used range and in rows
    ''' that are not hidden, using the same clipping, progress and early-exit flow as the word
    ''' count.
    ''' </summary>
    Private Sub btncountchars_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)

        On Error Resume Next

        If reading_layout = False Then

            Dim xRegis As New frmregister
            xRegis.ShowDialog()

        Else

            Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlWait
            readValue2 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", Nothing)
            Dim MyWS As Microsoft.Office.Interop.Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet
            Dim mRange, rRange As Microsoft.Office.Interop.Excel.Range

            mRange = MyWS.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)

            Dim charscounter, totalchars As Integer : charscounter = 0 : totalchars = 0

            Dim nudo As String = Globals.ThisAddIn.Application.ActiveWindow.RangeSelection.Address

            rRange = Globals.ThisAddIn.Application.Intersect(mRange, Globals.ThisAddIn.Application.ActiveSheet.UsedRange)

            rRange.Select()

            wnd.Show()
            wnd.ProgressBar1.Maximum = rRange.Cells.Count

            For Each mm As Microsoft.Office.Interop.Excel.Range In rRange
                ScanKeyboard(readValue2)
                If get_out = False Then

                    If Not (mm.EntireRow.Hidden) Then
                        Dim strg As String
                        ' The cell value is turned into text before it is measured, so a number
                        ' counts the characters of its string form; e.g. 12.5 gives 4.
                        strg = mm.Value

                        ' Unlike the word count, the text is not trimmed, so leading and trailing
                        ' spaces add to the total; e.g. " ab " counts 4.
                        If strg = "" Then charscounter = 0 Else charscounter = Len(strg)

                        totalchars = totalchars + charscounter

                    End If
                    ' The bar advances for hidden rows too, keeping it in step with the cell count
                    ' set as its maximum.
                    wnd.ProgressBar1.Value += 1
                    UpdatePBar()
                Else : Exit For
                End If
            Next

            Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
            wnd.Hide()
            wnd.ProgressBar1.Value = 0

            ' The same language dispatch as the other handlers picks one message, and a code
            ' outside the five branches shows none.
            If readValue2 = "en" Or readValue2 = "" Or Len(readValue2) > 3 Then
                MsgBox("Characters : " & CStr(totalchars), vbInformation, "Characters Count") : End If
            If readValue2 = "ar" Then
                MsgBox("الأحرف : " & CStr(totalchars), vbInformation, "عدد الأحرف") : End If
            If readValue2 = "de" Then
                MsgBox("Figuren : " & CStr(totalchars), vbInformation, "Zeichen zählen") : End If
            If readValue2 = "it" Then
                MsgBox("Personaggi : " & CStr(totalchars), vbInformation, "Conteggio dei personaggi") : End If
            If readValue2 = "es" Then
                MsgBox("Caracteres : " & CStr(totalchars), vbInformation, "Cuenta de caracteres") : End If

        End If

    End Sub
End Class
