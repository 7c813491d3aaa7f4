''' <summary>
''' Shows the example picture of the formula chosen in the Formula Helper pane (lblexample_Click
''' fills PictureBox1).
''' </summary>
Public Class frmpic

    Private Sub frmpic_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LocalizationService.Instance.ApplyTo(Me)
    End Sub
End Class
