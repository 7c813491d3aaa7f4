' Shows percentage progress in a label on the wnd form during a long run, and counts the words or
' characters of a value. PBarStart must run first because it resets pbLastPct, which PBarStep uses
' to throttle updates; PBarDone clears the label and hides the form.
Imports System.Windows.Forms

Imports Microsoft.VisualBasic.CallType
Imports ZXing
Imports ZXing.Common
Imports ZXing.Windows.Compatibility
Imports zxing.QrCode


Partial Public Class Ribbon1

    Private Sub PBarStart()
        pbLastPct = 0
        Try
            wnd.Label5.Visible = True
            wnd.Label5.Text = "0 %"
            wnd.Show()
            wnd.Label5.Refresh()
        Catch
            ' Nicht kritisch – falls das Formular gerade nicht verfügbar ist
        End Try
    End Sub


    Private Sub PBarStep(ByVal current As Long, ByVal total As Long)
        If total <= 0 Then Exit Sub
        ' Long integer division truncates before the conversion, e.g. current 7 of total 9 gives
        ' 700 \ 9 = 77.
        Dim pct As Integer = CInt(current * 100 \ total)
        ' Repaints only after a rise of at least 5 points, or at exactly 100, so a per-item loop
        ' avoids redrawing every step.
        If pct - pbLastPct >= 5 OrElse pct = 100 Then
            Try
                wnd.Label5.Text = pct & " % " & LocalizationService.T("(Press 'ESC' to cancel)")

                wnd.Label5.Refresh()
            Catch
            End Try
            pbLastPct = pct
        End If
    End Sub


    Private Sub PBarDone()
        Try
            wnd.Label5.Text = ""
            wnd.Hide()
        Catch
            ' Fehler beim Ausblenden ignorieren – z. B. wenn Form nicht angezeigt wird
        End Try

    End Sub


    Private Function WordCount(v As Object) As Long
        ' Nothing or DBNull count as zero instead of reaching CStr.
        If v Is Nothing OrElse IsDBNull(v) Then Return 0
        Dim s As String = CStr(v)
        If String.IsNullOrEmpty(s) Then Return 0

        ' Spaces, tabs and line breaks separate words. Repeated separators count once.
        Return s.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries).Length
    End Function

    Private Function CharCount(v As Object) As Long
        If v Is Nothing OrElse IsDBNull(v) Then Return 0
        Dim s As String = CStr(v)
        If s Is Nothing Then Return 0
        Return s.Length
    End Function

End Class
