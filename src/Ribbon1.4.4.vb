' Handles the ribbon buttons of an Excel add-in. Two buttons total the words or characters in the
' selected cells, one toggles a row-and-column highlight around the selected cell, and two open
' dialogs. Each counting and layout handler first checks the shared reading_layout flag; when it
' is False, it shows the frmregister dialog and stops. Both counters follow the same flow: read
' the language from the registry, trim the selection to the used range, walk its cells while
' advancing the shared progress window wnd, then report the total in that language. Every handler
' uses On Error Resume Next, so a failing step is skipped and the next line runs.
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Partial Public Class Ribbon1
    Inherits RibbonBase

    Private Sub btncountwords_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next

        Dim ws As Excel.Worksheet
        Dim findcell As Excel.Range
        Dim countw As Integer
        Dim words As String
        Dim rngU As Excel.Range
        Dim rngS As Excel.Range
        Dim totalw As Integer
        Dim rangestr As String
        If reading_layout = False Then
            Dim frmresz1 As New frmregister
            frmresz1.ShowDialog()
            Exit Sub
        End If
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait

        ' The lang value read here picks the message box text shown at the end; a value matching
        ' none of the checked names shows no total at all.
        readValue2 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", Nothing)


        ws = Globals.ThisAddIn.Application.ActiveSheet
        rngU = ws.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)
        countw = 0
        totalw = 0
        rangestr = Globals.ThisAddIn.Application.ActiveWindow.RangeSelection.Address
        ' Intersecting with UsedRange keeps a whole-column selection from walking empty cells. The
        ' selection is then narrowed to exactly the cells being counted.
        rngS = Globals.ThisAddIn.Application.Intersect(rngU, Globals.ThisAddIn.Application.ActiveSheet.UsedRange)
        rngS.Select()


        wnd.Show()
        ' The bar gets one tick per cell, hidden or not, so it reaches its maximum when the loop
        ' finishes normally.
        wnd.ProgressBar1.Maximum = rngS.Cells.Count
        For Each findcell In rngS

            ' After each ScanKeyboard call the shared get_out flag is checked; once it is True the
            ' loop ends early and the partial total is still reported.
            ScanKeyboard(readValue2)
            If get_out = False Then
                ' Only hidden rows are skipped; cells in hidden columns are still counted.
                If Not findcell.EntireRow.Hidden Then
                    words = findcell.Value
                    ' Line breaks and tabs inside the cell separate words just like spaces.
                    words = Replace(Replace(Replace(words, vbCr, " "), vbLf, " "), vbTab, " ")
                    words = Trim(words)
                    If words = "" Then
                        countw = 0
                    Else
                        ' A non-empty trimmed string holds at least one word, and each remaining
                        ' gap between words adds one more.
                        countw = 1
                    End If
                    ' Each pass cuts at the first space and trims, dropping the leading word and
                    ' any run of spaces after it. Example: "a  b c" counts 1, becomes "b c" for 2,
                    ' then "c" for 3, so repeated spaces count as one gap.
                    Do While InStr(words, " ") > 0
                        words = Mid(words, InStr(words, " "))
                        words = Trim(words)
                        countw = countw + 1
                    Loop
                    totalw = totalw + countw
                End If
                wnd.ProgressBar1.Value += 1
                UpdatePBar()
            Else
                Exit For
            End If
        Next
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        wnd.Hide()
        wnd.ProgressBar1.Value = 0
        If readValue2 = "english" Or readValue2 = "" Then
            MsgBox("Words : " & totalw, MsgBoxStyle.Information, "Words Count")
        End If
        If readValue2 = "arabic" Then
            MsgBox("الكلمات : " & totalw, MsgBoxStyle.Information, "عدد الكلمات")
        End If
        If readValue2 = "german" Then
            MsgBox("Wörter : " & totalw, MsgBoxStyle.Information, "Worte zählen")
        End If
        If readValue2 = "italian" Then
            MsgBox("Parole : " & totalw, MsgBoxStyle.Information, "Conteggio parole")
        End If
        If readValue2 = "spanish" Then
            MsgBox("Palabras : " & totalw, MsgBoxStyle.Information, "Cuenta de palabras")
        End If

    End Sub

    Private Sub btncountchars_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next


        Dim ws As Excel.Worksheet
        Dim findcell As Excel.Range
        Dim countc As Integer
        Dim charsstr As String
        Dim rngU As Excel.Range
        Dim rngS As Excel.Range
        Dim totalc As Integer
        Dim rangestr As String
        If reading_layout = False Then
            Dim frmresz1 As New frmregister
            frmresz1.ShowDialog()
            Exit Sub
        End If
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait

        readValue2 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DCMT", "lang", Nothing)


        ws = Globals.ThisAddIn.Application.ActiveSheet
        rngU = ws.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)
        countc = 0
        totalc = 0
        rangestr = Globals.ThisAddIn.Application.ActiveWindow.RangeSelection.Address
        rngS = Globals.ThisAddIn.Application.Intersect(rngU, Globals.ThisAddIn.Application.ActiveSheet.UsedRange)
        rngS.Select()


        wnd.Show()
        wnd.ProgressBar1.Maximum = rngS.Cells.Count
        For Each findcell In rngS
            ScanKeyboard(readValue2)
            If get_out = False Then
                If Not findcell.EntireRow.Hidden Then
                    ' Len counts every character of the value's string form, spaces and line
                    ' breaks included; a number is counted as its converted text, not the cell's
                    ' displayed format.
                    charsstr = findcell.Value
                    If charsstr = "" Then
                        countc = 0
                    Else
                        countc = Len(charsstr)
                    End If
                    totalc = totalc + countc
                End If
                wnd.ProgressBar1.Value += 1
                UpdatePBar()
            Else
                Exit For
            End If

        Next

        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        wnd.Hide()
        wnd.ProgressBar1.Value = 0

        If readValue2 = "english" Or readValue2 = "" Then
            MsgBox("Characters : " & totalc, MsgBoxStyle.Information, "Characters Count")
        End If
        If readValue2 = "arabic" Then
            MsgBox("الأحرف : " & totalc, MsgBoxStyle.Information, "عدد الأحرف")
        End If
        If readValue2 = "german" Then
            MsgBox("Figuren : " & totalc, MsgBoxStyle.Information, "Zeichen zählen")
        End If
        If readValue2 = "italian" Then
            MsgBox("Personaggi : " & totalc, MsgBoxStyle.Information, "Conteggio dei personaggi")
        End If
        If readValue2 = "spanish" Then
            MsgBox("Caracteres : " & totalc, MsgBoxStyle.Information, "Cuenta de caracteres")
        End If

    End Sub
    Private Sub btnreadinglayout_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next


        Dim ws As Excel.Worksheet
        Dim rngU As Excel.Range
        Dim rngL As Excel.Range
        If reading_layout = False Then
            Dim frmresz1 As New frmregister
            frmresz1.ShowDialog()
            Exit Sub
        Else

        End If

        ws = Globals.ThisAddIn.Application.ActiveSheet
        Dim str As String

        ' Checked means the toggle was just turned on, so the current selection is saved first to
        ' let turning it off restore it.
        If Globals.Ribbons.Ribbon1.btnreadinglayout.Checked = True Then
            rngU = ws.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)
            With rngU
                If .Count = 1 Then
                    str_reading_layout = .Address
                Else
                    ' A multi-cell selection is kept whole so turning the toggle off restores it.
                    str_reading_layout = .Address
                End If
            End With

            rngL = ws.Range(Globals.ThisAddIn.Application.ActiveWindow.Selection.address)
            ' Only a single cell gets the highlight; with a larger selection the saved address is
            ' kept and nothing is reselected.
            If rngL.Cells.Count > 1 Then Exit Sub
            With rngL
                If .Count = 1 Then
                    ' Builds a union of the cell, its whole row and its whole column, taking the
                    ' column letters from the absolute address. Example: for $C$5 the second $ is
                    ' at position 3, so the text becomes "$C$5,5:5,$C:$C".
                    str = (.Address & "," & .Row & ":" & .Row & "," & Left(.Address, InStr(2, .Address, "$") - 1) & ":" & Left(.Address, InStr(2, .Address, "$") - 1))


                End If
            End With
            ws.Range(str).Select()
        Else
            ' Turning the toggle off reselects the address saved when it was turned on.
            ws.Range(str_reading_layout).Select()
        End If


    End Sub


    ''' <summary>
    ''' Opens the same dialog the other handlers show when reading_layout is False.
    ''' </summary>
    Private Sub btnregister_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next

        Dim frmreg1 As New frmregister
        frmreg1.ShowDialog()
    End Sub

    Private Sub btnabout_Click(sender As Object, e As RibbonControlEventArgs)
        On Error Resume Next

        Dim frmab1 As New frmabout
        frmab1.ShowDialog()
    End Sub
End Class
