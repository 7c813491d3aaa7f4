''' <summary>
''' About box of the ribbon's About... button: the product name and the add-in's version.
''' </summary>
Public Class frmabout
    Public Shared f As frmabout

    Private Sub frmabout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        f = Me
        LocalizationService.Instance.ApplyTo(Me)
        ' Read from the assembly, as Ribbon1's VersionNo is: Major.Minor.Build.
        Dim v As System.Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
        lblversion.Text = v.Major.ToString & "." & v.Minor.ToString & "." & v.Build.ToString
    End Sub

    Private Sub btnok_Click(sender As Object, e As EventArgs) Handles btnok.Click
        Me.Close()
    End Sub
End Class
