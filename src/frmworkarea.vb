''' <summary>
''' Modeless window of the ribbon's Work Area button. btnworkarea_Click has already hidden the
''' ribbon, the formula bar and the sheet tabs and toggled the status bar; here the user shows or
''' hides each of them, or full screen, and "Return to original view" (or closing the window)
''' puts Excel's view back.
''' </summary>
Public Class frmworkarea
    Public Shared f As frmworkarea

    Private Sub frmworkarea_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' btnworkarea_Click brings this window to the front while f is set, so no second one opens.
        f = Me
        LocalizationService.Instance.ApplyTo(Me)
        ' The boxes start from the view the ribbon button left; the ribbon was just hidden.
        chkfullscreen.Checked = Globals.ThisAddIn.Application.DisplayFullScreen
        chkribbon.Checked = False
        chkformulabar.Checked = Globals.ThisAddIn.Application.DisplayFormulaBar
        chkstatusbar.Checked = Globals.ThisAddIn.Application.DisplayStatusBar
    End Sub

    Private Sub chkfullscreen_CheckedChanged(sender As Object, e As EventArgs) Handles chkfullscreen.CheckedChanged
        On Error Resume Next
        Globals.ThisAddIn.Application.DisplayFullScreen = chkfullscreen.Checked
    End Sub

    Private Sub chkribbon_CheckedChanged(sender As Object, e As EventArgs) Handles chkribbon.CheckedChanged
        On Error Resume Next
        ' The object model has no ribbon property, so the Excel 4 macro the ribbon button uses is
        ' used here too.
        Globals.ThisAddIn.Application.ExecuteExcel4Macro("SHOW.TOOLBAR(""Ribbon""," & If(chkribbon.Checked, "True", "False") & ")")
    End Sub

    Private Sub chkformulabar_CheckedChanged(sender As Object, e As EventArgs) Handles chkformulabar.CheckedChanged
        On Error Resume Next
        Globals.ThisAddIn.Application.DisplayFormulaBar = chkformulabar.Checked
    End Sub

    Private Sub chkstatusbar_CheckedChanged(sender As Object, e As EventArgs) Handles chkstatusbar.CheckedChanged
        On Error Resume Next
        Globals.ThisAddIn.Application.DisplayStatusBar = chkstatusbar.Checked
    End Sub

    Private Sub btnoriginal_Click(sender As Object, e As EventArgs) Handles btnoriginal.Click
        ' Closing restores the view (FormClosed).
        Me.Close()
    End Sub

    ''' <summary>
    ''' Excel's normal view: no full screen, ribbon, formula bar, status bar and sheet tabs shown.
    ''' Runs however the window closes, so the ribbon is never left hidden.
    ''' </summary>
    Private Sub frmworkarea_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        f = Nothing
        With Globals.ThisAddIn.Application
            .DisplayFullScreen = False
            .ExecuteExcel4Macro("SHOW.TOOLBAR(""Ribbon"",True)")
            .DisplayFormulaBar = True
            .DisplayStatusBar = True
            If .ActiveWindow IsNot Nothing Then .ActiveWindow.DisplayWorkbookTabs = True
        End With
    End Sub
End Class
