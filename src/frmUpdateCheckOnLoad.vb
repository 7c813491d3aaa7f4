''' <summary>
''' Dialog that offers an update: Download opens a file link in the default handler and closes, OK
''' just closes, and a "do not show again" checkbox saves the opposite of its state as a registry
''' flag that Load reads back to set the box.
''' </summary>
Public Class frmUpdateCheckOnLoad
    ''' <summary>
    ''' Load stores the form here so other code can reach it; nothing shown clears it.
    ''' </summary>
    Public Shared f As frmUpdateCheckOnLoad

    Private Sub btnok_Click(sender As Object, e As EventArgs) Handles btnok.Click
        Me.Close()
    End Sub

    Private Sub btnDownload_Click(sender As Object, e As EventArgs) Handles btnDownload.Click
        Navigate("https://symetra.example/files/dfexceladdin.exe")
        Me.Close()
    End Sub
    Public Sub Navigate(NavTo As String)
        System.Diagnostics.Process.Start(NavTo)
    End Sub
    Private Sub chkDonotShowAgain_CheckedChanged(sender As Object, e As EventArgs) Handles chkDonotShowAgain.CheckedChanged
        ' Checked writes False and unchecked writes True, so the stored flag means "keep
        ' checking".
        If chkDonotShowAgain.Checked = True Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DSEE", "checkversion", False)
        End If
        If chkDonotShowAgain.Checked = False Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DSEE", "checkversion", True)
        End If
    End Sub


    Private Sub frmUpdateCheckOnLoad_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        f = Me

        ' Apply localized text
        LocalizationService.Instance.ApplyTo(Me)

        ' The True default applies when the value is missing from the key, which leaves the box
        ' unchecked.
        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DSEE", "checkversion", True) = True Then
            chkDonotShowAgain.Checked = False
        Else
            ' Checking the box here fires CheckedChanged, which writes False back again.
            chkDonotShowAgain.Checked = True
        End If
    End Sub


End Class
