' Checks for a newer build of the add-in and lets the user turn the check off. On load it sets the
' checkbox from the "checkversion" registry flag, shows the running assembly version, posts a form
' field to a version server and compares the reply with a packed integer of the local version.
' Depending on the result it shows either OK or Download. Download opens the installer link and
' closes the form, and toggling the checkbox writes the flag back.
Imports System.Reflection
Imports System.Net
Imports System.IO
Public Class frmUpdateCheck
    ''' <summary>
    ''' Set to the form in Load, so it holds the most recently loaded instance and stays Nothing
    ''' until one loads.
    ''' </summary>
    Public Shared f As frmUpdateCheck

    Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click
        Me.Navigate("https://symetra.example/files/dfexceladdin.exe")
        Me.Close()
    End Sub

    Public Sub Navigate(ByVal NavTo As String)
        System.Diagnostics.Process.Start(NavTo)
    End Sub

    Private Sub frmUpdateCheck_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        f = Me
        LocalizationService.Instance.ApplyTo(Me)
        ' GetValue returns True when the value is missing, so the box starts unchecked. Setting
        ' Checked here can raise CheckedChanged, which rewrites the same flag.
        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DSEE", ("checkversion"), (True)) = True Then
            chkDonotShowAgain.Checked = False
        Else
            chkDonotShowAgain.Checked = True

        End If

        btnok.Visible = False
        btnDownload.Visible = False

        Dim v As System.Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
        lblCurrentVersion.Text = (v.Major.ToString + "."c) & v.Minor.ToString & "." & v.Build.ToString & "." & (v.Revision.ToString)
        Dim ver As Integer = (v.Major * 1000000) + (v.Minor * 10000) + (v.Build * 100) + (v.Revision)

        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
        Dim ser As String = "&ser=" & readValue_d21
        Dim request As WebRequest = WebRequest.Create(Licensing.ServerAddress.Resolve("https://symetra.example/getversion.php", "DFE_UPDATE_SERVER"))
        ' The 4000 ms limit covers both the request stream and the response. A slower server ends
        ' in NoServer.
        request.Timeout = 4000
        request.Method = "POST"
        Dim postData As Byte() = System.Text.Encoding.UTF8.GetBytes(ser)
        request.ContentType = "application/x-www-form-urlencoded"
        request.ContentLength = postData.Length
        ' An error left in Load breaks every later dialog of the host, so a server out of reach
        ' is said on the form instead.
        On Error GoTo NoServer
        Dim dataStream As Stream = request.GetRequestStream()
        dataStream.Write(postData, 0, postData.Length)
        dataStream.Close()
        Dim response As WebResponse = request.GetResponse()
        dataStream = response.GetResponseStream()
        Dim reader As New StreamReader(dataStream)
        Dim responseFromServer As String = reader.ReadToEnd
        reader.Close()
        dataStream.Close()
        response.Close()
        On Error GoTo 0
        If split_string(responseFromServer)(0) = Nothing Then

            lblNewVersion.Text = lblCurrentVersion.Text
            btnok.Visible = True
            btnDownload.Visible = False
            lblVersionInfo.Text = LocalizationService.T("No Update")
            lblVersionInfo.BackColor = Color.LightGreen
        ElseIf split_string(responseFromServer)(0) <= ver Then
            lblNewVersion.Text = lblCurrentVersion.Text
            btnok.Visible = True
            btnDownload.Visible = False
            lblVersionInfo.Text = LocalizationService.T("No Update")
            lblVersionInfo.BackColor = Color.LightGreen
        Else
            lblNewVersion.Text = split_string(responseFromServer)(1)
            btnok.Visible = False
            btnDownload.Visible = True
            lblVersionInfo.Text = LocalizationService.T("There is a new version available!")
            lblVersionInfo.BackColor = Color.Yellow
        End If
        Exit Sub

' Reached from any error raised between the two On Error statements. Download stays hidden, and OK
' closes the form.
NoServer:
        btnok.Visible = True
        lblVersionInfo.Text = LocalizationService.T("No internet connection, connect to your internet")
    End Sub
    ''' <summary>
    ''' Returns an untyped Array, so callers index it late-bound and compare its fields as objects.
    ''' </summary>
    Public Shared Function split_string(ByVal LineOfText As String) As Array
        Dim words() As String = LineOfText.Split(New Char() {","c})
        split_string = words
    End Function

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Me.Close()
    End Sub

    Private Sub chkDonotShowAgain_CheckedChanged(sender As Object, e As EventArgs) Handles chkDonotShowAgain.CheckedChanged
        ' The flag stores the inverse of the box: checked means the check is off.
        If chkDonotShowAgain.Checked = True Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DSEE", ("checkversion"), (False))
        End If

        If chkDonotShowAgain.Checked = False Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DSEE", ("checkversion"), (True))
        End If
    End Sub
End Class
