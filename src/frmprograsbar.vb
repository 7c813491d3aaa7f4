''' <summary>
''' Progress window of the ribbon's long jobs. Ribbon1 keeps one instance (field wnd) and drives it
''' itself: it shows and hides the window, steps ProgressBar1 and writes the percentage into
''' Label5 (or draws it on the bar, UpdatePBar).
''' </summary>
Public Class frmprograsbar
    Public Shared f As frmprograsbar

    Private Sub frmprograsbar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        f = Me
        LocalizationService.Instance.ApplyTo(Me)
    End Sub
End Class
