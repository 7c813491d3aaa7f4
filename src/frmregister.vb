' Shows whether the add-in is registered and lets the user enter a serial to activate, or open the
' purchase and key-recovery pages. On load the ribbon re-checks registration and its reg_completed
' flag decides whether the entry controls are shown. A successful asynchronous activation hides
' the same controls, then re-checks and re-enables the ribbon. The rest are helpers: a hardware
' fingerprint built from several WMI queries, a volume serial, the Excel version, a connectivity
' probe, comma splitting and rewriting one line of a text file.
Imports System.Management
Imports System.Net
Imports System.IO

Public Class frmregister
    ''' <summary>
    ''' Set to the form instance on each Load, so other code can reach the open form through the
    ''' class.
    ''' </summary>
    Public Shared f As frmregister
    Public sql As String
    Private l_valid As Integer

    Private Sub btncancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub
    Private Sub frmregister_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        f = Me
        LocalizationService.Instance.ApplyTo(Me)
        l_valid = 0
        ' check_reg_v2 has to run before reg_completed is read so the flag reflects the current
        ' state; only the value 1 counts as registered, and any other value shows the serial entry
        ' controls.
        Globals.Ribbons.Ribbon1.check_reg_v2()
        If Globals.Ribbons.Ribbon1.reg_completed = 1 Then
            Label1.Visible = False
            txtSN.Visible = False
            btnregister.Visible = False
            btnpurchase.Visible = False
            Label3.Visible = False
            txtregisterynote.Text = LocalizationService.T("Dose for Excel is registered. Thanks for your purchase.")
        Else
            Label1.Visible = True
            txtSN.Visible = True
            btnregister.Visible = True
            btnpurchase.Visible = True
            Label3.Visible = True
            txtregisterynote.Text = LocalizationService.T("  This is not a registered version of the program. To buy this program, click on the 'Purchase' button below. To register enter your serial number that will be mailed to you after Purchasing and then press 'Register'.")
        End If

    End Sub

    ''' <summary>
    ''' Process.Start hands the string to the shell, so a web address opens in the default browser;
    ''' the two label handlers pass their own displayed text.
    ''' </summary>
    Sub Navigate(NavTo As String)
        System.Diagnostics.Process.Start(NavTo)
    End Sub
    Private Sub Label10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label10.Click
        Navigate(Label10.Text)

    End Sub
    Private Sub Label12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label12.Click
        Navigate(Label12.Text)

    End Sub
    Sub OpenRecoveryPage()
        Try
            ' The trimmed serial is escaped with Uri.EscapeDataString so spaces or ampersands
            ' cannot break the query string, e.g. "AB CD" is sent as "AB%20CD". If launching
            ' fails, the message shows the page address without the key.
            Process.Start("https://symetra.com/dfe-recover/?key=" & Uri.EscapeDataString(txtSN.Text.Trim) & "&ref=client")
        Catch ex As Exception
            MsgBox(LocalizationService.T("Could not open browser. Please visit: ") & "https://symetra.com/dfe-recover/", MsgBoxStyle.Information, LocalizationService.T("Dose for Excel"))
        End Try
    End Sub
    Private Sub lnkRecover_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkRecover.LinkClicked
        OpenRecoveryPage()
    End Sub
    Private Sub txtregisterynote_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtregisterynote.KeyPress
        ' Marking every key press as handled keeps the note box from being typed into while it
        ' still displays text.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Because of On Error Resume Next, a WMI value that fails (for example a null property whose
    ''' ToString throws) just skips that statement, so the fingerprint silently loses that part. The
    ''' parts are joined in a fixed order: baseboard serials, processor IDs, system
    ''' manufacturer/model/identifying number, BIOS serial, processor count. The result is stored in
    ''' HWID_compare as well as returned.
    ''' </summary>
    Function get_HWID() As String
        On Error Resume Next
        HWID_compare = ""
        Dim WMI As String = ""

        'Manufacture Name and CPU
        Dim wmisn = New Management.ManagementObjectSearcher("SELECT * FROM Win32_ComputerSystem")

        For Each mem As Object In wmisn.Get
            WMI = WMI & mem("manufacturer").ToString
            WMI = WMI & mem("model").ToString
            WMI = WMI & mem("identifyingnumber").ToString
        Next

        'Get BIOS serial number
        Dim WMIBios As SelectQuery = New SelectQuery("Win32_bios")
        Dim searchProcedureBios As ManagementObjectSearcher = _
        New ManagementObjectSearcher(WMIBios)
        Dim queryCollectionBios As ManagementObject = New ManagementObject()
        Dim moBios As ManagementObject

        For Each moBios In searchProcedureBios.Get
            queryCollectionBios = moBios
            WMI = WMI & queryCollectionBios("serialnumber").ToString
        Next

        HWID_compare = GetMotherBoardID() + CpuId() + WMI + Environment.ProcessorCount.ToString
        ' Spaces, CR, LF and backslashes are removed so padding in WMI values does not change the
        ' string, e.g. "ABC 123" plus a line break becomes "ABC123"; the ", " separators from
        ' GetMotherBoardID and CpuId lose only their space.
        HWID_compare = HWID_compare.Replace(" ", "")
        HWID_compare = HWID_compare.Replace(vbCr, "")
        HWID_compare = HWID_compare.Replace(vbLf, "")
        HWID_compare = HWID_compare.Replace("\", "")
        Return HWID_compare
    End Function
    ''' <summary>
    ''' Starts an Excel instance through late-bound COM and reads its Version, converted to Integer
    ''' (e.g. "16.0" gives 16). If creation or reading throws, 0 is returned.
    ''' </summary>
    Shared Function GetExcelVersion() As Integer
        Dim xlApp As Object = Nothing
        Dim version As Integer = 0
        Try
            xlApp = CreateObject("Excel.Application")
            version = xlApp.Version
            Dim build As Integer = xlApp.Build
            Exit Try
        Catch ex As Exception
            Exit Try
        Finally
            Try
                ' Wrapped in its own Try because xlApp is still Nothing when CreateObject failed,
                ' and ReleaseComObject throws on Nothing.
                System.Runtime.InteropServices.Marshal.ReleaseComObject(xlApp)
            Catch
            End Try
            GC.Collect()
        End Try
        Return version
    End Function
    ''' <summary>
    ''' Keeps only the SerialNumber of the last baseboard returned and yields an empty string when
    ''' there is none.
    ''' </summary>
    Friend Function GetMotherBoardID1() As String
        Dim motherboardModel As String = String.Empty
        Dim query As SelectQuery = New SelectQuery("Win32_BaseBoard")
        Dim search As ManagementObjectSearcher = New ManagementObjectSearcher(query)
        Dim info As ManagementObject
        For Each info In search.Get()
            motherboardModel = info("SerialNumber").ToString()
        Next
        Return motherboardModel
    End Function
    Private Function GetMotherBoardID() As String
        Dim strComputer As String = "."
        ' Binds to WMI on the local machine ("."); the script-style moniker gives late-bound items
        ' whose SerialNumber is read by name.
        Dim objWMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & strComputer & "\root\cimv2")
        Dim items = objWMIService.ExecQuery("Select * from Win32_BaseBoard")
        Dim ser As String = ""
        For Each item As Object In items
            ser = ser & ", " & item.SerialNumber
        Next
        ' Each serial was prefixed with ", ", so the first two characters are dropped: boards "A"
        ' and "B" give ", A, B", which becomes "A, B". With no boards the result stays empty.
        If ser.Length > 0 Then ser = ser.Substring(2)
        Return ser
    End Function

    Friend Function GetVolumeSerial(Optional ByVal strDriveLetter As String = "C") As String
        ' Builds the object path win32_logicaldisk.deviceid="C:" from the letter; an exception
        ' from Get for a missing drive reaches the caller.
        Dim disk As ManagementObject = New ManagementObject(String.Format("win32_logicaldisk.deviceid=""{0}:""", strDriveLetter))
        disk.Get()
        Return disk("VolumeSerialNumber").ToString()
    End Function

    Private Function CpuId() As String
        Dim strComputer As String = "."
        Dim objWMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & strComputer & "\root\cimv2")
        Dim items = objWMIService.ExecQuery("Select * from Win32_Processor")
        Dim ser As String = ""
        For Each item As Object In items
            ser = ser & ", " & item.ProcessorId
        Next

        ' Same joining as the baseboard query: processor IDs "X" and "Y" give "X, Y".
        If ser.Length > 0 Then ser = ser.Substring(2)
        Return ser
    End Function
    Private Sub btnpurchase_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnpurchase.Click
        'Procedure to take to purchase website.

        Navigate("https://symetra.com/order-license/")
    End Sub
    ''' <summary>
    ''' Returns True only if a stream to a fixed public web address opens; any exception, such as
    ''' DNS, proxy or timeout errors, gives False. Using disposes both the stream and the client.
    ''' </summary>
    Shared Function CheckForInternetConnection() As Boolean
        Try
            Using client As WebClient = New WebClient()
                Using stream As Stream = client.OpenRead("http://www.google.com")
                    Return True
                End Using
            End Using
        Catch
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Splits on commas without trimming, so "a, b" gives "a" and " b", and an empty string gives
    ''' one empty element.
    ''' </summary>
    Shared Function split_string(LineOfText As String) As Array
        Dim arrLineOfText() As String = LineOfText.Split(New Char() {","c})

        Return arrLineOfText
    End Function
    Sub WriteLine(FileName As String, LineNumber As Long, LineToInsert As String)
        On Error Resume Next
        Dim Lines() As String
        If File.Exists(FileName) = False Then
            ReDim Lines(LineNumber - 1)
        Else
            Dim sFileContent As String =
            My.Computer.FileSystem.ReadAllText(FileName)
            ' Line breaks are normalized and trailing CRs trimmed so a file ending in a line break
            ' does not gain an empty last line.
            Lines = sFileContent.Replace(vbNewLine, vbCr).TrimEnd _
                                            (vbCr).Split(vbCrLf)
            If LineNumber > Lines.Length Then
                ReDim Preserve Lines(LineNumber - 1)
            End If
        End If
        Lines(LineNumber - 1) = LineToInsert
        My.Computer.FileSystem.WriteAllText(FileName,
                                            String.Join(vbNewLine, Lines),
                                             False)
    End Sub
    Private Async Sub btnregister_Click(sender As Object, e As EventArgs) Handles btnregister.Click
        ' The trimmed serial must be exactly 25 characters before any activation request is made.
        If Len(txtSN.Text.Trim) <> 25 Then
            MsgBox(LocalizationService.T("Serial Number is not valid"), MsgBoxStyle.Critical, LocalizationService.T("Dose for Excel"))
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        ' Disabling the button while the activation is awaited blocks a second submission. The
        ' Finally block restores the button and cursor even when an exception occurs.
        btnregister.Enabled = False

        Try
            ' Await resumes on the form's UI thread, so the controls below can be changed
            ' directly.
            Dim result As Licensing.ActivationResult = Await Licensing.LicenseManager.ActivateAsync(txtSN.Text.Trim)

            If result IsNot Nothing AndAlso result.Ok Then
                MsgBox(LocalizationService.T("Dose for Excel Add in is successfully registered!"), MsgBoxStyle.Information,
                       LocalizationService.T("Dose for Excel"))
                Label1.Visible = False
                txtSN.Visible = False
                btnregister.Visible = False
                btnpurchase.Visible = False
                Label3.Visible = False
                txtregisterynote.Text = LocalizationService.T("Dose for Excel is registered. Thanks for your purchase.")
                ' Ribbon refresh errors are swallowed so they cannot turn a completed activation
                ' into an error message.
                Try
                    Globals.Ribbons.Ribbon1.check_reg_v2()
                    Globals.Ribbons.Ribbon1.enable_all_ribbon()
                Catch
                End Try
            Else
                ' A Nothing result is treated as "unknown", which falls to the generic message.
                ' Several server codes share one message, e.g. "no_response" and "network_error"
                ' both report a missing connection.
                Dim errorCode As String = If(result Is Nothing, "unknown", result.ErrorCode)
                Dim errorMessage As String
                Select Case errorCode
                    Case "license_not_found", "bad_license_key"
                        errorMessage = LocalizationService.T("Serial Number is not valid")
                    Case "license_refunded"
                        errorMessage = LocalizationService.T("This license has been refunded and is no longer valid")
                    Case "license_banned"
                        errorMessage = LocalizationService.T("This license has been suspended. Please contact support team")
                    Case "seat_limit"
                        errorMessage = LocalizationService.T("The license key has reached its seat limit. Please visit https://symetra.com/dfe-recover/ to free a seat")
                    Case "no_response", "network_error"
                        errorMessage = LocalizationService.T("No internet connection, connect to your internet")
                    Case "cert_verify_failed", "no_cert_in_response"
                        errorMessage = LocalizationService.T("Server response could not be verified. Please contact support team")
                    Case "signer_unavailable", "server_error"
                        errorMessage = LocalizationService.T("Server is temporarily unavailable. Please try again later")
                    Case Else
                        errorMessage = LocalizationService.T("Error in registration, please contact support team")
                End Select
                MsgBox(errorMessage, MsgBoxStyle.Critical, LocalizationService.T("Dose for Excel"))
            End If

        Catch ex As Exception
            MsgBox(LocalizationService.T("Error in registration, please contact support team"), MsgBoxStyle.Critical, LocalizationService.T("Dose for Excel"))

        Finally
            Me.Cursor = Cursors.Default
            btnregister.Enabled = True
        End Try
    End Sub

End Class
